' Stand-in for the SMTP server, for running the project here: an SMTP listener on 127.0.0.1 that
' accepts mail as System.Net.Mail.SmtpClient and System.Web.Mail send it (EHLO/HELO, AUTH LOGIN or
' PLAIN with any credentials, MAIL FROM, RCPT TO, DATA, RSET, NOOP, QUIT) and stores each message,
' attachments included, as it was received in <folder>/<time>-<n>.eml, headed by X-Envelope-From
' and X-Envelope-To lines (so Bcc recipients show). The file appears complete (written, then renamed).
'
' Start: mono Smtp.exe [--port 2525] [--dir mail]
Module Program
    Private Folder As String = "mail"
    Private Seq As Integer
    ' Latin-1 maps every byte to one char and back, so the message is stored byte for byte.
    Private ReadOnly Latin1 As Encoding = Encoding.GetEncoding(28591)

    Function Main(ByVal args() As String) As Integer
        Dim port As Integer = 2525
        For i As Integer = 0 To args.Length - 2 Step 2
            Select Case args(i)
                Case "--port" : port = CInt(args(i + 1))
                Case "--dir" : Folder = args(i + 1)
                Case Else
                    Console.Error.WriteLine("unknown option " & args(i))
                    Return 2
            End Select
        Next
        Folder = Path.GetFullPath(Folder)
        Directory.CreateDirectory(Folder)
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("SMTP on 127.0.0.1:" & port & ", mail stored in " & Folder)
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim t As New Thread(AddressOf Serve)
            t.IsBackground = True
            t.Start(client)
        Loop
    End Function

    Private Sub Serve(ByVal state As Object)
        Dim client As TcpClient = state
        Try
            Dim stream As NetworkStream = client.GetStream()
            Dim reader As New StreamReader(stream, Latin1)
            Dim writer As New StreamWriter(stream, Latin1)
            writer.NewLine = vbCrLf
            writer.AutoFlush = True
            writer.WriteLine("220 127.0.0.1 SMTP stand-in ready")

            Dim from As String = Nothing
            Dim rcpts As New List(Of String)
            Do
                Dim line As String = reader.ReadLine()
                If IsNothing(line) Then Exit Do
                Dim verb As String = line.Split(" "c)(0).ToUpperInvariant
                Select Case verb
                    Case "EHLO"
                        ' Only AUTH is advertised: STARTTLS, SIZE and the other extensions a real
                        ' server may offer are absent, and a STARTTLS command falls to the 502
                        ' reply below, so a client that requires TLS (SmtpClient with EnableSsl
                        ' set) fails against this listener.
                        writer.WriteLine("250-127.0.0.1")
                        writer.WriteLine("250-AUTH LOGIN PLAIN")
                        writer.WriteLine("250 HELP")
                    Case "HELO"
                        writer.WriteLine("250 127.0.0.1")
                    Case "AUTH"
                        Dim parts() As String = line.Split(" "c)
                        Dim mech As String = If(parts.Length > 1, parts(1).ToUpperInvariant, "")
                        If mech = "LOGIN" Then
                            If parts.Length < 3 Then
                                writer.WriteLine("334 VXNlcm5hbWU6")
                                reader.ReadLine()
                            End If
                            writer.WriteLine("334 UGFzc3dvcmQ6")
                            reader.ReadLine()
                            writer.WriteLine("235 2.7.0 Authentication successful")
                        ElseIf mech = "PLAIN" Then
                            If parts.Length < 3 Then
                                writer.WriteLine("334 ")
                                reader.ReadLine()
                            End If
                            writer.WriteLine("235 2.7.0 Authentication successful")
                        Else
                            writer.WriteLine("504 Unrecognized authentication type")
                        End If
                    Case "MAIL"
                        from = Address(line)
                        rcpts.Clear()
                        writer.WriteLine("250 OK")
                    Case "RCPT"
                        If IsNothing(from) Then
                            writer.WriteLine("503 MAIL first")
                        Else
                            rcpts.Add(Address(line))
                            writer.WriteLine("250 OK")
                        End If
                    Case "DATA"
                        If rcpts.Count = 0 Then
                            writer.WriteLine("503 RCPT first")
                        Else
                            writer.WriteLine("354 End data with <CR><LF>.<CR><LF>")
                            Dim file As String = Store(reader, from, rcpts)
                            If IsNothing(file) Then Exit Do
                            writer.WriteLine("250 OK stored " & file)
                            from = Nothing
                            rcpts.Clear()
                        End If
                    Case "RSET"
                        from = Nothing
                        rcpts.Clear()
                        writer.WriteLine("250 OK")
                    Case "NOOP"
                        writer.WriteLine("250 OK")
                    Case "QUIT"
                        writer.WriteLine("221 Bye")
                        Exit Do
                    Case Else
                        writer.WriteLine("502 Command not implemented")
                End Select
            Loop
        Catch ex As IOException
        Finally
            client.Close()
        End Try
    End Sub

    ' "MAIL FROM:<a@b> SIZE=1" -> a@b
    Private Function Address(ByVal line As String) As String
        Dim s As String = line.Substring(line.IndexOf(":") + 1).Trim
        If s.StartsWith("<") AndAlso s.IndexOf(">") > 0 Then Return s.Substring(1, s.IndexOf(">") - 1)
        Return s.Split(" "c)(0)
    End Function

    ' Reads the message up to the lone "." line and stores it; Nothing when the connection ends first.
    Private Function Store(ByVal reader As StreamReader, ByVal from As String, ByVal rcpts As List(Of String)) As String
        Dim sb As New StringBuilder
        sb.Append("X-Envelope-From: ").Append(from).Append(vbCrLf)
        sb.Append("X-Envelope-To: ").Append(String.Join(", ", rcpts.ToArray)).Append(vbCrLf)
        Do
            Dim line As String = reader.ReadLine()
            If IsNothing(line) Then Return Nothing
            If line = "." Then Exit Do
            If line.StartsWith(".") Then line = line.Substring(1)
            sb.Append(line).Append(vbCrLf)
        Loop
        Dim name As String = Date.Now.ToString("yyyyMMdd-HHmmss-fff") & "-" & Interlocked.Increment(Seq) & ".eml"
        Dim tmp As String = Path.Combine(Folder, name & ".tmp")
        File.WriteAllText(tmp, sb.ToString, Latin1)
        File.Move(tmp, Path.Combine(Folder, name))
        Console.WriteLine("stored " & name & " from " & from & " to " & String.Join(", ", rcpts.ToArray))
        Return name
    End Function
End Module
