Option Strict Off
Option Explicit On 

Imports CaltaVik.EmailSender
Imports CaltaVik.ErrorMailDS


Partial Public Class ErrorForm
    Inherits System.Windows.Forms.Form


    Public affected_form As String
    Public emailmsg As String

    ''' <summary>
    ''' Expanded height. At the collapsed 144 the buttons end at y 111 and DetailTB starts at
    ''' 128, so only the message and buttons show.
    ''' </summary>
    Private Const MAX_HEIGHT As Integer = 360
    Public Sub New()

        'This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        Me.Height = 144

    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click

        Try
            ' The report is mailed with the error-mail settings, only when this centre is listed
            ' for them (EmailSender.Send); a failure to mail ends in the Catch.
            Send(CInt(Globals.ExecuteScalar("SELECT center_UniId FROM istCenter WHERE center_SysActive = 1", Nothing, True)), _
                 affected_form, New Exception(emailmsg), New SqlClient.SqlConnection(Globals.ConnectionString))
        Catch ex As System.Exception

            Exit Sub

        Finally

            ' Runs in Finally, so the dialog closes whichever way the Try block ends.
            Me.Close()
        End Try
    End Sub

    Private Sub DetailButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DetailButton.Click
        ' Any height other than MAX_HEIGHT counts as collapsed. ImageIndex 1 marks the
        ' expanded state.
        If Not Me.Height.Equals(MAX_HEIGHT) Then

            Me.Height = MAX_HEIGHT
            ToolTip1.SetToolTip(DetailButton, "Részletek elrejtése")
            DetailButton.ImageIndex = 1
            Return
        End If
        Me.Height = 144
        ToolTip1.SetToolTip(DetailButton, "Részletek mutatása")
        DetailButton.ImageIndex = 0

    End Sub

    Private Sub QuitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuitButton.Click
        ' The session is ended first because Kill stops the process at once, without running
        ' Finally blocks or closing forms.
        If Globals.Session IsNot Nothing Then
            Globals.Session.Kill()
        End If
        Dim Proc As New Process
        Proc = Process.GetCurrentProcess()
        Proc.Kill()

    End Sub

    Private Sub CopyButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyButton.Click

        ' True keeps the text on the clipboard after the application exits, including after
        ' QuitButton kills it.
        Clipboard.SetDataObject(DetailTB.Text, True)

    End Sub
End Class
