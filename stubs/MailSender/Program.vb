' Stand-in for the MailSender program, for running the project here. BlankEmailSenderForm writes
' maildata.txt (FileParam's format: configfile|office_TechId|user_TechId|from|to|bcc|subject|text|
' attachmentpath|) in its current folder and starts MailSender.exe, which counts exit code 0 as
' sent. This reads the file (and deletes it, as FileParam.ReadParamFile does), and sends the mail
' with System.Net.Mail through the SMTP server of MailSender.exe.config's system.net/mailSettings
' (127.0.0.1:25, the SMTP stand-in). To and Bcc may hold several addresses separated by ; or ,.
' The client starts it by bare name with UseShellExecute off, which Mono does only for an
' executable file, so the build marks it so.
'
' Start: mono MailSender.exe [maildata file, default maildata.txt]
Module Program
    Function Main(ByVal args() As String) As Integer
        Try
            Dim paramfile As String = "maildata.txt"
            If args.Length > 0 Then paramfile = args(0)
            Dim v() As String
            Try
                v = File.ReadAllText(paramfile).Split("|"c)
            Finally
                File.Delete(paramfile)
            End Try

            Dim message As New MailMessage
            message.From = New MailAddress(v(3))
            AddAddresses(message.To, v(4))
            AddAddresses(message.Bcc, v(5))
            message.Subject = v(6)
            message.Body = v(7)
            If v(8).Length > 0 Then message.Attachments.Add(New Attachment(v(8)))

            Dim client As New SmtpClient
            client.Send(message)
            message.Dispose()
            Console.WriteLine("sent to " & v(4) & " via " & client.Host & ":" & client.Port)
            Return 0
        Catch ex As Exception
            Console.Error.WriteLine(ex.ToString)
            Return 1
        End Try
    End Function

    Private Sub AddAddresses(ByVal list As MailAddressCollection, ByVal addresses As String)
        For Each a As String In addresses.Split(";"c, ","c)
            If a.Trim.Length > 0 Then list.Add(a.Trim)
        Next
    End Sub
End Module
