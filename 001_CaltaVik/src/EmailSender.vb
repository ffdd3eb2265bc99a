' Sends plain-text mail through System.Web.Mail, and reports errors by mail when settings allow.
' The error overload of Send loads the mail settings and the list of centres from the database
' through ErrorMailSettingsModel. It mails only when the given centre appears in that list. The
' sender, recipient, subject and SMTP server come from the first settings row. Email carries these
' values to the basic Send overload.
Option Explicit On

Imports CaltaVik.ErrorMailDS
Imports System.Exception
Imports System.Web.Mail


Public Class EmailSender

    Public Shared Sub Send(ByVal _email As Email)

        Dim message As New MailMessage
        ' The Name value becomes the From field, so it must hold a sender address that the SMTP
        ' server accepts.
        message.From = _email.Name
        message.To = _email.Address
        message.Subject = _email.Subject
        message.Body = _email.Message

        ' SmtpMail.SmtpServer is shared, so this setting also applies to every later SmtpMail.Send
        ' in the process.
        SmtpMail.SmtpServer = _email.SmtpServer
        SmtpMail.Send(message)

    End Sub
    Public Shared Sub Send(ByVal center_UniID As Integer, ByVal fnName As String, ByVal ex As Exception, ByVal Connection As SqlClient.SqlConnection)

        Dim model As New ErrorMailSettingsModel(Connection)
        Dim ds As New ErrorMailDS
        model.Table = ds.nutErrorMailSettings
        Dim initializer As IDbCommandInitializer
        ' The initializer starts with no table and gets the centre table on the next line, so Init
        ' can prepare commands for both tables.
        initializer = New SqlCommandInitializer(Nothing)
        initializer.Table = ds.nutErrorMailCenter
        model.DbCommandInitializer = initializer
        ' Init must come before Load, so the commands exist before any rows are read.
        model.Init()
        model.Load()

        ' The filter is built by concatenation; centre 12 gives "emc_center_UniId=12". With no
        ' matching row, nothing is sent and no error is raised.
        If model.ErrorMailCenter.Table.Select("emc_center_UniId=" & center_UniID).Length > 0 Then

            Dim _name, _address, _subject, _smtpserver As String

            ' Every value is read from row 0 only, so at least one settings row is required.
            _name = DirectCast(model.Table, ErrorMailDS.nutErrorMailSettingsDataTable)(0)("ems_name")
            _address = DirectCast(model.Table, ErrorMailDS.nutErrorMailSettingsDataTable)(0)("ems_Email")
            _subject = DirectCast(model.Table, ErrorMailDS.nutErrorMailSettingsDataTable)(0)("ems_Subject")
            ' The centre id is appended after a fixed label, so each report's subject shows the
            ' centre it came from.
            _subject &= " Központ azonosító: " & center_UniID.ToString

            _smtpserver = DirectCast(model.Table, ErrorMailDS.nutErrorMailSettingsDataTable)(0)("ems_SmtpServer")
            ' The body is the function name, a newline, then the exception message. Access is left
            ' empty.
            Dim _message As New Email(_name, _subject, fnName & vbNewLine & ex.Message, "", _address, _smtpserver)
            EmailSender.Send(_message)
        End If

    End Sub

End Class
Public Class Email
    Private _name As String
    Private _subject As String
    Private _message As String
    Private _access As String
    Private _address As String
    Private _smtpServer As String

    ''' <summary>
    ''' This overload leaves the SMTP server as Nothing, so it must be set before Send is called.
    ''' </summary>
    Public Sub New(ByVal name As String, ByVal subject As String, ByVal message As String, ByVal access As String, ByVal address As String)
        _name = name
        _subject = subject
        _message = message
        _access = access
        _address = address
    End Sub
    Public Sub New(ByVal name As String, ByVal subject As String, ByVal message As String, ByVal access As String, ByVal address As String, ByVal smtpServer As String)
        _name = name
        _address = address
        _subject = subject
        _message = message
        _smtpServer = smtpServer
        _access = access

    End Sub

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal Value As String)
            _name = Value
        End Set
    End Property

    Public Property Subject() As String
        Get
            Return _subject
        End Get
        Set(ByVal Value As String)
            _subject = Value
        End Set
    End Property

    Public Property Message() As String
        Get
            Return _message
        End Get
        Set(ByVal Value As String)
            _message = Value
        End Set
    End Property

    Public Property Access() As String
        Get
            Return _access
        End Get
        Set(ByVal Value As String)
            _access = Value
        End Set
    End Property

    Public Property Address() As String
        Get
            Return _address
        End Get
        Set(ByVal Value As String)
            _address = Value
        End Set
    End Property
    Public Property SmtpServer() As String
        Get
            Return _smtpServer
        End Get
        Set(ByVal Value As String)
            _smtpServer = Value
        End Set
    End Property

End Class
