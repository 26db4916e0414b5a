Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' Starts the fiscal-server stand-in on a free loopback port with the given registers and writes
''' settings.ini pointing at it.
''' </summary>
Public NotInheritable Class FiscalServer
    Implements IDisposable

    ''' <summary>
    ''' The repository root is taken as five folders up from the test binary's folder, and
    ''' stubs/fiscal_server.py is looked for there.
    ''' </summary>
    Public Shared ReadOnly Root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../.."))
    Public Shared ReadOnly WebCheckDir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "WebCheck")
    Public ReadOnly Url As String
    Private ReadOnly Lines As New List(Of String)
    Private ReadOnly Server As Process

    Sub New(registersJson As String)
        ' Each server starts from an empty WebCheck folder, so settings, registers, logs and
        ' offline numbers from an earlier test are gone.
        If Directory.Exists(WebCheckDir) Then Directory.Delete(WebCheckDir, True)
        Directory.CreateDirectory(WebCheckDir)
        Dim registers As String = Path.Combine(WebCheckDir, "registers.json")
        ' Tests write the JSON with single quotes inside VB strings, and every single quote
        ' becomes a double quote here, including any inside values.
        File.WriteAllText(registers, registersJson.Replace("'"c, """"c))
        ' Port 0 makes the system pick a free loopback port; the listener is stopped at once so
        ' the Python server can bind that number.
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        Url = "http://127.0.0.1:" & port & "/"
        Server = Process.Start(New ProcessStartInfo("python3", $"-u ""{Root}/stubs/fiscal_server.py"" {port} ""{registers}""") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' Blocks until the server writes its first line; that line is dropped here and never
        ' appears in Printed.
        Server.StandardOutput.ReadLine()
        ' Every later output line is gathered on a background thread, under the same lock Printed
        ' takes, until the process's output ends.
        Dim reader As New Thread(Sub()
                                     Dim line As String = Server.StandardOutput.ReadLine()
                                     While line IsNot Nothing
                                         SyncLock Lines
                                             Lines.Add(line)
                                         End SyncLock
                                         line = Server.StandardOutput.ReadLine()
                                     End While
                                 End Sub)
        reader.IsBackground = True
        reader.Start()
    End Sub

    ''' <summary>Writes settings.ini: [Global] pointing at the server, then the given lines.</summary>
    Sub Settings(rest As String)
        File.WriteAllText(Path.Combine(WebCheckDir, "settings.ini"), "[Global]" & vbLf & "Server=" & Url & vbLf & "WebCheckPRROManagementService=1" & vbLf & rest & vbLf)
    End Sub

    ''' <summary>The documents the server accepted, one a line.</summary>
    Function Printed() As String()
        SyncLock Lines
            Return Lines.ToArray()
        End SyncLock
    End Function

    ''' <summary>Waits up to seconds for the condition.</summary>
    Shared Function WaitFor(condition As Func(Of Boolean), seconds As Integer) As Boolean
        Dim until As DateTime = DateTime.Now.AddSeconds(seconds)
        ' Polls every 50 ms, and DoEvents pumps the WinForms message loop so a form's timers on
        ' this thread keep ticking while the test waits.
        While Not condition() AndAlso DateTime.Now < until
            Thread.Sleep(50)
            Windows.Forms.Application.DoEvents()
        End While
        ' The condition is checked once more after the deadline, so a success that arrives late
        ' still counts.
        Return condition()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' A second call, as FormTests makes, finds the process already exited and only waits.
        If Not Server.HasExited Then Server.Kill()
        Server.WaitForExit()
    End Sub
End Class
