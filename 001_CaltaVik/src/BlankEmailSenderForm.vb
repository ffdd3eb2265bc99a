''' <summary>
''' Dialog for writing and sending a free-form email with an optional attachment through an external
''' MailSender.exe process. The caller sets OfficeTechId, UserTechId, ActualUserToo and ExportPath,
''' then calls Init, which loads a BlankEmail over a new connection and prefills the From and BCC
''' boxes. The Send button copies the boxes back into that BlankEmail, and Send writes everything to
''' a parameter file, starts the external sender and turns its exit code into DialogResult Yes or
''' No. Exceptions are written to the log in 200-character pieces and reported to the user.
''' </summary>
Public Class BlankEmailSenderForm

    ''' <summary>
    ''' Messages shown by Send for success, for a missing .NET 2.0 runtime and for failure.
    ''' </summary>
    Private Const MSG_EMAIL_SENT As String = "Emailküldés sikeres!"
    Private Const MSG_NET_VERSION As String _
        = "A funkció működéséhez .net 2.0-ás verzió szükséges!" & ChrW(13) & ChrW(10) _
        & "A letöltési linket megtalálja a Súgó/Nagy Utazás 3 névjegy/.Net Framework gombra kattintva."
    Private Const MSG_SEND_FAILED As String = "Email küldés sikertelen! " & ChrW(13) & ChrW(10) _
        & " További információkat az eseménynaplóban talál."

    'adatmező
    Private _blankmail As BlankEmail = Nothing

    ''' <summary>
    ''' Becomes the attachment path on send; there is no text box for it, so the caller must set it.
    ''' </summary>
    Private _exportpath As String = ""
    Public Property ExportPath() As String
        Get
            Return _exportpath
        End Get
        Set(ByVal Value As String)
            _exportpath = Value
        End Set
    End Property

    ''' <summary>
    ''' Used both in Init to load the office addresses and in Send as part of the parameter file, so
    ''' it must be set before Init.
    ''' </summary>
    Private _office_TechId As Integer = 0
    Public Property OfficeTechId() As Integer
        Get
            Return _office_TechId
        End Get
        Set(ByVal Value As Integer)
            _office_TechId = Value
        End Set
    End Property

    Private _user_TechId As Integer = 0
    Public Property UserTechId() As Integer
        Get
            Return _user_TechId
        End Get
        Set(ByVal Value As Integer)
            _user_TechId = Value
        End Set
    End Property

    ''' <summary>
    ''' Passed to BlankEmail before its Init, where it decides whether the user's own address is
    ''' appended to the BCC list.
    ''' </summary>
    Private _actualusertoo As Boolean = False
    Public Property ActualUserToo() As Boolean
        Get
            Return _actualusertoo
        End Get
        Set(ByVal Value As Boolean)
            _actualusertoo = Value
        End Set
    End Property

    Private Sub btExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExit.Click

        Me.Close()

    End Sub

    Private Sub btSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSend.Click

        ' _blankmail stays Nothing until Init runs; the box values replace the prefilled ones, so
        ' the user's edits win.
        _blankmail.BlankEmailFrom = tbFrom.Text
        _blankmail.BlankEmailTo = tbTo.Text
        _blankmail.BlankEmailBCC = tbBcc.Text
        _blankmail.BlankEmailAttachmentPath = ExportPath
        _blankmail.BlankEmailSubject = tbSubject.Text
        _blankmail.BlankEmailText = tbText.Text

        Send(_blankmail)
    End Sub

    Public Sub Init()

        ' Only From and BCC are prefilled; To, Subject and Text start out as the designer left
        ' them.
        _blankmail = New BlankEmail(New SqlClient.SqlConnection(Globals.ConnectionString), OfficeTechId, UserTechId)
        _blankmail.ActualUserToo = ActualUserToo
        _blankmail.Init()

        tbFrom.Text = _blankmail.BlankEmailFrom
        tbBcc.Text = _blankmail.BlankEmailBCC

    End Sub

    Private Sub Send(ByVal email As BlankEmail)

        'elküldöm az levelet
        Try
            ' The runtime check happens before any file is written, and this early return leaves
            ' DialogResult unchanged.
            If Globals.CheckNetVersion(False) = False Then
                MessageBox.Show(MSG_NET_VERSION, _
                                "Figyelmeztetés", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Information)
                Return
            End If
            ' The mail data reaches the sender only through this parameter file, since the process
            ' below is started without arguments, so the file has to be written before Start.
            Dim fp As New FileParam("maildata.txt")
            fp.configfilename = Globals.ConfigFileName

            fp.office_TechId = OfficeTechId
            fp.user_TechId = UserTechId

            fp.m_from = email.BlankEmailFrom
            fp.m_to = email.BlankEmailTo
            fp.m_bcc = email.BlankEmailBCC

            fp.m_subject = email.BlankEmailSubject
            fp.m_text = email.BlankEmailText
            fp.m_attachmentpath = email.BlankEmailAttachmentPath

            fp.WriteParamFile()

            Using myP As New Process
            Dim myPStart As New ProcessStartInfo("MailSender.exe")
            myPStart.CreateNoWindow = True
            myPStart.UseShellExecute = False
            myPStart.RedirectStandardOutput = True

            myP.StartInfo = myPStart

            myP.Start()
            ' Waits at most 60 seconds, then ends the process. Exit code 0 counts as sent; any
            ' other code counts as failed.
            If Not myP.WaitForExit(60000) Then
                myP.Kill()
                ' After Kill, the second wait lets the process finish exiting so ExitCode can be
                ' read; a killed process gets exit code -1 on Windows, which is reported as a
                ' failure.
                myP.WaitForExit()
            End If

            If myP.ExitCode = 0 Then

                MessageBox.Show(MSG_EMAIL_SENT, _
                         "Információ", _
                         MessageBoxButtons.OK, _
                         MessageBoxIcon.Information)

                ' Setting DialogResult closes the form when it is shown modally, and tells the
                ' caller whether the mail went out.
                Me.DialogResult = Windows.Forms.DialogResult.Yes
            Else
                MessageBox.Show(MSG_SEND_FAILED, _
                "Információ", _
                MessageBoxButtons.OK, _
                MessageBoxIcon.Information)

                Me.DialogResult = Windows.Forms.DialogResult.No
            End If
            End Using
        Catch ex As Exception
            Dim errorstring As String
            Dim str1 As String = ""
            Dim str2 As String = ""
            Dim str3 As String = ""
            Dim str4 As String = ""
            ' Line breaks are removed, and the text is split into up to four 200-character pieces
            ' for the log; for example 450 characters give pieces 0–199, 200–399 and 400–449 with
            ' str4 empty, and anything past 800 is dropped.
            errorstring = ex.ToString.Replace(ChrW(13) & ChrW(10), "")
            If errorstring.Length >= 200 Then
                str1 = errorstring.Substring(0, 200)
                If errorstring.Length >= 400 Then
                    str2 = errorstring.Substring(200, 200)
                    If errorstring.Length >= 600 Then
                        str3 = errorstring.Substring(400, 200)

                        If errorstring.Length >= 800 Then
                            str4 = errorstring.Substring(600, 200)
                        Else
                            str4 = errorstring.Substring(600)
                        End If
                    Else
                        str3 = errorstring.Substring(400)
                    End If
                Else
                    str2 = errorstring.Substring(200)
                End If
            Else
                str1 = errorstring
            End If

            ' The pieces are logged under the source name "BlankEmailSender".
            Globals.WriteToLog(137, _
                        "BlankEmailSender", _
                        str1, _
                        str2, _
                        str3, _
                        str4, _
                        Nothing)


            MessageBox.Show(MSG_SEND_FAILED, _
            "Információ", _
            MessageBoxButtons.OK, _
            MessageBoxIcon.Information)

            Me.DialogResult = Windows.Forms.DialogResult.No
        End Try


    End Sub

End Class
