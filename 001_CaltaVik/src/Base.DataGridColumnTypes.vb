' Provides two DataGrid column styles that edit cells with a hosted control: a C1DateEdit for
' dates and a WinForms ComboBox bound to a lookup list. Each column owns one hidden editor
' control, and SetDataGridInColumn moves it into the grid's Controls. The grid calls Edit to place
' and fill the editor over the focused cell. It then calls Commit to write the value back, or
' Abort to drop it. Change handlers are attached in Edit and detached in Commit and Abort, and
' they set isEditing, which is what lets Commit write. Outside editing, Paint draws the cell text
' itself instead of showing the control.
Imports C1.Win.C1Input
Imports System.Data
Imports System.Windows.Forms

#Region "DataGridTimePickerColumn"

''' <summary>
''' Date column: cells are drawn as short-date text and edited in one C1DateEdit that is shown over
''' the current cell.
''' </summary>
Public Class DataGridTimePickerColumn
	Inherits DataGridColumnStyle

	Private timePicker As New C1.Win.C1Input.C1DateEdit
	''' <summary>
	''' True only after the picker raised ValueChanged during the current edit; Commit writes the
	''' picker value only while it is set.
	''' </summary>
	Private isEditing As Boolean

	Public Property Enabled() As Boolean
		Get
			Return timePicker.Enabled
		End Get
		Set(ByVal Value As Boolean)
			timePicker.Enabled = Value
		End Set
	End Property

	Public Property FormatType() As C1.Win.C1Input.FormatTypeEnum
		Get
			Return timePicker.FormatType
		End Get
		Set(ByVal Value As C1.Win.C1Input.FormatTypeEnum)
			timePicker.FormatType = Value
		End Set
	End Property

	Public Sub New()
		timePicker.Visible = False
		' Lets an empty picker stand for a null value, matching the DBNull that Edit loads for
		' empty cells.
		timePicker.EmptyAsNull = True
	End Sub

	''' <summary>
	''' Leaves the row value untouched; clearing isEditing and detaching the handler means a later
	''' Commit writes nothing for this edit.
	''' </summary>
	Protected Overrides Sub Abort(ByVal rowNum As Integer)
		isEditing = False
		RemoveHandler timePicker.ValueChanged, AddressOf TimePickerValueChanged
		Invalidate()
	End Sub

	''' <summary>
	''' Hides and unhooks the picker first on every call, so even an unchanged cell hides its
	''' editor; only an edit that raised ValueChanged reaches SetColumnValueAtRow.
	''' </summary>
	Protected Overrides Function Commit(ByVal dataSource As CurrencyManager, ByVal rowNum As Integer) As Boolean
		timePicker.Bounds = System.Drawing.Rectangle.Empty
		RemoveHandler timePicker.ValueChanged, AddressOf TimePickerValueChanged
		timePicker.Visible = False

		If Not isEditing Then
			Return True
		End If

		' Commit the value changed back to the source
		isEditing = False
        SetColumnValueAtRow(dataSource, rowNum, timePicker.Value)
		' have the dataGrid update it display
		Invalidate()
		Return True
	End Function

	''' <summary>
	''' Loads the cell value, a Date or DBNull for an empty cell, into the picker whether or not the
	''' cell is visible; [readOnly] and instantText are not used.
	''' </summary>
	Protected Overrides Sub Edit(ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal bounds As Rectangle, ByVal [readOnly] As Boolean, ByVal instantText As String, ByVal cellIsVisible As Boolean)
		Dim orig As Object

        ' Get the value of the current cell
		If Not IsDBNull(GetColumnValueAtRow(source, rowNum)) Then
            orig = CDate(GetColumnValueAtRow(source, rowNum))
		Else
			orig = DBNull.Value
		End If

		If cellIsVisible Then
			' Inset of 2 pixels per side, e.g. a cell at (10, 20) sized 100 by 22 gives a picker
			' at (12, 22) sized 96 by 18.
			timePicker.Bounds = New Rectangle( _
			bounds.X + 2, bounds.Y + 2, _
			bounds.Width - 4, bounds.Height - 4)

			timePicker.Value = orig
			timePicker.Visible = True
			' Attached only after Value is set, so loading the stored value does not mark the cell
			' as edited.
			AddHandler timePicker.ValueChanged, AddressOf TimePickerValueChanged
		Else
			timePicker.Value = orig
			timePicker.Visible = False
		End If

		If timePicker.Visible Then
			DataGridTableStyle.DataGrid.Invalidate(bounds)
		End If
	End Sub

	Protected Overrides Function GetPreferredSize(ByVal g As Graphics, ByVal value As Object) As Size
		' Width is a fixed 100 pixels; height is the picker's preferred height plus the 2-pixel
		' inset above and below that Edit uses, so rows are tall enough for the picker.
		Dim size As New Size(100, timePicker.PreferredHeight + 4)
		Return size
	End Function

	Protected Overrides Function GetMinimumHeight() As Integer
		Return timePicker.PreferredHeight + 4
	End Function

	Protected Overrides Function GetPreferredHeight(ByVal g As Graphics, ByVal value As Object) As Integer
		Return timePicker.PreferredHeight + 4
	End Function

	Protected Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, ByVal rowNum As Integer)
		Paint(g, bounds, source, rowNum, False)
	End Sub

	Protected Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal alignToRight As Boolean)
		' The shorter overloads route here with a red background brush and a blue text brush; the
		' grid can also call the full overload with its own brushes.
		Paint(g, bounds, source, rowNum, Brushes.Red, Brushes.Blue, alignToRight)
	End Sub

	Protected Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As Brush, ByVal foreBrush As Brush, ByVal alignToRight As Boolean)
		Dim dt As Object
        If Not IsDBNull(GetColumnValueAtRow(source, rowNum)) Then
            dt = CDate(GetColumnValueAtRow(source, rowNum))
        Else
            dt = DBNull.Value
        End If
		Dim r As Rectangle = bounds

		g.FillRectangle(backBrush, r)
		' Text starts 2 pixels below the cell top, and the rectangle is shortened by the same
		' amount so it still ends at the cell bottom.
		r.Offset(0, 2)
		r.Height -= 2
		' An empty cell shows only the background; a date is drawn with the "d" short-date pattern
		' of the current culture.
		If Not IsDBNull(GetColumnValueAtRow(source, rowNum)) Then
			g.DrawString(CDate(dt).ToString("d"), DataGridTableStyle.DataGrid.Font, foreBrush, RectangleF.FromLTRB(r.X, r.Y, r.Right, r.Bottom))
		End If
	End Sub

    ''' <summary>
    ''' Runs when the column is attached to or detached from a grid: the picker leaves any previous
    ''' parent and joins the new grid's Controls so Edit can position it in grid coordinates;
    ''' Nothing only detaches it.
    ''' </summary>
    Protected Overrides Sub SetDataGridInColumn(ByVal value As System.Windows.Forms.DataGrid)
        MyBase.SetDataGridInColumn(value)
        If Not timePicker.Parent Is Nothing Then
            timePicker.Parent.Controls.Remove(timePicker)
        End If

        If Not value Is Nothing Then
            value.Controls.Add(timePicker)
        End If
    End Sub

	''' <summary>
	''' Marks the edit as pending and tells the grid the cell is being edited.
	''' </summary>
	Private Sub TimePickerValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		isEditing = True
		ColumnStartedEditing(timePicker)
	End Sub

End Class

#End Region

#Region "DataGridComboBoxColumn"

''' <summary>
''' Lookup column: the cell stores a ValueMember value and shows the matching DisplayMember text,
''' and a ComboBox over the current cell edits it.
''' </summary>
Public Class DataGridComboBoxColumn
	Inherits DataGridColumnStyle

#Region "Variables and Properties"

	Private myCombo As New ComboBox()
	Private isEditing As Boolean
    ''' <summary>
    ''' Set to True by a key press and False by opening the list or by Commit. It decides whether
    ''' Commit writes the typed Text or SelectedValue; a list-only combo always writes SelectedValue.
    ''' </summary>
    Private _isWritten As Boolean = False

    Public Property DataSource() As Object
        Get
            Return myCombo.DataSource
        End Get
        Set(ByVal Value As Object)
            myCombo.DataSource = Value
        End Set
    End Property

    Public Property DisplayMember() As String
        Get
            Return myCombo.DisplayMember
        End Get
        Set(ByVal Value As String)
            myCombo.DisplayMember = Value
        End Set
    End Property

    Public Property ValueMember() As String
        Get
            Return myCombo.ValueMember
        End Get
        Set(ByVal Value As String)
            myCombo.ValueMember = Value
        End Set
    End Property

	Public Property Enabled() As Boolean
		Get
			Return myCombo.Enabled
		End Get
		Set(ByVal Value As Boolean)
			myCombo.Enabled = Value
		End Set
	End Property

	Public Property DropDownStyle() As ComboBoxStyle
		Get
            Return Me.myCombo.DropDownStyle
		End Get
        Set(ByVal Value As ComboBoxStyle)
            Me.myCombo.DropDownStyle = Value
        End Set
    End Property

    ''' <summary>
    ''' Compared case-insensitively, e.g. "Name" and "name" count as the same; when true, Paint
    ''' draws the raw cell value instead of looking it up.
    ''' </summary>
    Private ReadOnly Property IsDisplayAndValueMemberAreSame() As Boolean
        Get
            Return (Me.myCombo.DisplayMember.ToLower = Me.myCombo.ValueMember.ToLower)
        End Get
    End Property
#End Region

#Region "Constructor"
    Public Sub New()
        ' Starts as a list-only combo, where Commit always writes SelectedValue; setting
        ' DropDownStyle to DropDown allows typed text.
        Me.myCombo.DropDownStyle = ComboBoxStyle.DropDownList
        Me.myCombo.Visible = False
    End Sub
#End Region

    ''' <summary>
    ''' Drops the pending edit without writing; detaching all three handlers mirrors Commit so the
    ''' next Edit starts fresh.
    ''' </summary>
    Protected Overrides Sub Abort(ByVal rowNum As Integer)
        Me.isEditing = False
        RemoveHandler Me.myCombo.SelectedValueChanged, AddressOf Me.ComboBoxValueChanged
        RemoveHandler Me.myCombo.KeyPress, AddressOf Me.ComboBoxKeyPress
        RemoveHandler Me.myCombo.DropDown, AddressOf Me.ComboBoxDropDown
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Hides and unhooks the combo first on every call; nothing is written unless a handler set
    ''' isEditing during this edit.
    ''' </summary>
    Protected Overrides Function Commit(ByVal dataSource As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer) As Boolean

        Me.myCombo.Bounds = System.Drawing.Rectangle.Empty
        RemoveHandler Me.myCombo.SelectedValueChanged, AddressOf Me.ComboBoxValueChanged
        RemoveHandler Me.myCombo.KeyPress, AddressOf Me.ComboBoxKeyPress
        RemoveHandler Me.myCombo.DropDown, AddressOf Me.ComboBoxDropDown
        If (Not Me.isEditing) Then
            Return True
        End If

        Me.isEditing = False
        Try
            Dim val As Object
            ' Typed text is used only for an editable combo after a key press with no later
            ' drop-down. Typing "abc" into a DropDown combo and leaving writes "abc", while typing
            ' and then opening the list writes SelectedValue.
            If (Not Me._isWritten) OrElse Me.myCombo.DropDownStyle = ComboBoxStyle.DropDownList Then
                val = Me.myCombo.SelectedValue
            Else
                val = Me.myCombo.Text
            End If
            ' Reset here so the next edit starts from the selected value.
            Me._isWritten = False

            ' The value is written only when the row holds DBNull or a different value. An error
            ' from the comparison or the write makes Commit return False.
            If IsDBNull(Me.GetColumnValueAtRow(dataSource, rowNum)) OrElse (Me.GetColumnValueAtRow(dataSource, rowNum) <> val) Then
                Me.SetColumnValueAtRow(dataSource, rowNum, val)
            End If
        Catch
            Return False
        End Try

        Me.Invalidate()
        Return True
    End Function

    ''' <summary>
    ''' A cell holding DBNull gets no combo shown; otherwise SelectedValue is set from the stored
    ''' value, so the item whose ValueMember matches it is selected.
    ''' </summary>
    Protected Overrides Sub Edit(ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal bounds As System.Drawing.Rectangle, ByVal [readOnly] As Boolean, ByVal instantText As String, ByVal cellIsVisible As Boolean)

        Dim origval As Object

        If Not IsDBNull(Me.GetColumnValueAtRow(source, rowNum)) Then
            origval = Me.GetColumnValueAtRow(source, rowNum)
            If (cellIsVisible) Then
                Me.myCombo.Bounds = New Rectangle(bounds.X + 2, bounds.Y + 2, bounds.Width - 4, bounds.Height - 4)
                Me.myCombo.SelectedValue = origval
                Me.myCombo.Visible = True

				' Even rows take the table's BackColor and odd rows its AlternatingBackColor, e.g.
				' row 3 uses AlternatingBackColor.
				If (rowNum Mod 2 = 0) Then
					Me.myCombo.BackColor = Me.DataGridTableStyle.BackColor
				Else
					Me.myCombo.BackColor = Me.DataGridTableStyle.AlternatingBackColor
				End If
                ' Attached after SelectedValue is set, so selecting the stored value does not mark
                ' the cell as edited.
                AddHandler Me.myCombo.SelectedValueChanged, AddressOf Me.ComboBoxValueChanged
                AddHandler Me.myCombo.KeyPress, AddressOf Me.ComboBoxKeyPress
                AddHandler Me.myCombo.DropDown, AddressOf Me.ComboBoxDropDown

            Else
                Me.myCombo.SelectedValue = origval
                Me.myCombo.Visible = False
            End If
            If Me.myCombo.Visible Then
                DataGridTableStyle.DataGrid.Invalidate(bounds)
            End If
        End If
    End Sub

    Protected Overrides Function GetMinimumHeight() As Integer
        Return Me.myCombo.PreferredHeight + 4
    End Function

    Protected Overrides Function GetPreferredHeight(ByVal g As System.Drawing.Graphics, ByVal value As Object) As Integer
        Return Me.myCombo.PreferredHeight + 4
    End Function

    Protected Overrides Function GetPreferredSize(ByVal g As System.Drawing.Graphics, ByVal value As Object) As System.Drawing.Size
        Dim size As New Size(100, Me.myCombo.PreferredHeight + 4)
        Return size
    End Function

    Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer)
        Me.Paint(g, bounds, source, rowNum, False)
    End Sub

    Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal alignToRight As Boolean)
        Me.Paint(g, bounds, source, rowNum, System.Drawing.Brushes.Red, System.Drawing.Brushes.Blue, alignToRight)
    End Sub

    ''' <summary>
    ''' DBNull cells are not painted at all, not even their background.
    ''' </summary>
    Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As System.Drawing.Brush, ByVal foreBrush As System.Drawing.Brush, ByVal alignToRight As Boolean)
        If Not IsDBNull(Me.GetColumnValueAtRow(source, rowNum)) Then

            Dim value As Object
            Dim str As String
            Dim rect As Rectangle

            value = Me.GetColumnValueAtRow(source, rowNum)
            rect = bounds
            g.FillRectangle(backBrush, rect)
            rect.Offset(0, 2)
            rect.Height -= 2

            ' DataSource must be a DataTable. The value is quoted in the filter, e.g. "Id='5'", and
            ' the first matching row supplies the text; no match or a null text paints nothing.
            If Not Me.IsDisplayAndValueMemberAreSame() Then
                Dim dt As DataTable
                Dim dr() As DataRow
                dt = CType(Me.myCombo.DataSource, Data.DataTable)
                ' Single quotes in the value are doubled, so a value a'b becomes 'a''b' inside the
                ' filter.
                dr = dt.Select(Me.myCombo.ValueMember & "='" & value.ToString().Replace("'", "''") & "'")
                str = If(dr.Length > 0, dr(0).Item(Me.myCombo.DisplayMember).ToString(), "")
            Else
                ' With both members the same, the stored value is drawn as text without consulting
                ' the DataSource.
                str = CStr(Me.GetColumnValueAtRow(source, rowNum))
            End If


            g.DrawString(str, Me.DataGridTableStyle.DataGrid.Font, foreBrush, RectangleF.FromLTRB(rect.X, rect.Y, rect.Right, rect.Bottom))
        End If
    End Sub

    ''' <summary>
    ''' Re-parents the combo into the grid that now owns the column, removing it from any previous
    ''' parent; Nothing only detaches it.
    ''' </summary>
    Protected Overrides Sub SetDataGridInColumn(ByVal value As System.Windows.Forms.DataGrid)
        MyBase.SetDataGridInColumn(value)
        If Not (Me.myCombo.Parent Is Nothing) Then
            Me.myCombo.Parent.Controls.Remove(Me.myCombo)
        End If
        If Not (value Is Nothing) Then
            value.Controls.Add(Me.myCombo)
        End If
    End Sub

    ''' <summary>
    ''' Any exception from ColumnStartedEditing is swallowed, so isEditing stays True even if
    ''' notifying the grid fails.
    ''' </summary>
    Private Sub ComboBoxValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.isEditing = True
        Try
            Me.ColumnStartedEditing(myCombo)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' A key press marks typed text as the value source and starts the edit, so Commit uses Text in
    ''' an editable combo.
    ''' </summary>
    Private Sub ComboBoxKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Me._isWritten = True
        Me.isEditing = True
        MyBase.ColumnStartedEditing(myCombo)
    End Sub

    ''' <summary>
    ''' Opening the list switches the value source back to SelectedValue, undoing an earlier key
    ''' press.
    ''' </summary>
    Private Sub ComboBoxDropDown(ByVal sender As Object, ByVal e As System.EventArgs)
        Me._isWritten = False
    End Sub

    ''' <summary>
    ''' Using one member for both makes IsDisplayAndValueMemberAreSame true, so Paint shows the
    ''' stored value directly.
    ''' </summary>
    Public Sub SetDisplayAndValueMember(ByVal str As String)
        Me.myCombo.DisplayMember = str
        Me.myCombo.ValueMember = str
    End Sub
End Class

#End Region
