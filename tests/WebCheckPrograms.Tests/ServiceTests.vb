Imports System.IO
Imports System.Reflection
Imports WebСheckPRROManagementService
Imports Xunit

''' <summary>The service's jobs, through Service1 as it stands: its start timer is ticked at once.</summary>
Public Class ServiceTests
    Const Registers As String = "{'4000000001': {'TIN': '111', 'ShiftOpen': true, 'Cash': 80}, '4000000002': {'TIN': '111', 'ShiftOpen': true, 'Cash': 5}}"

    ''' <summary>
    ''' Module All is shared by every test, so its offline flags, stop flag and start day are reset
    ''' before each run.
    ''' </summary>
    Private Shared Sub Run(offlineGroup As Integer, test As Action)
        All.SendOffline = offlineGroup > 0
        All.SendOfflineN = offlineGroup
        All.tStop = False
        All.tDND = DateTime.Now.Day
        Dim service As New Service1
        ' Timer0_Tick is private, and invoking it by reflection starts the service's work now
        ' instead of waiting for its timer.
        GetType(Service1).GetMethod("Timer0_Tick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(service, {Nothing, EventArgs.Empty})
        Try
            test()
        Finally
            ' tStop asks the service to stop, and waiting for timer1Start to fall keeps this run's
            ' pool-1 work from overlapping the next test.
            All.tStop = True
            FiscalServer.WaitFor(Function() Not All.timer1Start, 10)
        End Try
    End Sub

    <Fact>
    Sub ClosesAnOpenShiftOnceADayAfterShiftCloseTimePastABlankEntry()
        Using server As New FiscalServer(Registers)
            ' shiftclosetime=-1 puts the close time already past; the blank entry 1 and the On=0
            ' register must not count, so pool 1 holds only 4000000001.
            server.Settings("[Fns]" & vbLf & "1=" & vbLf & "2=4000000001" & vbLf & "3=4000000002" & vbLf &
                            "[4000000001]" & vbLf & "shiftclosetime=-1" & vbLf & "shiftCashInOut=1" & vbLf &
                            "[4000000002]" & vbLf & "On=0" & vbLf & "shiftclosetime=-1")
            Run(0, Sub()
                       Assert.True(FiscalServer.WaitFor(Function() server.Printed().Length >= 2, 10))
                       ' After the two documents arrive, the pause gives the service time to print
                       ' again; exactly two must remain, which shows the close happens once a day.
                       Threading.Thread.Sleep(2500)
                       Assert.Equal({"ServiceOutput FN=4000000001 fiscal=1 amount=80.00", "ZReport FN=4000000001 fiscal=2"}, server.Printed())
                       Assert.Equal(1, All.Pull(1).Counter)
                       Dim log As String = File.ReadAllText(Path.Combine(FiscalServer.WebCheckDir, "Temp", "log_" & DateTime.Now.Year & ".txt"))
                       Assert.Contains("4000000001 Автоматичне закриття зміни <StatusBar FN=""4000000001"" Shift=""closed""", log)
                       Assert.Single(log.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries))
                   End Sub)
        End Using
    End Sub

    <Fact>
    Sub TopsUpOfflineNumbersInOfflineMode()
        Using server As New FiscalServer(Registers)
            Dim base As String = Path.Combine(FiscalServer.WebCheckDir, "base")
            Directory.CreateDirectory(base)
            ' One number, 77, already exists; with OfflineMin=3 and OfflineMax=4 the file is
            ' expected to grow to four lines, keeping 77 first and appending 1 to 3.
            File.WriteAllText(Path.Combine(base, "OfflineNumbers.txt"), "77" & vbLf)
            server.Settings("[Fns]" & vbLf & "1=4000000001" & vbLf & "[4000000001]" & vbLf & "Pull=1" & vbLf & "TIN=111" & vbLf &
                            "Path=" & base & vbLf & "OfflineMin=3" & vbLf & "OfflineMax=4" & vbLf & "shiftclosetime=-1")
            Run(1, Sub()
                       Dim numbers As String = Path.Combine(base, "OfflineNumbers.txt")
                       Assert.True(FiscalServer.WaitFor(Function() File.ReadAllLines(numbers).Length >= 4, 10))
                       Assert.Equal({"77", "1", "2", "3"}, File.ReadAllLines(numbers))
                   End Sub)
        End Using
    End Sub

    <Fact>
    Sub SpisokCyclesStoresTodayAndRefusesABlankFn()
        Dim list As New Spisok
        Assert.Equal("", list.NextFn())
        Assert.False(list.AddFn(" ", "111", "", "", ""))
        For Each fn In {"1", "2", "3"}
            Assert.True(list.AddFn(fn, "111", "p" & fn, "3", "4"))
        Next
        ' NextFn walks the registers in the order they were added and wraps to the first after the
        ' last.
        Assert.Equal({"1", "2", "3", "1"}, {list.NextFn(), list.NextFn(), list.NextFn(), list.NextFn()})
        Dim today As String = DateTime.Now.Day.ToString()
        ' DayFn returns the stored day, 0 at first, and records today, so the second call sees
        ' today.
        Assert.Equal("0", list.DayFn("2"))
        Assert.Equal(today, list.DayFn("2"))
        ' ShiftDayFn without True only reads; with True it returns the old value and stores today.
        Assert.Equal("0", list.ShiftDayFn("3"))
        Assert.Equal("0", list.ShiftDayFn("3", True))
        Assert.Equal(today, list.ShiftDayFn("3"))
        Assert.Equal("p3", list.PathFn("3").PathBase)
        ' DayFnZero sets the stored days back to 0, as the next DayFn call shows.
        Assert.True(list.DayFnZero())
        Assert.Equal("0", list.DayFn("2"))
    End Sub
End Class
