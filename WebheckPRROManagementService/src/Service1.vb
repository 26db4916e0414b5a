' Runs a Windows service that works through the FNs listed in settings.ini, split into up to three
' groups, each driven by its own timer. OnStart reads a numeric mode from the process command line
' and arms Timer0. Timer0's tick builds the group lists with LoadPull and starts the group timer
' that matches the mode. Each group tick takes the next FN round-robin from its Spisok, may close
' that FN's shift with a Z-report through CloseShift, and may run the offline check. It then sets
' its own next interval and restarts itself. The handlers share SendOffline, SendOfflineN, Pull,
' tStop and the timerNStart flags, and ControlReStart uses these to stop the service after the day
' changes in offline mode.
Imports System.ServiceProcess
Imports System.Timers
Imports System.ComponentModel
Imports System.Threading
Imports System.Globalization
Imports System.IO
Imports WebCheck1
Imports WebCheck2
Imports WebCheck3
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class Service1
    Inherits System.ServiceProcess.ServiceBase

    ''' <summary>
    ''' Timer0 runs once per start because its tick stops it. Timer1 to Timer3 each serve one group
    ''' of Pull, indices 1 to 3.
    ''' </summary>
    Private WithEvents Timer0 As New System.Timers.Timer()
    Private WithEvents Timer1 As New System.Timers.Timer()
    Private WithEvents Timer2 As New System.Timers.Timer()
    Private WithEvents Timer3 As New System.Timers.Timer()

    Sub New()
        InitializeComponent()
    End Sub
    Protected Overrides Sub OnStart(ByVal args As String())
        ' argv(0) is the executable path, so argv(1) is the first command-line argument; the args
        ' parameter of OnStart is not read. A numeric argument turns offline mode on, and a
        ' non-numeric or missing one turns it off with SendOfflineN 0.
        Dim argv() As String = Environment.GetCommandLineArgs()
        If argv.Count > 1 Then
            Dim sN As String = argv(1)
            If IsNumeric(sN) Then
                Dim nN As Integer = 0
                nN = CInt(sN)
                ' Out-of-range values fall back to 0 but still leave SendOffline True. For example
                ' "2" gives group 2, while "7" gives offline mode with SendOfflineN 0, which
                ' LoadPull and Timer0 treat as group 1 only.
                If nN < 0 Then nN = 0
                If nN > 3 Then nN = 0
                SendOffline = True
                SendOfflineN = nN
            Else
                SendOffline = False
                SendOfflineN = 0
            End If
        Else
            SendOffline = False
            SendOfflineN = 0
        End If

        ' Only Timer0 is started here; the group timers are started later by Timer0's tick.
        Timer0.Stop()
        Timer1.Stop()
        Timer2.Stop()
        Timer3.Stop()

        ' Numbers formatted or parsed on this thread use "." as decimal separator and a space as
        ' group separator, whatever the machine's regional settings.
        Dim ci As New CultureInfo("uk-UA")
        ci.NumberFormat.NumberDecimalSeparator = "."
        ci.NumberFormat.NumberGroupSeparator = " "
        Thread.CurrentThread.CurrentCulture = ci
        Thread.CurrentThread.CurrentUICulture = ci

        ' Intervals are in milliseconds, so the lists load 36 s after start in offline mode and 18
        ' s after start otherwise.
        If SendOffline Then
            Timer0.Interval = 36000
        Else
            Timer0.Interval = 18000
        End If
        Timer0.Start()
    End Sub

    Private Sub Timer0_Tick(sender As Object, e As EventArgs) Handles Timer0.Elapsed
        ' The timer auto-resets, so it is stopped first to make this a single run. All four lists
        ' are then rebuilt empty before loading; index 0 is created, but LoadPull fills only 1 to
        ' 3.
        Timer0.Stop()

        For j As Integer = 0 To 3
            Pull(j) = New Spisok
        Next

        LoadPull()

        W1.ServerSetGet.PullNumber = 1
        ' A group timer starts only when its list is non-empty and the mode selects it: Timer1 for
        ' SendOfflineN 0 or 1, Timer2 for 2, Timer3 for 3. A non-empty group whose mode does not
        ' match keeps its timer stopped and leaves its flag as it was.
        If Pull(1).Counter > 0 Then
            Timer1.Interval = 2700
            If SendOfflineN < 2 Then
                Timer1.Start()
                timer1Start = True
            End If
        Else
            Timer1.Stop()
            timer1Start = False
        End If

        W2.ServerSetGet.PullNumber = 2
        If Pull(2).Counter > 0 Then
            Timer2.Interval = 3600
            If SendOfflineN = 2 Then
                Timer2.Start()
                timer2Start = True
            End If
        Else
            Timer2.Stop()
            timer2Start = False
        End If

        W3.ServerSetGet.PullNumber = 3
        If Pull(3).Counter > 0 Then
            Timer3.Interval = 4500
            If SendOfflineN = 3 Then
                Timer3.Start()
                timer3Start = True
            End If
        Else
            Timer3.Stop()
            timer3Start = False
        End If

    End Sub

    Protected Overrides Sub OnStop()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Elapsed
        Dim p As String
        ' The log follows the current year, and the log from two years back is removed: in year Y,
        ' log_Y is written and log_(Y-2) is deleted.
        Log.PathFile = MyDoc() + "\WebCheck\Temp\log_" + DateTime.Now.Year.ToString + ".txt"
        p = MyDoc() + "\WebCheck\Temp\log_" + (DateTime.Now.Year - 2).ToString() + ".txt"
        If File.Exists(p) Then File.Delete(p)

        ' Stopping during the work prevents overlapping ticks of the auto-resetting timer; the
        ' timer is restarted at the end with the interval chosen below.
        Timer1.Stop()
        With W1
            .ServerSetGet.TypWork = 2020
            ' While FormTimerShow is True nothing is done, and the timer restarts with its
            ' previous interval.
            If Not .ServerSetGet.FormTimerShow Then
                ' When StatusFN is non-empty, the else branch calls Finalization for that FN and
                ' retries after 1 s. A new FN is taken only when StatusFN is empty.
                If .StatusFN = "" Then
                    ' NextFn cycles through the group, so successive ticks visit each FN in turn.
                    ' An empty result means the group has no entries, and the tick only
                    ' reschedules.
                    Dim FnS As String = Pull(1).NextFn
                    If FnS <> "" Then
                        Dim FnXML As String = "<InputParameters><Parameters FN='" & FnS & "' /></InputParameters>"
                        ' CloseShift is True at most once per FN per day of month, and never in
                        ' offline mode. TypWork is 2019 around the Z-report and is set back to
                        ' 2020 before the offline step.
                        If CloseShift(FnS, 1) Then
                            .ServerSetGet.TypWork = 2019
                            If .Initialization(FnXML) Then
                                Dim ZReportXML As String
                                ' The Z-report request carries shiftCashInOut='1' only when the
                                ' per-FN value equals 1; otherwise the attribute is left out.
                                If f.IntegerGetFn(FnS, "shiftCashInOut") = 1 Then
                                    ZReportXML = "<InputParameters><Parameters FN='" & FnS & "' Operatorid='' shiftCashInOut='1'/></InputParameters>"
                                Else
                                    ZReportXML = "<InputParameters><Parameters FN='" & FnS & "' Operatorid=''/></InputParameters>"
                                End If
                                .ReportZ(ZReportXML)
                                ' The status XML is read before Finalization and logged with the
                                ' FN.
                                Dim StatusXML As String = .StatusBarXML()
                                .Finalization(FnXML)
                                Log.SaveTextToLog(FnS, "Автоматичне закриття зміни", StatusXML, "")
                            End If
                        End If

                        Dim FnP As rFN
                        .ServerSetGet.TypWork = 2020
                        FnP = Pull(1).PathFn(FnS)
                        ' The next interval is 5 s when the offline check asks for work and
                        ' Initialization succeeds, 3 s when Initialization fails, and 1 s when no
                        ' offline work is reported. Outside offline mode it is always 1 s, because
                        ' Offline1 returns False there.
                        If Offline1(FnXML, FnS, FnP.TIN, FnP.PathBase, FnP.MinNumber, FnP.MaxNumber) Then
                            ' No Finalization follows this Initialization in the same tick. On a
                            ' later tick the StatusFN branch calls Finalization for whatever FN
                            ' StatusFN names.
                            If .Initialization(FnXML) Then
                                Timer1.Interval = 5000
                            Else
                                Timer1.Interval = 3000
                            End If
                        Else
                            Timer1.Interval = 1000
                        End If
                        t1 += 1
                    End If
                Else
                    Dim FnXML As String = "<InputParameters><Parameters FN='" & .StatusFN & "'/></InputParameters>"
                    .Finalization(FnXML)
                    Timer1.Interval = 1000
                End If
            End If
        End With
        ' The flag is cleared before ControlReStart is called. This lets the last group timer to
        ' tick after a day change be the one that stops the service.
        If Not tStop Then
            Timer1.Start()
            timer1Start = True
        Else
            timer1Start = False
        End If

        ControlReStart()
    End Sub

    ''' <summary>
    ''' Returns False outside offline mode, when f.GetString gives anything but "1" for
    ''' Global/WebCheckPRROManagementService, or when InitializationFormal fails. Otherwise the
    ''' result is ServerSetGet.OffLine, or when that is False, the result of RequestOfflineNumbers
    ''' for the FN's min/max range. TypWork is 2025 during the check and 2020 afterwards.
    ''' </summary>
    Private Function Offline1(FnXML As String, FnS As String, eTIN As String, FnP As String, minNo As String, maxNo As String) As Boolean
        If Not SendOffline Then Return False
        If f.GetString("Global", "WebCheckPRROManagementService", "") <> "1" Then Return False

        Dim res As Boolean = True
        With W1
            .ServerSetGet.TypWork = 2025
            If .InitializationFormal(FnS, FnP, eTIN) Then
                res = .ServerSetGet.OffLine
                If Not res Then
                    res = (.ServerSetGet.RequestOfflineNumbers(minNo, maxNo))
                End If
                .Finalization(FnXML)
                ' DayFn returns the stored day and stamps today's. The first check of an FN on a
                ' new day, including the very first check when the stamp is "0", is therefore
                ' forced True; later checks that day keep the computed result.
                If Pull(1).DayFn(FnS) <> DateTime.Now.Day.ToString() Then res = True
            Else
                res = False
            End If
            .ServerSetGet.TypWork = 2020
        End With
        Return res
    End Function

    ''' <summary>
    ''' Same sequence as Timer1_Tick, applied to group 2 through W2, Offline2 and Timer2.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Elapsed
        Dim p As String
        Log.PathFile = MyDoc() + "\WebCheck\Temp\log_" + DateTime.Now.Year.ToString + ".txt"
        p = MyDoc() + "\WebCheck\Temp\log_" + (DateTime.Now.Year - 2).ToString() + ".txt"
        If File.Exists(p) Then File.Delete(p)

        Timer2.Stop()
        With W2
            .ServerSetGet.TypWork = 2020
            If Not .ServerSetGet.FormTimerShow Then
                If .StatusFN = "" Then
                    Dim FnS As String = Pull(2).NextFn
                    If FnS <> "" Then
                        Dim FnXML As String = "<InputParameters><Parameters FN='" & FnS & "'/></InputParameters>"
                        If CloseShift(FnS, 2) Then
                            .ServerSetGet.TypWork = 2019
                            If .Initialization(FnXML) Then
                                Dim ZReportXML As String
                                If f.IntegerGetFn(FnS, "shiftCashInOut") = 1 Then
                                    ZReportXML = "<InputParameters><Parameters FN='" & FnS & "' Operatorid='' shiftCashInOut='1'/></InputParameters>"
                                Else
                                    ZReportXML = "<InputParameters><Parameters FN='" & FnS & "' Operatorid=''/></InputParameters>"
                                End If
                                .ReportZ(ZReportXML)
                                Dim StatusXML As String = .StatusBarXML()
                                .Finalization(FnXML)
                                Log.SaveTextToLog(FnS, "Автоматичне закриття зміни", StatusXML, "")
                            End If
                        End If
                        Dim FnP As rFN
                        .ServerSetGet.TypWork = 2020
                        FnP = Pull(2).PathFn(FnS)
                        If Offline2(FnXML, FnS, FnP.TIN, FnP.PathBase, FnP.MinNumber, FnP.MaxNumber) Then
                            If .Initialization(FnXML) Then
                                Timer2.Interval = 5000
                            Else
                                Timer2.Interval = 3000
                            End If
                        Else
                            Timer2.Interval = 1000
                        End If
                        t2 += 1
                    End If
                Else
                    Dim FnXML As String = "<InputParameters><Parameters FN='" & .StatusFN & "'/></InputParameters>"
                    .Finalization(FnXML)
                    Timer2.Interval = 1000
                End If
            End If
        End With
        If Not tStop Then
            Timer2.Start()
            timer2Start = True
        Else
            timer2Start = False
        End If

        ControlReStart()
    End Sub

    ''' <summary>
    ''' Same decision as Offline1, using W2 and group 2's day stamps.
    ''' </summary>
    Private Function Offline2(FnXML As String, FnS As String, eTIN As String, FnP As String, minNo As String, maxNo As String) As Boolean
        If Not SendOffline Then Return False
        If f.GetString("Global", "WebCheckPRROManagementService", "") <> "1" Then Return False

        Dim res As Boolean = True
        With W2
            .ServerSetGet.TypWork = 2025
            If .InitializationFormal(FnS, FnP, eTIN) Then
                res = .ServerSetGet.OffLine
                If Not res Then
                    res = (.ServerSetGet.RequestOfflineNumbers(minNo, maxNo))
                End If
                .Finalization(FnXML)
                If Pull(2).DayFn(FnS) <> DateTime.Now.Day.ToString() Then res = True
            Else
                res = False
            End If
            .ServerSetGet.TypWork = 2020
        End With
        Return res
    End Function

    ''' <summary>
    ''' Same sequence as Timer1_Tick, applied to group 3 through W3, Offline3 and Timer3.
    ''' </summary>
    Private Sub Timer3_Tick(sender As Object, e As EventArgs) Handles Timer3.Elapsed
        Dim p As String
        Log.PathFile = MyDoc() + "\WebCheck\Temp\log_" + DateTime.Now.Year.ToString + ".txt"
        p = MyDoc() + "\WebCheck\Temp\log_" + (DateTime.Now.Year - 2).ToString() + ".txt"
        If File.Exists(p) Then File.Delete(p)

        Timer3.Stop()
        With W3
            .ServerSetGet.TypWork = 2020
            If Not .ServerSetGet.FormTimerShow Then
                If .StatusFN = "" Then
                    Dim FnS As String = Pull(3).NextFn
                    If FnS <> "" Then
                        Dim FnXML As String = "<InputParameters><Parameters FN='" & FnS & "'/></InputParameters>"
                        If CloseShift(FnS, 3) Then
                            .ServerSetGet.TypWork = 2019
                            If .Initialization(FnXML) Then
                                Dim ZReportXML As String
                                If f.IntegerGetFn(FnS, "shiftCashInOut") = 1 Then
                                    ZReportXML = "<InputParameters><Parameters FN='" & FnS & "' Operatorid='' shiftCashInOut='1'/></InputParameters>"
                                Else
                                    ZReportXML = "<InputParameters><Parameters FN='" & FnS & "' Operatorid=''/></InputParameters>"
                                End If
                                .ReportZ(ZReportXML)
                                Dim StatusXML As String = .StatusBarXML()
                                .Finalization(FnXML)
                                Log.SaveTextToLog(FnS, "Автоматичне закриття зміни", StatusXML, "")
                            End If
                        End If
                        Dim FnP As rFN
                        .ServerSetGet.TypWork = 2020
                        FnP = Pull(3).PathFn(FnS)
                        If Offline3(FnXML, FnS, FnP.TIN, FnP.PathBase, FnP.MinNumber, FnP.MaxNumber) Then
                            If .Initialization(FnXML) Then
                                Timer3.Interval = 5000
                            Else
                                Timer3.Interval = 3000
                            End If
                        Else
                            Timer3.Interval = 1000
                        End If
                        t3 += 1
                    End If
                Else
                    Dim FnXML As String = "<InputParameters><Parameters FN='" & .StatusFN & "'/></InputParameters>"
                    .Finalization(FnXML)
                    Timer3.Interval = 1000
                End If
            End If
        End With
        If Not tStop Then
            Timer3.Start()
            timer3Start = True
        Else
            timer3Start = False
        End If

        ControlReStart()
    End Sub

    ''' <summary>
    ''' Same decision as Offline1, using W3 and group 3's day stamps.
    ''' </summary>
    Private Function Offline3(FnXML As String, FnS As String, eTIN As String, FnP As String, minNo As String, maxNo As String) As Boolean
        If Not SendOffline Then Return False
        If f.GetString("Global", "WebCheckPRROManagementService", "") <> "1" Then Return False

        Dim res As Boolean = True
        With W3
            .ServerSetGet.TypWork = 2025
            If .InitializationFormal(FnS, FnP, eTIN) Then
                res = .ServerSetGet.OffLine
                If Not res Then
                    res = (.ServerSetGet.RequestOfflineNumbers(minNo, maxNo))
                End If
                .Finalization(FnXML)
                If Pull(3).DayFn(FnS) <> DateTime.Now.Day.ToString() Then res = True
            Else
                res = False
            End If
            .ServerSetGet.TypWork = 2020
        End With
        Return res
    End Function

    ''' <summary>
    ''' Outside offline mode, returns True when the FN's shift-close stamp differs from today's day
    ''' of month and the current minute of the day exceeds a numeric shiftclosetime; on True it
    ''' stamps today, so later ticks that day return False. Example: with "1380" at 23:00:40,
    ''' TotalMinutes is 1380.67, CInt gives 1381 &gt; 1380, and the shift closes; at 22:59 it does
    ''' not. A non-numeric value never closes.
    ''' </summary>
    Private Function CloseShift(eFn As String, ePullN As Integer) As Boolean
        If SendOffline Then Return False

        If Pull(ePullN).ShiftDayFn(eFn) <> DateTime.Now.Day.ToString() Then
            Dim closeTime As String = f.StringGetFn(eFn, "shiftclosetime")
            If IsNumeric(closeTime) Then
                If CInt(DateTime.Now.TimeOfDay.TotalMinutes) > CInt(closeTime) Then
                    Pull(ePullN).ShiftDayFn(eFn, True)
                    Return True
                End If
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Reads settings.ini under MyDoc()\WebCheck, taking Fns keys 1 to IndexMaxFn and skipping
    ''' "del", blank, "0" and non-numeric entries and registers with On=0. Always returns True; if
    ''' parsing fails the lists stay empty and no group timer starts.
    ''' </summary>
    Private Function LoadPull() As Boolean
        Dim p As String = MyDoc() + "\WebCheck\settings.ini"
        Dim s As New IniParser(p)
        If s.Parse Then
            Dim Fn As String = ""
            For j As Integer = 1 To s.IndexMaxFn()
                Thread.Yield()
                If s("Fns", j.ToString).Trim.ToLower = "del" Then Continue For
                If Val(s("Fns", j.ToString)) <> 0 Then
                    Fn = s("Fns", j.ToString()).Trim
                    If s.ItemFN(Fn, "On") = "0" Then Continue For
                    Dim sPull As String = s.ItemFN(Fn, "Pull")
                    Dim nPull As Integer = 1
                    ' A Pull value that is non-numeric or outside 1 to 3 falls back to group 1;
                    ' for example "5" and "abc" both give 1.
                    If IsNumeric(sPull) Then nPull = sPull
                    If nPull < 1 Or nPull > 3 Then nPull = 1
                    ' With SendOfflineN 0, every FN goes to group 1, the only group Timer0 starts
                    ' in that mode. With SendOfflineN 1 to 3, FNs assigned to other groups are
                    ' still loaded, but their timers stay stopped.
                    If SendOfflineN = 0 Then nPull = 1
                    Pull(nPull).AddFn(Fn, s.ItemFN(Fn, "TIN"), s.ItemFN(Fn, "Path"), s.ItemFN(Fn, "OfflineMin"), s.ItemFN(Fn, "OfflineMax"))
                End If
            Next
        End If

        Return True
    End Function
    ''' <summary>
    ''' Does nothing outside offline mode. Once the day of month differs from tDND, it sets tStop so
    ''' each group timer stays stopped after its current tick. The service then stops itself as soon
    ''' as no timerNStart flag is still True.
    ''' </summary>
    Private Sub ControlReStart()
        If SendOffline Then
            If Not tDND = DateTime.Now.Day Then
                tStop = True
                If Not timer1Start And Not timer2Start And Not timer3Start Then
                    Me.Stop()
                End If
                Exit Sub
            End If
        End If
    End Sub

    'Service overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' MyBase.Dispose sits in Finally, so it runs even if components.Dispose throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ' The main entry point for the process
    <MTAThread()> _
    <System.Diagnostics.DebuggerNonUserCode()> _
    Shared Sub Main()
        Dim ServicesToRun() As System.ServiceProcess.ServiceBase

        ServicesToRun = New System.ServiceProcess.ServiceBase() {New Service1}

        ' ServiceBase.Run hands the instance to the service control manager and blocks until the
        ' service stops.
        System.ServiceProcess.ServiceBase.Run(ServicesToRun)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        ' 
        ' Service1
        ' 
        Me.ServiceName = "Service1"

    End Sub
End Class
