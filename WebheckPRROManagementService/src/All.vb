Imports System.IO

''' <summary>
''' What the service (002) and the monitor (005) share: the register pools, the registers of the
''' pools W1 to W3, their counters, the service's flags, the log and the settings.
''' </summary>
Module All
    Friend Pull(0 To 3) As Spisok
    Friend W1 As New WebCheck1.ClassFiscal
    Friend W2 As New WebCheck2.ClassFiscal
    Friend W3 As New WebCheck3.ClassFiscal
    Friend t1, t2, t3 As Integer
    Friend SendOffline As Boolean
    Friend SendOfflineN As Integer
    Friend timer1Start, timer2Start, timer3Start, tStop As Boolean
    ''' <summary>The day of the month on which the service started.</summary>
    Friend tDND As Integer = DateTime.Now.Day
    Friend Log As New LogFile

    ''' <summary>The user's Documents folder.</summary>
    Friend Function MyDoc() As String
        Return Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
    End Function

    ''' <summary>MyDoc()\WebCheck\settings.ini as it stands when asked.</summary>
    Friend ReadOnly Property f As IniParser
        Get
            Dim ini As New IniParser(MyDoc() & "\WebCheck\settings.ini")
            ini.Parse()
            Return ini
        End Get
    End Property

    Friend Class LogFile
        Friend PathFile As String = ""

        ''' <summary>Appends one dated line to PathFile, making its folder when missing.</summary>
        Friend Sub SaveTextToLog(FN As String, text As String, xml As String, extra As String)
            Directory.CreateDirectory(PathFile.Substring(0, Math.Max(0, PathFile.LastIndexOfAny({"\"c, "/"c}))))
            File.AppendAllText(PathFile, DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & FN & " " & text & " " & xml & " " & extra & Environment.NewLine)
        End Sub
    End Class
End Module
