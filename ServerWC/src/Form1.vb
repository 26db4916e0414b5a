''' <summary>
''' Runs a tray-resident window that works through registers listed in settings.ini, split into
''' three pulls. Each pull has its own timer and its own worker object (All.W1, All.W2, All.W3). At
''' load, LoadPull fills All.Pull(1..3), and each pull whose counter is above zero gets its timer
''' started at a staggered interval. On every tick the timer stops itself and takes the next FN from
''' its pull; it may close the shift with a Z report, then runs the matching Offline function and,
''' when that returns True, calls Initialization and chooses the next interval from the outcome. The
''' worker's TypWork is switched for each phase and reset to 2020 before the tick ends, and closing
''' the window only hides it to the tray unless the exit menu item has set Vihid first.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' While False, Form1_Closing cancels every close and hides the window to the tray; only the
    ''' exit menu item sets it True, so that is the one path that really closes the form.
    ''' </summary>
    Dim Vihid As Boolean = False
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load

        NotifyIcon1.Visible = False
        NotifyIcon1.Icon = Me.Icon
        NotifyIcon1.Text = "WebCheck"

        ' Places the form in the bottom-right corner of the primary screen's full bounds; for a
        ' 1920x1080 screen and a 400x300 form, Left becomes 1520 and Top becomes 780.
        Me.Left = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width
        Me.Top = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height

        Me.ShowInTaskbar = False

        ' Slots 0 to 3 are created so that indexing never returns Nothing, but LoadPull only adds
        ' registers to slots 1 to 3.
        For i = 0 To 3
            All.Pull(i) = New Spisok
        Next

        Application.DoEvents()

        ' The form is shown and painted before LoadPull so that the countdown LoadPull writes into
        ' the title bar is visible while settings.ini is read.
        Me.Show()
        Application.DoEvents()

        LoadPull()
        ' Replaces the elapsed-seconds text that LoadPull left in the title.
        Me.Text = "WebCheck v." & Application.ProductVersion

        'PullText1
        PullText1.Text = All.Pull(1).Counter.ToString
        ' Tells worker 1 which pull it serves. An empty pull leaves its timer off and its group
        ' box disabled, and nothing here turns them back on later.
        All.W1.ServerSetGet.PullNumber = 1
        If All.Pull(1).Counter > 0 Then
            ' Start intervals of 1200, 1800 and 2700 ms keep the three pulls from ticking together
            ' on the first pass; after that, each tick sets its own interval.
            Timer1.Interval = 1200
            Timer1.Enabled = True
        Else
            Timer1.Enabled = False
            GroupBox1.Enabled = False
        End If


        'PullText2
        PullText2.Text = All.Pull(2).Counter.ToString
        All.W2.ServerSetGet.PullNumber = 2
        If All.Pull(2).Counter > 0 Then
            Timer2.Interval = 1800
            Timer2.Enabled = True
        Else
            Timer2.Enabled = False
            GroupBox2.Enabled = False
        End If

        'PullText3
        PullText3.Text = All.Pull(3).Counter.ToString
        All.W3.ServerSetGet.PullNumber = 3
        If All.Pull(3).Counter > 0 Then
            Timer3.Interval = 2700
            Timer3.Enabled = True
        Else
            Timer3.Enabled = False
            GroupBox3.Enabled = False
        End If

        ' DateText1 records when loading finished; all three tick handlers write their time to
        ' DateText2.
        DateText1.Text = System.DateTime.Now.ToString()

        Application.DoEvents()


    End Sub

    ''' <summary>
    ''' Cancelling here turns the window's close button into hide-to-tray, and the tray icon appears
    ''' so that a click can bring the window back.
    ''' </summary>
    Private Sub Form1_Closing(ByVal sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If Vihid = False Then
            e.Cancel = True
            NotifyIcon1.Visible = True

            Me.ShowInTaskbar = False
            Me.Visible = False

        End If
    End Sub

    ''' <summary>
    ''' Toggles between the window and the tray icon, so exactly one of the two is visible after
    ''' each click.
    ''' </summary>
    Private Sub NotifyIcon1_MouseClick(sender As Object, e As MouseEventArgs) Handles NotifyIcon1.MouseClick
        If Me.Visible = True Then
            NotifyIcon1.Visible = True
            Me.Visible = False
        Else
            NotifyIcon1.Visible = False
            Me.Visible = True
        End If
    End Sub

    Private Sub ВиToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ВиToolStripMenuItem.Click
        ' Set before Close so that Form1_Closing lets the close go through instead of hiding the
        ' window.
        Vihid = True
        Me.Close()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        Dim ePath As String
        Dim iFn As String

        Dim inFn As rFN

        Dim eXMLsetT As String = ""

        ' Logging goes to one file per calendar year. In year Y the log is log_Y.txt and
        ' log_(Y-2).txt is deleted, so the current and previous years' files remain.
        All.Log.PathFile = All.MyDoc() & "\WebCheck\Temp\log_" & System.DateTime.Now.Year.ToString & ".txt"
        ePath = All.MyDoc() & "\WebCheck\Temp\log_" & (System.DateTime.Now.Year - 2).ToString & ".txt"
        If System.IO.File.Exists(ePath) Then
            System.IO.File.Delete(ePath)
        End If

        ' The timer is stopped for the whole tick because the DoEvents calls could otherwise let
        ' Tick fire again while this one is still running. It is re-enabled only at the end, using
        ' the interval chosen below.
        Timer1.Enabled = False
        Application.DoEvents()


        With All.W1
            .ServerSetGet.TypWork = 2020
            ' While the worker reports FormTimerShow, the tick does nothing except re-arm the
            ' timer with its previous interval.
            If Not .ServerSetGet.FormTimerShow Then

                ' An empty StatusFN means the worker holds no register; otherwise the else branch
                ' finalizes the register it holds and retries.
                If .StatusFN() = "" Then

                    ' An empty result from NextFn leaves the interval unchanged, and the timer is
                    ' simply re-armed.
                    iFn = All.Pull(1).NextFn()

                    If iFn <> "" Then


                        ' The same parameter XML is reused for closing the shift, for the
                        ' Finalization inside Offline1 and for the final Initialization.
                        eXMLsetT = "<InputParameters><Parameters FN='" & iFn & "' /></InputParameters>"

                        ' When CloseShift returns True, the shift is closed with a Z report under
                        ' TypWork 2019 before the offline check.
                        If CloseShift(iFn, 1) Then
                            .ServerSetGet.TypWork = 2019
                            If .Initialization(eXMLsetT) Then
                                Dim eInXML As String
                                ' A per-register shiftCashInOut value of 1 adds shiftCashInOut='1'
                                ' to the Z report parameters; any other value leaves it out.
                                If All.f.IntegerGetFn(iFn, "shiftCashInOut") = 1 Then
                                    eInXML = "<InputParameters><Parameters FN='" & iFn & "' Operatorid='' shiftCashInOut='1'/></InputParameters>"
                                Else
                                    eInXML = "<InputParameters><Parameters FN='" & iFn & "' Operatorid=''/></InputParameters>"
                                End If
                                .ReportZ(eInXML)
                                ' StatusBarXML is read before Finalization so that the log entry
                                ' carries the status that ReportZ left.
                                Dim sts As String = .StatusBarXML
                                .Finalization(eXMLsetT)
                                All.Log.SaveTextToLog(iFn, "Автоматичне закриття зміни", sts, "")
                            End If
                        End If

                        ' Restored before the offline check, which sets 2025 itself and puts 2020
                        ' back when it exits.
                        .ServerSetGet.TypWork = 2020

                        inFn = All.Pull(1).PathFn(iFn)
                        ' When Offline1 returns True, the interval becomes 5000 ms after a
                        ' successful Initialization and 3000 ms after a failed one. When it
                        ' returns False, the interval is 1000 ms, so the pull moves on to its next
                        ' register after one second.
                        If Offline1(eXMLsetT, iFn, inFn.TIN, inFn.PathBase, inFn.MinNumber, inFn.MaxNumber) Then
                            If .Initialization(eXMLsetT) Then
                                FnText1.Text = iFn & "  OK"
                                Timer1.Interval = 5000
                            Else
                                FnText1.Text = iFn & "  Err"
                                Timer1.Interval = 3000
                            End If
                        Else
                            FnText1.Text = iFn
                            Timer1.Interval = 1000
                        End If
                        ' All.t1 counts the registers processed for pull 1 and is shown in CText1.
                        All.t1 += 1
                        CText1.Text = All.t1.ToString

                        DateText2.Text = System.DateTime.Now.ToString()
                    End If
                Else

                    ' Releases the register the worker still holds, taking its FN from StatusFN,
                    ' and retries the pull one second later.
                    eXMLsetT = "<InputParameters><Parameters FN='" & .StatusFN & "'/></InputParameters>"

                    .Finalization(eXMLsetT)

                    Timer1.Interval = 1000
                End If
            End If
        End With

        Application.DoEvents()
        Timer1.Enabled = True

    End Sub

    ''' <summary>
    ''' Decides for one register whether the caller should run Initialization. A successful
    ''' InitializationFormal with the register's FN, path and TIN yields the worker's OffLine flag;
    ''' if that flag is False, the result of RequestOfflineNumbers with the configured min and max
    ''' is used instead. After Finalization, the result is forced to True when DayFn for the FN
    ''' differs from today's day of month as text, for example "7" on the seventh. A failed
    ''' InitializationFormal gives False without calling Finalization, and TypWork ends at 2020 on
    ''' both paths.
    ''' </summary>
    Private Function Offline1(FnXML As String, FnS As String, eTIN As String, FnP As String, minNo As String, maxNo As String) As Boolean
        With All.W1
            .ServerSetGet.TypWork = 2025
            If .InitializationFormal(FnS, FnP, eTIN) Then
                Offline1 = .ServerSetGet.OffLine
                If Offline1 = False Then
                    Offline1 = .ServerSetGet.RequestOfflineNumbers(minNo, maxNo)

                End If
                .Finalization(FnXML)
                If All.Pull(1).DayFn(FnS) <> System.DateTime.Now.Day.ToString Then
                    Offline1 = True
                End If
            Else
                Offline1 = False
            End If
            .ServerSetGet.TypWork = 2020
        End With
    End Function

    ''' <summary>
    ''' Same cycle as Timer1_Tick, but for pull 2, using worker All.W2, Offline2, FnText2 and
    ''' counter All.t2.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick

        Dim ePath As String
        Dim iFn As String

        Dim inFn As rFN

        Dim eXMLsetT As String = ""


        All.Log.PathFile = All.MyDoc() & "\WebCheck\Temp\log_" & System.DateTime.Now.Year.ToString & ".txt"

        ePath = All.MyDoc() & "\WebCheck\Temp\log_" & (System.DateTime.Now.Year - 2).ToString & ".txt"
        If System.IO.File.Exists(ePath) Then
            System.IO.File.Delete(ePath)
        End If

        Timer2.Enabled = False
        Application.DoEvents()


        With All.W2
            .ServerSetGet.TypWork = 2020
            If Not .ServerSetGet.FormTimerShow Then

                If .StatusFN() = "" Then

                    iFn = All.Pull(2).NextFn()

                    If iFn <> "" Then

                        eXMLsetT = "<InputParameters><Parameters FN='" & iFn & "'/></InputParameters>"

                        If CloseShift(iFn, 2) Then
                            .ServerSetGet.TypWork = 2019
                            If .Initialization(eXMLsetT) Then
                                Dim eInXML As String
                                If All.f.IntegerGetFn(iFn, "shiftCashInOut") = 1 Then
                                    eInXML = "<InputParameters><Parameters FN='" & iFn & "' Operatorid='' shiftCashInOut='1'/></InputParameters>"
                                Else
                                    eInXML = "<InputParameters><Parameters FN='" & iFn & "' Operatorid=''/></InputParameters>"
                                End If
                                .ReportZ(eInXML)
                                Dim sts As String = .StatusBarXML
                                .Finalization(eXMLsetT)
                                All.Log.SaveTextToLog(iFn, "Автоматичне закриття зміни", sts, "")

                            End If
                        End If
                        .ServerSetGet.TypWork = 2020

                        inFn = All.Pull(2).PathFn(iFn)
                        If Offline2(eXMLsetT, iFn, inFn.TIN, inFn.PathBase, inFn.MinNumber, inFn.MaxNumber) Then
                            If .Initialization(eXMLsetT) Then
                                FnText2.Text = iFn & "  OK"
                                Timer2.Interval = 5000
                            Else
                                FnText2.Text = iFn & "  Err"
                                Timer2.Interval = 3000
                            End If
                        Else
                            FnText2.Text = iFn
                            Timer2.Interval = 1000
                        End If

                        All.t2 += 1
                        CText2.Text = All.t2.ToString

                        DateText2.Text = System.DateTime.Now.ToString()
                    End If
                Else

                    eXMLsetT = "<InputParameters><Parameters FN='" & .StatusFN & "'/></InputParameters>"

                    .Finalization(eXMLsetT)
                    Timer2.Interval = 1000
                End If
            End If
        End With

        Application.DoEvents()
        Timer2.Enabled = True

    End Sub

    ''' <summary>
    ''' Counterpart of Offline1 for worker All.W2; the day check reads All.Pull(2).DayFn.
    ''' </summary>
    Private Function Offline2(FnXML As String, FnS As String, eTIN As String, FnP As String, minNo As String, maxNo As String) As Boolean
        With All.W2
            .ServerSetGet.TypWork = 2025
            If .InitializationFormal(FnS, FnP, eTIN) Then
                Offline2 = .ServerSetGet.OffLine
                If Offline2 = False Then
                    Offline2 = .ServerSetGet.RequestOfflineNumbers(minNo, maxNo)
                End If
                .Finalization(FnXML)
                If All.Pull(2).DayFn(FnS) <> System.DateTime.Now.Day.ToString Then
                    Offline2 = True
                End If
            Else
                Offline2 = False
            End If
            .ServerSetGet.TypWork = 2020

        End With
    End Function

    ''' <summary>
    ''' Third copy of the tick cycle, for pull 3, with All.W3, Offline3, FnText3 and All.t3.
    ''' </summary>
    Private Sub Timer3_Tick(sender As Object, e As EventArgs) Handles Timer3.Tick

        Dim ePath As String
        Dim iFn As String


        Dim inFn As rFN

        Dim eXMLsetT As String = ""


        All.Log.PathFile = All.MyDoc() & "\WebCheck\Temp\log_" & System.DateTime.Now.Year.ToString & ".txt"

        ePath = All.MyDoc() & "\WebCheck\Temp\log_" & (System.DateTime.Now.Year - 2).ToString & ".txt"
        If System.IO.File.Exists(ePath) Then
            System.IO.File.Delete(ePath)
        End If

        Timer3.Enabled = False
        Application.DoEvents()


        With All.W3
            .ServerSetGet.TypWork = 2020
            If Not .ServerSetGet.FormTimerShow Then

                If .StatusFN() = "" Then

                    iFn = All.Pull(3).NextFn()

                    If iFn <> "" Then

                        eXMLsetT = "<InputParameters><Parameters FN='" & iFn & "'/></InputParameters>"

                        If CloseShift(iFn, 3) Then
                            .ServerSetGet.TypWork = 2019
                            If .Initialization(eXMLsetT) Then
                                Dim eInXML As String
                                If All.f.IntegerGetFn(iFn, "shiftCashInOut") = 1 Then
                                    eInXML = "<InputParameters><Parameters FN='" & iFn & "' Operatorid='' shiftCashInOut='1'/></InputParameters>"
                                Else
                                    eInXML = "<InputParameters><Parameters FN='" & iFn & "' Operatorid=''/></InputParameters>"
                                End If
                                .ReportZ(eInXML)
                                Dim sts As String = .StatusBarXML
                                .Finalization(eXMLsetT)
                                All.Log.SaveTextToLog(iFn, "Автоматичне закриття зміни", sts, "")
                            End If
                        End If
                        .ServerSetGet.TypWork = 2020

                        inFn = All.Pull(3).PathFn(iFn)
                        If Offline3(eXMLsetT, iFn, inFn.TIN, inFn.PathBase, inFn.MinNumber, inFn.MaxNumber) Then
                            If .Initialization(eXMLsetT) Then
                                FnText3.Text = iFn & "  OK"
                                Timer3.Interval = 5000
                            Else
                                FnText3.Text = iFn & "  Err"
                                Timer3.Interval = 3000
                            End If
                        Else
                            FnText3.Text = iFn
                            Timer3.Interval = 1000
                        End If

                        All.t3 += 1
                        CText3.Text = All.t3.ToString

                        DateText2.Text = System.DateTime.Now.ToString()
                    End If
                Else

                    eXMLsetT = "<InputParameters><Parameters FN='" & .StatusFN & "'/></InputParameters>"

                    .Finalization(eXMLsetT)
                    Timer3.Interval = 1000

                End If
            End If
        End With

        Application.DoEvents()
        Timer3.Enabled = True

    End Sub

    ''' <summary>
    ''' Counterpart of Offline1 for worker All.W3; the day check reads All.Pull(3).DayFn.
    ''' </summary>
    Private Function Offline3(FnXML As String, FnS As String, eTIN As String, FnP As String, minNo As String, maxNo As String) As Boolean
        With All.W3
            .ServerSetGet.TypWork = 2025
            If .InitializationFormal(FnS, FnP, eTIN) Then
                Offline3 = .ServerSetGet.OffLine
                If Offline3 = False Then
                    Offline3 = .ServerSetGet.RequestOfflineNumbers(minNo, maxNo)
                End If
                .Finalization(FnXML)
                If All.Pull(3).DayFn(FnS) <> System.DateTime.Now.Day.ToString Then
                    Offline3 = True
                End If
            Else
                Offline3 = False
            End If

            .ServerSetGet.TypWork = 2020
        End With
    End Function

    ''' <summary>
    ''' Calls DayFnZero on all three pulls. Whatever it stores is what the Offline functions next
    ''' compare with today's day when they decide whether to force True.
    ''' </summary>
    Private Sub ОновитиВсіФНToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ОновитиВсіФНToolStripMenuItem.Click
        All.Pull(1).DayFnZero()
        All.Pull(2).DayFnZero()
        All.Pull(3).DayFnZero()

    End Sub


    ''' <summary>
    ''' The tick handlers run the Z report branch only when this returns True.
    ''' </summary>
    Private Function CloseShift(eFn As String, ePullN As Integer) As Boolean
        CloseShift = False
    End Function

    ''' <summary>
    ''' Reads Fns entries 1 to IndexMaxFn from settings.ini. An entry is skipped when it is "del",
    ''' blank, "0" or not a number, or when the register's On is "0".
    ''' </summary>
    Private Function LoadPull() As Boolean
        ' Start time for the elapsed-seconds figure that is put in the title at the end.
        Dim eStartTimer = Now
        Dim ini = New IniParser(All.MyDoc() & "\WebCheck\settings.ini")
        ' If Parse fails, no register is added to any pull, and the function still returns True.
        If ini.Parse Then
            Dim eFN As String = ""
            Dim max As Integer = ini.IndexMaxFn
            For i = 1 To max
                ' The title counts down the remaining entries; with IndexMaxFn 5 it shows 4 for
                ' entry 1 and 0 for entry 5.
                Me.Text = "Initializing: " & (max - i).ToString
                Application.DoEvents()

                If ini("Fns", i.ToString).Trim.ToLower = "del" Then Continue For
                ' Val reads only a leading number, so blank, "0" and non-numeric entries all give
                ' 0 and are skipped.
                If Val(ini("Fns", i.ToString)) = 0 Then Continue For
                eFN = ini("Fns", i.ToString).Trim
                If ini.ItemFN(eFN, "On") = "0" Then Continue For
                Dim ePull As String
                ' The register's Pull entry chooses its pull. A missing or non-numeric value, or
                ' an out-of-range one such as "5", falls back to pull 1, while "2" selects pull 2.
                ePull = ini.ItemFN(eFN, "Pull")
                Dim Numb As Integer = 1
                If IsNumeric(ePull) Then
                    Numb = CInt(ePull)
                End If
                If Numb < 1 Or Numb > 3 Then Numb = 1


                ' Each register's TIN, Path, OfflineMin and OfflineMax come from its own section;
                ' for the same FN, the tick handlers later get TIN, PathBase, MinNumber and
                ' MaxNumber through PathFn and pass them to the Offline functions.
                All.Pull(Numb).AddFn(eFN, ini.ItemFN(eFN, "TIN"), ini.ItemFN(eFN, "Path"), ini.ItemFN(eFN, "OfflineMin"), ini.ItemFN(eFN, "OfflineMax"))
            Next
        End If
        ' Elapsed load time in seconds, shown until Form1_Load sets the version title.
        Me.Text = (Now - eStartTimer).TotalSeconds.ToString
        Application.DoEvents()
        Return True
    End Function
End Class
