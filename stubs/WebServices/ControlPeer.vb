' Stand-in for the Mitenia control-channel peer, for running the project here: it accepts the
' agents' ControlChannel connections on 127.0.0.1 (the protocol is described at the top of
' 006_IserverService/src/ControlChannel.vb), checks each AUTH against the password the web method
' GenerateControlChannelPassword handed out to that center, and pushes NOTIFY lines when asked by
' GET /control/notify?type=N[&msg=TEXT][&center=ID] (200 "sent to K agent(s)", 409 when no
' authenticated agent, or none of that center, is connected). Everything is logged to calls.log.
Module ControlPeer
    Private ReadOnly Lock As New Object
    Private ReadOnly Passwords As New Dictionary(Of Integer, Byte())
    Private ReadOnly Agents As New List(Of Agent)

    Private Class Agent
        Public CenterId As Integer
        Public Writer As StreamWriter
    End Class

    Public Sub Start(ByVal port As Integer)
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Dim t As New Thread(Sub()
                                Do
                                    Dim client As TcpClient = listener.AcceptTcpClient()
                                    Dim st As New Thread(AddressOf Serve)
                                    st.IsBackground = True
                                    st.Start(client)
                                Loop
                            End Sub)
        t.IsBackground = True
        t.Start()
    End Sub

    Public Sub SetPassword(ByVal centerId As Integer, ByVal pw() As Byte)
        SyncLock Lock
            Passwords(centerId) = pw
        End SyncLock
    End Sub

    Private Function PasswordOk(ByVal centerId As Integer, ByVal base64 As String) As Boolean
        Dim given() As Byte
        Try
            given = Convert.FromBase64String(base64)
        Catch ex As FormatException
            Return False
        End Try
        SyncLock Lock
            If Not Passwords.ContainsKey(centerId) Then Return False
            Dim pw() As Byte = Passwords(centerId)
            If pw.Length <> given.Length Then Return False
            For i As Integer = 0 To pw.Length - 1
                If pw(i) <> given(i) Then Return False
            Next
        End SyncLock
        Return True
    End Function

    Private Sub Serve(ByVal state As Object)
        Dim client As TcpClient = state
        Dim agent As Agent = Nothing
        Try
            Dim stream As NetworkStream = client.GetStream()
            Dim reader As New StreamReader(stream, New UTF8Encoding(False))
            Dim writer As New StreamWriter(stream, New UTF8Encoding(False))
            writer.NewLine = vbCrLf
            writer.AutoFlush = True

            Dim line As String = reader.ReadLine()
            Dim parts() As String = If(line, "").Split(" "c)
            Dim centerId As Integer
            If parts.Length <> 3 OrElse parts(0) <> "AUTH" OrElse Not Integer.TryParse(parts(1), centerId) OrElse Not PasswordOk(centerId, parts(2)) Then
                writer.WriteLine("ERR authentication failed")
                LogCall("ControlChannel AUTH refused", centerId, line)
                Return
            End If
            agent = New Agent With {.CenterId = centerId, .Writer = writer}
            SyncLock Lock
                writer.WriteLine("OK")
                Agents.Add(agent)
            End SyncLock
            LogCall("ControlChannel AUTH ok", centerId)

            Do
                line = reader.ReadLine()
                If IsNothing(line) OrElse line = "QUIT" Then Exit Do
                LogCall("ControlChannel " & line, centerId)
            Loop
        Catch ex As IOException
        Finally
            If Not IsNothing(agent) Then
                SyncLock Lock
                    Agents.Remove(agent)
                End SyncLock
                LogCall("ControlChannel closed", agent.CenterId)
            End If
            client.Close()
        End Try
    End Sub

    ' Sends "NOTIFY type msg" to the connected agents (of one center when centerId >= 0).
    Public Function Notify(ByVal type As Integer, ByVal msg As String, ByVal centerId As Integer) As Integer
        Dim sent As Integer = 0
        Dim line As String = "NOTIFY " & type
        If Not String.IsNullOrEmpty(msg) Then line &= " " & msg
        SyncLock Lock
            For Each a As Agent In Agents
                If centerId >= 0 AndAlso a.CenterId <> centerId Then Continue For
                Try
                    a.Writer.WriteLine(line)
                    sent += 1
                    LogCall("ControlChannel " & line, a.CenterId)
                Catch ex As IOException
                End Try
            Next
        End SyncLock
        Return sent
    End Function

    Public Sub ServeNotify(ByVal ctx As HttpListenerContext)
        Dim q As Specialized.NameValueCollection = ctx.Request.QueryString
        Dim type As Integer
        If Not Integer.TryParse(q("type"), type) Then
            Reply(ctx, 400, "type=N (a MiteniaNotifyMessageType value) is required")
            Return
        End If
        Dim centerId As Integer = -1
        If Not String.IsNullOrEmpty(q("center")) Then centerId = CInt(q("center"))
        Dim sent As Integer = Notify(type, q("msg"), centerId)
        If sent = 0 Then
            Reply(ctx, 409, "no authenticated agent connected")
        Else
            Reply(ctx, 200, "sent to " & sent & " agent(s)")
        End If
    End Sub
End Module
