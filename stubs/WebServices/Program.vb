' Stand-in for the central Mitenia web service, the MNB exchange-rate web service and the Mitenia
' control-channel peer, for running the project here. One HTTP listener on 127.0.0.1 answers
' SOAP 1.1 document/literal as the generated proxies send it (the service is told apart by the
' namespace of the request element, so any path works), from data files in the data folder, and
' keeps what it is sent in the output folder. GET /control/notify?type=N[&msg=TEXT][&center=ID]
' pushes a notify message to the agents connected to the control-channel port.
'
' Start: mono WebServices.exe [--port 8080] [--data DIR] [--out DIR] [--control-port 8081]
Module Program
    Public DataDir As String = "data"
    Public OutDir As String = "out"

    Function Main(ByVal args() As String) As Integer
        Dim port As Integer = 8080, controlPort As Integer = 8081
        For i As Integer = 0 To args.Length - 2 Step 2
            Select Case args(i)
                Case "--port" : port = CInt(args(i + 1))
                Case "--data" : DataDir = args(i + 1)
                Case "--out" : OutDir = args(i + 1)
                Case "--control-port" : controlPort = CInt(args(i + 1))
                Case Else
                    Console.Error.WriteLine("unknown option " & args(i))
                    Return 2
            End Select
        Next
        DataDir = Path.GetFullPath(DataDir)
        OutDir = Path.GetFullPath(OutDir)
        Directory.CreateDirectory(OutDir)

        ControlPeer.Start(controlPort)
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Console.WriteLine("web services on http://127.0.0.1:" & port & "/, control channel on 127.0.0.1:" & controlPort & ", data " & DataDir & ", out " & OutDir)
        Do
            Dim ctx As HttpListenerContext = listener.GetContext()
            ThreadPool.QueueUserWorkItem(AddressOf Serve, ctx)
        Loop
    End Function

    Private Sub Serve(ByVal state As Object)
        Dim ctx As HttpListenerContext = state
        Try
            If ctx.Request.HttpMethod = "POST" Then
                Soap.Serve(ctx)
            ElseIf ctx.Request.Url.AbsolutePath.ToLower = "/control/notify" Then
                ControlPeer.ServeNotify(ctx)
            Else
                Reply(ctx, 404, "not found")
            End If
        Catch ex As Exception
            Console.Error.WriteLine(ex.ToString)
            Try
                Reply(ctx, 500, ex.Message)
            Catch
            End Try
        End Try
    End Sub

    Public Sub Reply(ByVal ctx As HttpListenerContext, ByVal status As Integer, ByVal text As String, Optional ByVal contentType As String = "text/plain; charset=utf-8")
        Dim body() As Byte = New UTF8Encoding(False).GetBytes(text)
        ctx.Response.StatusCode = status
        ctx.Response.ContentType = contentType
        ctx.Response.ContentLength64 = body.Length
        ctx.Response.OutputStream.Write(body, 0, body.Length)
        ctx.Response.OutputStream.Close()
    End Sub

    ' Appends one line to calls.log in the output folder: time, what, center, details.
    Private ReadOnly LogLock As New Object
    Public Sub LogCall(ByVal what As String, ByVal center As Integer, ByVal ParamArray details() As Object)
        Dim line As New StringBuilder(Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & vbTab & what & vbTab & center)
        For Each d As Object In details
            line.Append(vbTab).Append(Convert.ToString(d, Globalization.CultureInfo.InvariantCulture).Replace(vbCr, "").Replace(vbLf, "\n").Replace(vbTab, " "))
        Next
        SyncLock LogLock
            File.AppendAllText(Path.Combine(OutDir, "calls.log"), line.ToString & Environment.NewLine)
        End SyncLock
        Console.WriteLine(line.ToString)
    End Sub
End Module
