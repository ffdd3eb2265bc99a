' Stand-in for the Windows service manager (SCM), which Mono lacks: it keeps one service of a service
' exe and answers the System.ServiceProcess.ServiceController stand-in (../ServiceController.vb) on a
' port of 127.0.0.1. As the SCM does, it runs the service in a process of its own: there Mono's
' ServiceBase.RunService hook (the one mono-service sets) takes the services that the exe's Main hands
' to ServiceBase.Run, and OnStart, OnStop and OnCustomCommand are called by reflection.
'
' Start: mono ServiceHost.exe --port 17000 [--name IserverService] [--start] service.exe [args for OnStart]
' Requests, one line each: "status NAME", "start NAME", "stop NAME", "command NAME N", "pid NAME";
' the answer is one line, "OK [value]" or "ERR message" (status: Stopped, StartPending, Running,
' StopPending; pid: the service's process id, 0 while stopped).
Module ServiceHost
    Private serviceName, exePath As String
    Private serviceArgs() As String
    Private state As ServiceControllerStatus = ServiceControllerStatus.Stopped
    Private child As Process
    Private ReadOnly gate As New Object

    Function Main(ByVal args() As String) As Integer
        If args.Length > 0 AndAlso args(0) = "--run" Then
            Environment.Exit(RunService(args))
        End If
        Dim port As Integer = 17000, startNow As Boolean, i As Integer
        Do While i < args.Length - 1 AndAlso args(i).StartsWith("--")
            Select Case args(i)
                Case "--port" : i += 1 : port = CInt(args(i))
                Case "--name" : i += 1 : serviceName = args(i)
                Case "--start" : startNow = True
            End Select
            i += 1
        Loop
        If i >= args.Length Then
            Console.Error.WriteLine("usage: ServiceHost.exe --port N [--name NAME] [--start] service.exe [args]")
            Return 2
        End If
        exePath = Path.GetFullPath(args(i))
        serviceArgs = args.Skip(i + 1).ToArray()
        If serviceName Is Nothing Then serviceName = Path.GetFileNameWithoutExtension(exePath)
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("Service host for " & serviceName & " (" & exePath & ") on 127.0.0.1:" & port)
        If startNow Then Console.WriteLine("start: " & Request("start " & serviceName))
        Do
            Using client As TcpClient = listener.AcceptTcpClient()
                Try
                    client.ReceiveTimeout = 5000
                    Dim stream As NetworkStream = client.GetStream()
                    Dim answer As String = Request(New StreamReader(stream).ReadLine())
                    Dim writer As New StreamWriter(stream)
                    writer.WriteLine(answer)
                    writer.Flush()
                Catch ex As Exception ' a client gone or a malformed request: the next one is served
                End Try
            End Using
        Loop
    End Function

    Private Function Request(ByVal line As String) As String
        Dim parts() As String = (If(line, "")).Split(" "c)
        If parts.Length < 2 OrElse parts(1) <> serviceName Then
            Return "ERR Service " & If(parts.Length < 2, "", parts(1)) & " was not found on computer '.'."
        End If
        SyncLock gate
            Select Case parts(0)
                Case "status" : Return "OK " & state.ToString()
                Case "pid" : Return "OK " & If(child Is Nothing, 0, child.Id)
                Case "start"
                    If state <> ServiceControllerStatus.Stopped Then Return "ERR An instance of the service is already running."
                    StartChild()
                    Return "OK"
                Case "stop", "command"
                    If state = ServiceControllerStatus.Stopped Then Return "ERR The service has not been started."
                    If state <> ServiceControllerStatus.Running Then Return "ERR The service cannot accept control messages at this time."
                    If parts(0) = "stop" Then
                        state = ServiceControllerStatus.StopPending
                        child.StandardInput.WriteLine("stop")
                    Else
                        child.StandardInput.WriteLine("command " & CInt(parts(2)))
                    End If
                    Return "OK"
            End Select
        End SyncLock
        Return "ERR Unknown request " & parts(0)
    End Function

    ''' <summary>Starts the service process; it says "Running" when OnStart has returned, and its end is the service's stop.</summary>
    Private Sub StartChild()
        Dim psi As New ProcessStartInfo(Process.GetCurrentProcess().MainModule.FileName)
        psi.Arguments = String.Join(" ", New String() {Assembly.GetExecutingAssembly().Location, "--run", exePath, serviceName}.Concat(serviceArgs).Select(Function(a) """" & a & """"))
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardOutput = True
        psi.WorkingDirectory = Path.GetDirectoryName(exePath)
        child = Process.Start(psi)
        state = ServiceControllerStatus.StartPending
        Dim watcher As New Thread(AddressOf Watch)
        watcher.IsBackground = True
        watcher.Start(child)
    End Sub

    Private Sub Watch(ByVal p As Object)
        Dim proc As Process = CType(p, Process)
        Do While proc.StandardOutput.ReadLine() = "Running"
            SyncLock gate
                If state = ServiceControllerStatus.StartPending Then state = ServiceControllerStatus.Running
            End SyncLock
        Loop
        proc.WaitForExit()
        SyncLock gate
            state = ServiceControllerStatus.Stopped
            child = Nothing
        End SyncLock
        Console.WriteLine(serviceName & " stopped (exit code " & proc.ExitCode & ")")
    End Sub

    ''' <summary>The service process: the exe runs in an AppDomain of its own folder and config file, as mono-service runs it.</summary>
    Private Function RunService(ByVal args() As String) As Integer
        Dim setup As New AppDomainSetup()
        setup.ApplicationBase = Path.GetDirectoryName(args(1))
        setup.ConfigurationFile = args(1) & ".config"
        Dim domain As AppDomain = AppDomain.CreateDomain(Path.GetFileName(args(1)), Nothing, setup)
        Dim runner As ServiceRunner = CType(domain.CreateInstanceFromAndUnwrap(GetType(ServiceRunner).Assembly.Location, GetType(ServiceRunner).FullName), ServiceRunner)
        Return runner.Run(args(1), args(2), args.Skip(3).ToArray())
    End Function
End Module

''' <summary>Runs in the service's AppDomain: reads "stop" and "command N" from standard input and says "Running" on standard output.</summary>
Public Class ServiceRunner
    Inherits MarshalByRefObject

    Private services() As ServiceBase

    ''' <summary>What ServiceBase.Run calls instead of the Windows service dispatcher.</summary>
    Public Sub RunServices(ByVal toRun() As ServiceBase)
        services = toRun
    End Sub

    Public Function Run(ByVal exe As String, ByVal name As String, ByVal args() As String) As Integer
        Dim report As TextWriter = Console.Out
        Console.SetOut(Console.Error) ' what the service prints goes to the host's console
        Dim hook As FieldInfo = GetType(ServiceBase).GetField("RunService", BindingFlags.Static Or BindingFlags.NonPublic)
        hook.SetValue(Nothing, [Delegate].CreateDelegate(hook.FieldType, Me, "RunServices"))
        Dim entry As MethodInfo = Assembly.LoadFrom(exe).EntryPoint
        entry.Invoke(Nothing, If(entry.GetParameters().Length = 0, Nothing, New Object() {args}))
        If services Is Nothing OrElse services.Length = 0 Then
            Console.Error.WriteLine(exe & ": Main did not call ServiceBase.Run")
            Return 1
        End If
        Dim service As ServiceBase = If(services.FirstOrDefault(Function(s) s.ServiceName = name), services(0))
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
        GetType(ServiceBase).GetMethod("OnStart", flags).Invoke(service, New Object() {args})
        report.WriteLine("Running")
        report.Flush()
        Do
            Dim line As String = Console.In.ReadLine()
            If line Is Nothing Then Return 0
            If line = "stop" Then
                GetType(ServiceBase).GetMethod("OnStop", flags).Invoke(service, Nothing)
                Return 0
            ElseIf line.StartsWith("command ") Then
                GetType(ServiceBase).GetMethod("OnCustomCommand", flags).Invoke(service, New Object() {CInt(line.Substring(8))})
            End If
        Loop
    End Function
End Class
