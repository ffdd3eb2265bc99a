' Stand-in for the Windows service manager's client side, System.ServiceProcess.ServiceController
' (Mono's throws NotImplementedException): compiled into the Manager only, where this type in the
' source wins over the framework's. It asks the service host of stubs/ServiceControl/Host on
' 127.0.0.1 at the port of the SERVICE_CONTROL_PORT environment variable, else of the
' ServiceControlPort appSetting. Errors are the framework's InvalidOperationException.
Namespace Global.System.ServiceProcess
    Public Class ServiceController
        Private _status As ServiceControllerStatus
        Private _statusKnown As Boolean

        Public Property ServiceName As String = ""

        ''' <summary>Asked of the host once, then kept until Refresh, as the framework does.</summary>
        Public ReadOnly Property Status() As ServiceControllerStatus
            Get
                If Not _statusKnown Then
                    _status = CType([Enum].Parse(GetType(ServiceControllerStatus), Ask("status")), ServiceControllerStatus)
                    _statusKnown = True
                End If
                Return _status
            End Get
        End Property

        Public Sub Refresh()
            _statusKnown = False
        End Sub

        Public Sub Start()
            Ask("start")
        End Sub

        Public Sub [Stop]()
            Ask("stop")
        End Sub

        Public Sub ExecuteCommand(ByVal command As Integer)
            Ask("command", command.ToString())
        End Sub

        ''' <summary>The service's process as the host reports it (none while stopped): under Mono every
        ''' service process is named mono, so Kill Service finds it by id.</summary>
        Public Function GetProcesses() As Diagnostics.Process()
            Dim id As Integer = CInt(Ask("pid"))
            If id = 0 Then Return New Diagnostics.Process() {}
            Return New Diagnostics.Process() {Diagnostics.Process.GetProcessById(id)}
        End Function

        Private Function Ask(ByVal request As String, Optional ByVal argument As String = Nothing) As String
            Dim port As String = Environment.GetEnvironmentVariable("SERVICE_CONTROL_PORT")
            If String.IsNullOrEmpty(port) Then port = Configuration.ConfigurationManager.AppSettings("ServiceControlPort")
            Dim answer As String
            Try
                Using client As New Net.Sockets.TcpClient("127.0.0.1", CInt(port))
                    Dim stream As IO.Stream = client.GetStream()
                    Dim writer As New IO.StreamWriter(stream)
                    writer.WriteLine(request & " " & ServiceName & If(argument Is Nothing, "", " " & argument))
                    writer.Flush()
                    answer = New IO.StreamReader(stream).ReadLine()
                End Using
            Catch ex As Exception
                Throw New InvalidOperationException("Cannot open " & ServiceName & " service on computer '.'.", ex)
            End Try
            If answer Is Nothing OrElse Not answer.StartsWith("OK") Then
                Throw New InvalidOperationException(If(answer, "No answer from the service manager.").Replace("ERR ", ""))
            End If
            Return answer.Substring(2).Trim()
        End Function
    End Class
End Namespace
