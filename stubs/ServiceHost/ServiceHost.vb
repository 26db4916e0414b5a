' Stand-in for the Windows service control manager, which can't be had here: a plain console host
' for Service1. "mono ServiceHost.exe [group]" starts the service with this command line, so that
' argv(1) is the group as the control manager passes it. It runs until Enter, or until the service
' stops itself (Me.Stop() calls OnStop), and then stops the service.
Imports System.Threading

Module ServiceHost
    Private ReadOnly Stopped As New ManualResetEvent(False)

    Private Class HostedService
        Inherits Service1

        Sub Start(args As String())
            OnStart(args)
        End Sub

        Protected Overrides Sub OnStop()
            MyBase.OnStop()
            Stopped.Set()
        End Sub
    End Class

    Sub Main(args As String())
        Dim service As New HostedService
        service.Start(args)
        Console.WriteLine("Service1 started" & If(args.Length > 0, " with group " & args(0), "") & "; Enter stops it.")
        Dim enter As New Thread(Sub()
                                    ' Without a console (end of input) the service runs until it stops itself.
                                    If Console.ReadLine() IsNot Nothing Then service.Stop()
                                End Sub)
        enter.IsBackground = True
        enter.Start()
        Stopped.WaitOne()
        Console.WriteLine("Service1 stopped.")
    End Sub
End Module
