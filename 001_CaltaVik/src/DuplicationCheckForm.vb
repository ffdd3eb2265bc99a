' Shows a duplication check dialog over one DataTable, splitting its rows into the record being
' entered (ID 0) and the matches found (any other ID). The caller's type name and FormState choose
' the window title and grid captions. Each button closes the dialog with its own DialogResult, and
' Choose also hands the selected match's ID back to the caller.
Imports CaltaVik.WindowsControls
Imports CaltaVik.Enums
Imports System.Data.SqlClient

Partial Public Class DuplicationCheckForm

    Private DsFrm As New DataSet
    Private SqlCmd As New SqlCommand
    Private SqlDat As New SqlDataAdapter

    Private Table As DataTable
    Private Callform As DataForm

    ''' <summary>
    ''' Table and Callform are stored before InitializeComponent so they are already set when the
    ''' Load handler runs.
    ''' </summary>
    Public Sub New(ByVal Callform As DataForm, ByVal Table As DataTable)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        Me.Table = Table
        Me.Callform = Callform
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub DuplicationCheckForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both views read the same table, and only their ID filters differ.
        Me.MatchesView.Table = Table
        Me.MatchesView.RowFilter = "ID <> 0"

        Me.MatshesStyle.RowHeaderWidth = 15


        Me.CurrentView.Table = Table
        Me.CurrentView.RowFilter = "ID = 0"

        Me.CurrentStyle.RowHeaderWidth = 15

        ' Caller types other than these two keep the designer's default title and captions.
        Select Case Callform.GetType.Name
            Case "isfClient"
                Me.Text = "Vevőtörzs - Duplikáció ellenőrzés"
                Me.MatchesGrid.CaptionText = "Talált vevők:"
                If Me.Callform.FormState = FormStates.Modify Then
                    Me.CurrentGrid.CaptionText = "Módosítandó vevő:"
                Else
                    Me.CurrentGrid.CaptionText = "Rögzítendő vevő:"
                End If

            Case "isfPassenger"
                Me.Text = "Utastörzs - Duplikáció ellenőrzés"
                Me.MatchesGrid.CaptionText = "Talált utasok:"
                If Me.Callform.FormState = FormStates.Modify Then
                    Me.CurrentGrid.CaptionText = "Módosítandó utas:"
                Else
                    Me.CurrentGrid.CaptionText = "Rögzítendő utas:"
                End If

        End Select
    End Sub

    Private Sub SaveBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveBTN.Click
        ' Ignore keeps Save apart from Cancel and from Choose, which returns OK.
        Me.DialogResult = DialogResult.Ignore
    End Sub

    Private Sub CancelBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBTN.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub ChooseBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChooseBTN.Click
        ' Switches the caller to Browse and gives it the ID of the match at the grid's current
        ' position. For example, if that row has ID 42, Callform.ID becomes 42.
        Me.Callform.FormState = FormStates.Browse

        Me.Callform.ID = CType(Me.MatchesView.Item(Me.BindingContext(Me.MatchesView).Position)("ID"), Integer)

        Me.DialogResult = DialogResult.OK
    End Sub

End Class
