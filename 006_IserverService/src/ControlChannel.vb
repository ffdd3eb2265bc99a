'-------------------------------------------------------------------
'   ControlChannel: the agent's standing connection to the Mitenia center's control-channel peer
'   (iagent.cfg control_channel = host:port), over which the center pushes notify messages that
'   become jobs in the JobControl queue.
'
'   Protocol: TCP, UTF-8 text lines ending in CR LF; the agent connects.
'     agent -> peer   AUTH <miteniaCenterId> <password>   password: the bytes of the web method
'                                                         GenerateControlChannelPassword, base64
'     peer  -> agent  OK                                  authenticated
'                     ERR <text>                          refused; the peer closes the connection
'     peer  -> agent  NOTIFY <n> [<message>]              n: a MiteniaNotifyMessageType value;
'                                                         message: the rest of the line (may be
'                                                         empty), passed to the job as its message
'     agent -> peer   ACK <n>                             after the job is submitted
'     agent -> peer   QUIT                                before the agent closes the connection
'   Either side may close the connection at any time; the agent then reports Disconnected and its
'   ControlChannelTimer opens a new one.
'-------------------------------------------------------------------
Public Class ControlChannel

    Public Enum ChannelState
        Disconnected
        Connecting
        Connected
    End Enum

    Private Logger As AgentLogger
    Private Mitenia As MiteniaController
    Private miteniaCenterId As Integer
    Private jobber As JobControl

    Private client As System.Net.Sockets.TcpClient
    Private writer As System.IO.StreamWriter
    Private _state As ChannelState = ChannelState.Disconnected

    Public Sub New(ByVal _logger As AgentLogger, ByVal _mitenia As MiteniaController, ByVal _miteniaCenterId As Integer, ByVal _jobber As JobControl)
        Logger = _logger
        Mitenia = _mitenia
        miteniaCenterId = _miteniaCenterId
        jobber = _jobber
    End Sub

    Public ReadOnly Property State() As ChannelState
        Get
            Return _state
        End Get
    End Property

    ''' <summary>
    ''' Connects and authenticates; received notify messages are then submitted to the JobControl
    ''' on a background thread. Throws when the channel cannot be opened (the caller logs it).
    ''' </summary>
    Public Sub ControlChannelOpen(ByVal host As System.Net.IPAddress, ByVal port As Integer)
        SyncLock Me
            If _state <> ChannelState.Disconnected Then Return
            _state = ChannelState.Connecting
        End SyncLock

        Dim c As New System.Net.Sockets.TcpClient
        Try
            Dim password() As Byte = Mitenia.GetControlChannelPassword()
            If IsNothing(password) Then Throw New Exception("Mitenia gave no control channel password.")

            c.Connect(host, port)
            Dim stream As System.Net.Sockets.NetworkStream = c.GetStream()
            Dim reader As New System.IO.StreamReader(stream, New System.Text.UTF8Encoding(False))
            Dim w As New System.IO.StreamWriter(stream, New System.Text.UTF8Encoding(False))
            w.NewLine = ControlChars.CrLf
            w.AutoFlush = True

            w.WriteLine("AUTH " & miteniaCenterId.ToString & " " & Convert.ToBase64String(password))
            stream.ReadTimeout = 30000
            Dim answer As String = reader.ReadLine()
            If answer <> "OK" Then Throw New Exception("Control channel authentication refused: " & answer)
            stream.ReadTimeout = System.Threading.Timeout.Infinite

            SyncLock Me
                client = c
                writer = w
                _state = ChannelState.Connected
            End SyncLock
            Logger.log("Mitenia control channel connected to " & host.ToString & ":" & port.ToString, "ControlChannelOpen", EventLogEntryType.Information, False)

            Dim t As New System.Threading.Thread(AddressOf Receive)
            t.IsBackground = True
            t.Start(New Object() {c, reader})
        Catch ex As Exception
            c.Close()
            SyncLock Me
                If _state = ChannelState.Connecting Then _state = ChannelState.Disconnected
            End SyncLock
            Throw
        End Try
    End Sub

    Public Sub ControlChannelClose()
        Dim wasConnected As Boolean = False
        SyncLock Me
            If _state = ChannelState.Connected Then
                wasConnected = True
                Try
                    writer.WriteLine("QUIT")
                Catch ex As Exception
                End Try
            End If
            If Not IsNothing(client) Then client.Close()
            client = Nothing
            _state = ChannelState.Disconnected
        End SyncLock
        If wasConnected Then Logger.log("Mitenia control channel closed.", "ControlChannelClose", EventLogEntryType.Information, False)
    End Sub

    Private Sub Receive(ByVal state As Object)
        Dim parts() As Object = state
        Dim c As System.Net.Sockets.TcpClient = parts(0)
        Dim reader As System.IO.StreamReader = parts(1)
        Try
            Do
                Dim line As String = reader.ReadLine()
                If IsNothing(line) Then Exit Do
                If Not line.StartsWith("NOTIFY ") Then Continue Do

                Dim rest As String = line.Substring(7)
                Dim sp As Integer = rest.IndexOf(" ")
                Dim message As String = ""
                If sp >= 0 Then
                    message = rest.Substring(sp + 1)
                    rest = rest.Substring(0, sp)
                End If
                Dim n As Byte
                If Not Byte.TryParse(rest, n) Then
                    Logger.log("Control channel: unreadable message: " & line, "ControlChannel", EventLogEntryType.Warning, False)
                    Continue Do
                End If

                Logger.log("Control channel notify: " & CType(n, CaltaVik.Enums.MiteniaNotifyMessageType).ToString & " " & message, "ControlChannel", EventLogEntryType.Information, True)
                jobber.SubmitJob(CType(n, CaltaVik.Enums.MiteniaNotifyMessageType), message)
                SyncLock Me
                    If client Is c Then writer.WriteLine("ACK " & n.ToString)
                End SyncLock
            Loop
        Catch ex As Exception
            SyncLock Me
                If client Is c Then Logger.log(ex.ToString, "ControlChannel", EventLogEntryType.Warning, False)
            End SyncLock
        End Try

        SyncLock Me
            If client Is c Then
                c.Close()
                client = Nothing
                _state = ChannelState.Disconnected
                Logger.log("Mitenia control channel disconnected.", "ControlChannel", EventLogEntryType.Warning, False)
            End If
        End SyncLock
    End Sub

End Class
