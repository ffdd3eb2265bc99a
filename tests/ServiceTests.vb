Imports System.Net.Sockets

''' <summary>
''' The agent service (006) started, commanded and stopped through the service-manager stand-in
''' (stubs/ServiceControl) as Windows runs it, over the SQL, web-service and SMTP stand-ins.
''' </summary>
Public Class ServiceTests
    ''' <summary>
    ''' The host is started with this port after --port, and Ask connects to it, so the host answers
    ''' only while both agree.
    ''' </summary>
    Private Const Port As Integer = 17002

    <Fact>
    Public Sub StartsUnderTheHostRunsAPushedJobAndStops()
        Dim exeDir As String = IO.Path.Combine(TestEnv.RepoRoot, "bin", "IserverService")
        ServiceFixture.WriteConfig(exeDir)
        TestEnv.UseTestDatabase()
        Using db As New SqlClient.SqlConnection(TestEnv.ConnectionString)
            db.Open()
            ' Emptying istCenterAgent first means the later MAX(centerAgent_LastagentCycle) stays
            ' DBNull until the service writes a row during this run. A leftover row would let that
            ' wait pass at once.
            Call New SqlClient.SqlCommand("DELETE FROM istCenterAgent", db).ExecuteNonQuery()
        End Using
        Dim host As Process = Process.Start(New ProcessStartInfo("mono", String.Format("""{0}"" --port {1} --name IserverService ""{2}""",
            IO.Path.Combine(TestEnv.RepoRoot, "bin", "ServiceHost", "ServiceHost.exe"), Port, IO.Path.Combine(exeDir, "IserverService.exe"))) With {.UseShellExecute = False})
        Try
            ' Ask returns an empty string while the connection is refused, so this wait lasts
            ' until the host answers at all. A start command sent earlier would get no reply.
            WaitFor(Function() Ask("status IserverService").StartsWith("OK"))
            Assert.StartsWith("OK", Ask("start IserverService"))
            WaitFor(Function() Ask("status IserverService") = "OK Running")
            Assert.Contains(Entries(), Function(m) m.StartsWith("Starting Iserver Service "))
            Assert.Contains(IO.File.ReadAllLines(IO.Path.Combine(TestEnv.WebServiceOut, "calls.log")), Function(l) l.Contains("RegisterOnliner"))

            ' Mitenia's control channel asks for the agent's last run (job LastAgentCycleUpdate).
            Dim web As New Net.WebClient()
            ' Notify is retried for up to 120 seconds, because any WebException, such as a refused
            ' connection, only makes it return False.
            WaitFor(Function() Notify(web, CInt(Enums.MiteniaNotifyMessageType.LastAgentCycleUpdate)), 120)
            WaitFor(Function() Not IsDBNull(CaltaVik.Globals.ExecuteScalar("SELECT MAX(centerAgent_LastagentCycle) FROM istCenterAgent", Nothing, True)), 60)

            Assert.StartsWith("OK", Ask("stop IserverService"))
            WaitFor(Function() Ask("status IserverService") = "OK Stopped")
            Assert.Contains(Entries(), Function(m) m.StartsWith("Iserver Service ") AndAlso m.EndsWith(" stopped"))
        Finally
            ' Killing the host in Finally ends it even when an assertion or a TimeoutException
            ' leaves the test early.
            host.Kill()
        End Try
    End Sub

    Private Shared Function Notify(ByVal web As Net.WebClient, ByVal type As Integer) As Boolean
        Try
            web.DownloadString("http://127.0.0.1:18080/control/notify?type=" & type)
            Return True
        Catch ex As Net.WebException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads every entry of the IserverLog log, including ones left by earlier runs, so the message
    ''' checks cannot tell which run wrote them.
    ''' </summary>
    Private Shared Function Entries() As String()
        Return New EventLog("IserverLog").Entries.Cast(Of EventLogEntry)().Select(Function(e) e.Message).ToArray()
    End Function

    Private Shared Function Ask(ByVal request As String) As String
        Try
            Using client As New TcpClient("127.0.0.1", Port), stream As NetworkStream = client.GetStream()
                Dim writer As New IO.StreamWriter(stream) With {.AutoFlush = True}
                writer.WriteLine(request)
                Return New IO.StreamReader(stream).ReadLine()
            End Using
        Catch ex As SocketException
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Checks the condition before each half-second sleep, so it is tried at least once. A
    ''' TimeoutException is thrown only after the deadline has passed with the condition still
    ''' false.
    ''' </summary>
    Private Shared Sub WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 30)
        Dim until As Date = Date.Now.AddSeconds(seconds)
        Do Until condition()
            If Date.Now > until Then Throw New TimeoutException()
            Threading.Thread.Sleep(500)
        Loop
    End Sub
End Class
