''' <summary>
''' Keeps one group's FNs with each FN's TIN, base path, offline number range and two day-of-month
''' stamps, and hands them out in turn. Service1 builds one Spisok per group through AddFn and takes
''' FNs with NextFn. It reads per-FN settings through PathFn, whose rFN result carries the trimmed
''' fields. DayFn and ShiftDayFn act as read-and-stamp markers for the once-a-day offline check and
''' shift close.
''' </summary>
Friend Structure rFN
    Friend TIN As String
    Friend PathBase As String
    Friend MinNumber As String
    Friend MaxNumber As String
End Structure
Friend Class Spisok
    Private SpC As Integer  'Number of cash
    ''' <summary>
    ''' Columns are entries 1 to SpC, and column 0 is unused. Rows hold 0 FN, 1 TIN, 2 DayFn stamp,
    ''' 3 path, 4 offline min, 5 offline max, 6 ShiftDayFn stamp. Entries are columns because ReDim
    ''' Preserve can grow only the last dimension.
    ''' </summary>
    Private Sp(,) As String
    ''' <summary>
    ''' Index of the last FN handed out. NextFn advances it, and both indexers move it to the index
    ''' they read.
    ''' </summary>
    Private nT As Integer

    Sub New()
        SpC = 0
        ReDim Sp(6, SpC)
        nT = 0
    End Sub

    Friend ReadOnly Property Counter() As Integer
        Get
            Return SpC
        End Get
    End Property

    Default Friend ReadOnly Property Fn(ByVal i As Integer) As String
        Get
            If (i < 1 Or i > SpC) Then
                Return ""
            Else
                nT = i
                Return Sp(0, i)
            End If
        End Get
    End Property
    Friend ReadOnly Property Path(ByVal i As Integer) As String
        Get
            If (i < 1 Or i > SpC) Then
                Return ""
            Else
                nT = i
                Return Sp(3, i)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Example with three entries and the cursor at 0: successive calls return entries 1, 2, 3,
    ''' then wrap back to 1.
    ''' </summary>
    Friend Function NextFn() As String
        If SpC < 1 Then
            nT = 0
            Return ""
        ElseIf SpC = 1 Then
            nT = 1
            Return Sp(0, 1)
        Else
            nT += 1
            If nT > SpC Then nT = 1
            Return Sp(0, nT)
        End If
    End Function

    ''' <summary>
    ''' Returns the stored day and replaces it with today's day of month, so the old value is seen
    ''' once per day. An unknown FN or an empty list returns "" and stamps nothing. The argument is
    ''' trimmed, but stored FNs are compared exactly as added.
    ''' </summary>
    Friend Function DayFn(ByVal FN As String) As String
        If SpC < 1 Then Return ""
        FN = FN.Trim
        For j = 1 To SpC
            If Sp(0, j) = FN Then
                Dim s As String = Sp(2, j)
                Sp(2, j) = DateTime.Now.Day.ToString()
                Return s
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' The stamp is overwritten with today's day only when RemDay is True, which CloseShift does
    ''' once it decides to close.
    ''' </summary>
    Friend Function ShiftDayFn(ByVal FN As String, Optional RemDay As Boolean = False) As String
        If SpC < 1 Then Return ""
        FN = FN.Trim
        For j = 1 To SpC
            If Sp(0, j) = FN Then
                Dim s As String = Sp(6, j)
                If RemDay Then Sp(6, j) = DateTime.Now.Day.ToString()
                Return s
            End If
        Next
        Return ""
    End Function

    Friend Function PathFn(ByVal FN As String) As rFN
        Dim r As rFN
        r.PathBase = ""
        r.MinNumber = ""
        r.MaxNumber = ""
        r.TIN = ""
        If SpC < 1 Then Return r
        FN = FN.Trim
        For j = 1 To SpC
            If Sp(0, j) = FN Then
                r.PathBase = Sp(3, j).Trim
                r.MinNumber = Sp(4, j).Trim
                r.MaxNumber = Sp(5, j).Trim
                r.TIN = Sp(1, j).Trim
                Return r
            End If
        Next
        Return r
    End Function

    ''' <summary>
    ''' Resets every DayFn stamp to "0", which never equals a day of month.
    ''' </summary>
    Friend Function DayFnZero() As Boolean
        For j = 1 To SpC
            Sp(2, j) = "0"
        Next
        Return True
    End Function

    ''' <summary>
    ''' Blank FNs are rejected. Both stamps start at "0", so the first DayFn and ShiftDayFn
    ''' comparison with today always differs.
    ''' </summary>
    Friend Function AddFn(Fn As String, FnTIN As String, FnP As String, minN As String, maxN As String) As Boolean
        If Fn.Trim = "" Then Return False
        SpC += 1
        ReDim Preserve Sp(6, SpC)
        Sp(0, SpC) = Fn
        Sp(1, SpC) = FnTIN
        Sp(2, SpC) = "0"
        Sp(3, SpC) = FnP
        Sp(4, SpC) = minN
        Sp(5, SpC) = maxN
        Sp(6, SpC) = "0"
        Return True
    End Function
End Class
