' A small Windows service for the tests of the service manager stand-in and the Manager: it writes
' its start, stop and custom commands to the event log IserverLog (source IserverSource) in the
' texts the Manager reads, and takes a second to start and to stop so the pending states show.
Public Class TestService
    Inherits System.ServiceProcess.ServiceBase

    Private ReadOnly eLog As New EventLog("IserverLog", ".", "IserverSource")
    Private jobs As New List(Of Integer)

    Shared Sub Main()
        System.ServiceProcess.ServiceBase.Run(New System.ServiceProcess.ServiceBase() {New TestService()})
    End Sub

    Public Sub New()
        ServiceName = "TestService"
    End Sub

    Protected Overrides Sub OnStart(ByVal args() As String)
        Threading.Thread.Sleep(1000)
        eLog.WriteEntry("Starting Iserver Service 9.8.7")
    End Sub

    Protected Overrides Sub OnStop()
        Threading.Thread.Sleep(1000)
        For Each id As Integer In jobs
            eLog.WriteEntry("job dequeued: id=" & id)
        Next
        eLog.WriteEntry("Test service stopped")
    End Sub

    Protected Overrides Sub OnCustomCommand(ByVal command As Integer)
        jobs.Add(jobs.Count + 1)
        eLog.WriteEntry("job enqueued: id=" & jobs.Count & "; type=Command; msg=" & command)
    End Sub
End Class
