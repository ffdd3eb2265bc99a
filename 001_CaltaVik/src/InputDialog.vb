' Provides a modal text-entry dialog. ShowInputDialog builds an InputDialog, sets its caption,
' prompt label and starting text, and shows it over the owner form. It returns the entered text on
' OK and an empty string for any other result. The OK button is enabled only while the text box
' holds text, and this is rechecked when the form loads and on every text change.
' InputErrorException just pairs a control with a message.
Option Strict On
Public Class InputErrorException
    Inherits Exception
    Public ctrl As Control
    Public msg As String
    Public Sub New(ByVal c As Control, ByVal m As String)
        MyBase.New()
        ctrl = c : msg = m
    End Sub
End Class

Public Class InputDialog

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Property InputPrompt() As String
        Get
            Return Me.lblInputPrompt.Text
        End Get
        Set(ByVal Value As String)
            Me.lblInputPrompt.Text = Value
        End Set
    End Property

    Public Property InputText() As String
        Get
            Return Me.tbxInputText.Text
        End Get
        Set(ByVal Value As String)
            Me.tbxInputText.Text = Value
        End Set
    End Property

    Private Sub InputDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetButtonsState()
    End Sub

    Private Sub tbxInput_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbxInputText.TextChanged
        SetButtonsState()
    End Sub

    Private Sub SetButtonsState()
        ' An empty starting InputText therefore opens the dialog with OK disabled.
        Me.btnOk.Enabled = (Me.tbxInputText.Text <> "")
    End Sub

    Public Shared Function ShowInputDialog(ByVal inputPrompt As String, _
                ByVal text As String, ByVal inputText As String, ByVal owner As Form) As String
        Using dlg As New InputDialog

        dlg.Text = text
        dlg.InputPrompt = inputPrompt
        dlg.InputText = inputText

        ' The text is read here, before End Using disposes the form.
        If dlg.ShowDialog(owner) = System.Windows.Forms.DialogResult.OK Then
            Return dlg.InputText
        Else
            Return ""
        End If
        End Using
    End Function

End Class
