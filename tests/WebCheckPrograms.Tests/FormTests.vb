Imports System.IO
Imports ServerWC
Imports Xunit

''' <summary>The monitor's jobs, through Form1 as it stands, shown under Xvfb.</summary>
Public Class FormTests
    Const Registers As String = "{'4000000001': {'TIN': '111', 'ShiftOpen': true, 'Cash': 0}, '4000000002': {'TIN': '111', 'ShiftOpen': true, 'Cash': 0}}"

    ''' <summary>
    ''' Settings section for 4000000001 with its offline numbers kept in base; OfflineMin comes from
    ''' the caller and OfflineMax is fixed at 3.
    ''' </summary>
    Private Shared Function Register(min As String, base As String) As String
        Directory.CreateDirectory(base)
        Return "[4000000001]" & vbLf & "TIN=111" & vbLf & "Path=" & base & vbLf & "OfflineMin=" & min & vbLf & "OfflineMax=3"
    End Function

    Private Shared Function Shown(form As Form1, fnText As String) As Boolean
        Return FiscalServer.WaitFor(Function() form.FnText1.Text = fnText, 10)
    End Function

    <Fact>
    Sub LoadsPoolsByPullPastABlankEntryTopsUpAKnownRegisterAndShowsErrWithoutTheServer()
        Dim base As String = Path.Combine(FiscalServer.WebCheckDir, "base")
        Using server As New FiscalServer(Registers)
            ' The test expects the del, blank and On=0 entries to be skipped, with 4000000001 (no
            ' Pull) in pool 1 and 4000000002 in pool 2, so each pool shows one register.
            server.Settings("[Fns]" & vbLf & "1=4000000001" & vbLf & "2=del" & vbLf & "3=" & vbLf & "4=4000000003" & vbLf & "5=4000000002" & vbLf &
                            "[4000000003]" & vbLf & "On=0" & vbLf & "[4000000002]" & vbLf & "Pull=2" & vbLf & "TIN=111" & vbLf &
                            "Path=" & FiscalServer.WebCheckDir & vbLf & Register("2", base))
            Dim form As New Form1
            form.Show()
            Assert.Equal({"1", "1"}, {form.PullText1.Text, form.PullText2.Text})
            Dim ticks As Integer = All.t1
            Assert.True(Shown(form, "4000000001  OK"))
            ' With an empty base and OfflineMin=2, the register is topped up to OfflineMax=3,
            ' which gives the numbers 1, 2 and 3.
            Assert.Equal({"1", "2", "3"}, File.ReadAllLines(Path.Combine(base, "OfflineNumbers.txt")))
            ' The shown counter must have advanced by exactly one tick by the time OK appears.
            Assert.Equal((ticks + 1).ToString(), form.CText1.Text)
            Assert.True(FiscalServer.WaitFor(Function() form.FnText2.Text = "4000000002  OK", 10))
            ' Killing the server mid-test makes the next check report Err; the Dispose at End
            ' Using then only waits on the exited process.
            server.Dispose()
            Assert.True(Shown(form, "4000000001  Err"))
            form.ВиToolStripMenuItem.PerformClick()
        End Using
    End Sub

    <Fact>
    Sub RefreshingAllFnsInitializesAgainAndClosingHidesUnlessExitIsChosen()
        Using server As New FiscalServer(Registers)
            ' OfflineMin=x is not a number, yet the register is still expected to show OK.
            server.Settings("[Fns]" & vbLf & "1=4000000001" & vbLf & Register("x", Path.Combine(FiscalServer.WebCheckDir, "base")))
            Dim form As New Form1
            form.Show()
            Assert.True(Shown(form, "4000000001  OK"))
            ' The OK suffix is expected to clear before the refresh puts it back.
            Assert.True(Shown(form, "4000000001"))
            form.ОновитиВсіФНToolStripMenuItem.PerformClick()
            Assert.True(Shown(form, "4000000001  OK"))
            ' Mono recreates the window lazily after Load sets ShowInTaskbar; a user closes a live one.
            Assert.NotEqual(IntPtr.Zero, form.Handle)
            form.Close()
            ' Closing only hides the form behind the tray icon; choosing the exit menu item is
            ' what disposes it.
            Assert.False(form.Visible Or form.IsDisposed)
            Assert.True(form.NotifyIcon1.Visible)
            form.ВиToolStripMenuItem.PerformClick()
            Assert.True(form.IsDisposed)
        End Using
    End Sub
End Class
