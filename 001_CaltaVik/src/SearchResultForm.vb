' Shows a parent DataForm's search result in a read-only grid and hands the chosen row's
' identifier back to that parent. The InitializeDataForm handler binds ParentView to the parent's
' SearchResult table with the parent's sort order. Load remembers the parent's FormType, switches
' the parent to ShowForm and builds one grid column per entry of the parent's column arrays. Each
' row change writes the row's id into the parent's ID. Closing restores the saved FormType and
' clears the parent's SearchResultFrm reference.
Imports System.ComponentModel
Partial Public NotInheritable Class SearchResultForm
    Inherits CaltaVik.DataForm

#Region "Változók deklarálása"
    Dim ParentDataForm As CaltaVik.DataForm
    Private ParentTable As DataTable
    Private DataGridTableStyle As DataGridTableStyle
    ''' <summary>
    ''' Starts at -1, which no grid row index can equal, so the first cell change always counts as a
    ''' new row and sets the parent's ID.
    ''' </summary>
    Private CurrentRow As Integer = -1
    ''' <summary>
    ''' Holds the parent's FormType from before Load overwrote it, so Closing can put it back.
    ''' </summary>
    Private ParentDataFormType As CaltaVik.Enums.FormTypes
#End Region

#Region "Form szintű események"
    Public Sub New(ByVal ParentDataForm As CaltaVik.DataForm)
        Me.ParentDataForm = ParentDataForm
        InitializeComponent()
    End Sub

    Private Sub SearchResult__InitializeDataForm() Handles MyBase._InitializeDataForm
        Me.SetNaviButtons(True, False, False, False, False, False, True)
        Me.ParentView.Table = Me.ParentDataForm.SearchResult
        Me.ParentView.Sort = Me.ParentDataForm.ParentTableSort
    End Sub

    Private Sub SearchResult_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Must be read before the next line overwrites it; otherwise Closing would restore
        ' ShowForm instead of the parent's real type.
        Me.ParentDataFormType = Me.ParentDataForm.FormType
        Me.ParentDataForm.FormType = Enums.FormTypes.ShowForm
        ' Shows the parent's caption with the match count, for example "Customers (12)".
        Me.StatusBar.Panels(0).Text = Me.ParentDataForm.Text & " (" & Me.ParentDataForm.SearchResult.Rows.Count.ToString & ")"
        Me.SearchResultGrid.TableStyles.Clear()

        Dim Column As Object
        Dim tableStyle As New DataGridTableStyle
        ' A DataGrid only applies a table style whose MappingName equals the bound table's name,
        ' so these column settings take effect only for a source table named "Matches".
        tableStyle.MappingName = "Matches"

        tableStyle.AllowSorting = False
        tableStyle.RowHeadersVisible = True
        tableStyle.RowHeaderWidth = 15
        tableStyle.AlternatingBackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(255, Byte))
        tableStyle.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(225, Byte))
        tableStyle.ForeColor = System.Drawing.Color.Black

        tableStyle.GridLineColor = System.Drawing.SystemColors.Control
        tableStyle.HeaderBackColor = System.Drawing.SystemColors.Control
        tableStyle.HeaderForeColor = System.Drawing.SystemColors.ControlText
        tableStyle.LinkColor = System.Drawing.Color.FromArgb(CType(51, Byte), CType(94, Byte), CType(168, Byte))
        tableStyle.SelectionBackColor = System.Drawing.Color.FromArgb(CType(51, Byte), CType(94, Byte), CType(168, Byte))
        tableStyle.SelectionForeColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(225, Byte))

        ' ColumnName, ColumnCaption and ColumnLength are read as parallel arrays by the same
        ' index. Each column's kind is judged from the value in the first result row, so
        ' SearchResult must hold at least one row here.
        For i As Short = 0 To CShort(Me.ParentDataForm.ColumnName.Length - 1)
            If Me.ParentDataForm.SearchResult.Rows(0)(Me.ParentDataForm.ColumnName(i)).GetType().Name = "Boolean" Then
                ' A Boolean value in row 0 gives a check-box column. Any other type, including a
                ' DBNull in that row, gives a text column.
                Column = New DataGridBoolColumn
            Else
                Column = New DataGridTextBoxColumn
            End If
            ' Column is declared as Object, so these property sets are late-bound and work for
            ' both column kinds.
            Column.HeaderText = Me.ParentDataForm.ColumnCaption(i)
            Column.NullText = ""
            Column.Width = Me.ParentDataForm.ColumnLength(i)
            Column.MappingName = Me.ParentDataForm.ColumnName(i)
            tableStyle.GridColumnStyles.Add(CType(Column, System.Windows.Forms.DataGridColumnStyle))
        Next
        Me.SearchResultGrid.TableStyles.Add(tableStyle)
    End Sub

    Private Sub SearchResult_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing
        Me.ParentDataForm.SearchResultFrm = Nothing
        Me.ParentDataForm.FormType = Me.ParentDataFormType
    End Sub
#End Region

#Region "SearcgResult Grid rendezésével kapcsolatos események"
    Private Sub SearchResultGrid_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SearchResultGrid.CurrentCellChanged
        ' Re-selecting the whole row and moving the cell back to column 0 keeps full-row
        ' highlighting whatever cell the user clicked.
        If Me.ParentDataForm.SearchResult.Rows.Count > 0 Then
            Me.SearchResultGrid.Select(Me.SearchResultGrid.CurrentRowIndex)
            Me.SearchResultGrid.CurrentCell = New DataGridCell(Me.SearchResultGrid.CurrentRowIndex, 0)
        End If
        If Me.CurrentRow <> Me.SearchResultGrid.CurrentRowIndex Then
            ' Reads the "<ColumnPrefix>_UniId" field, for example "Cust_UniId", from ParentView at
            ' the grid's row index. The id therefore follows the view's sorted order, not the
            ' table's row order.
            Me.ParentDataForm.ID = CType(Me.ParentView(Me.SearchResultGrid.CurrentRowIndex)(Me.ParentDataForm.ColumnPrefix & "_UniId"), System.Int32)
            Me.CurrentRow = Me.SearchResultGrid.CurrentRowIndex
        End If
    End Sub

    Private Sub SearchResultGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SearchResultGrid.DoubleClick
        ' Closing is enough to pick a row, because the parent's ID already holds the current row's
        ' id.
        Me.Close()
    End Sub
#End Region

End Class
