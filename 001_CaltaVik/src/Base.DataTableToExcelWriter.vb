' Writes a DataTable to an Excel XML spreadsheet file with the ExcelXmlWriter library. Write
' builds a fresh workbook with one sheet and registers four named styles. It then adds a header
' row and one row per DataRow, and saves to the file name given to the constructor. Callers fill
' ColumnAliases after construction and before Write; aliases rename headers and, when
' onlyExportColumnsWithAlias is True, also choose which columns appear. WriteColumns and WriteRow
' apply the same IsColumnHaveAlias test in the same column order, so headers line up with data
' cells.
Imports CarlosAg.ExcelXmlWriter

Public Class DataTableToExcelWriter

#Region "Const"
	Private Const STYLE_ID_DECIMAL As String = "decimalstyle"
	Private Const STYLE_ID_INTEGER As String = "integerstyle"
	Private Const STYLE_ID_STRING As String = "stringstyle"
	Private Const STYLE_ID_HEADER As String = "headerstyle"

	Private Const FALSE_VALUE As String = "Nem"
	Private Const TRUE_VALUE As String = "Igen"
#End Region

#Region "Var."
	Private m_Table As DataTable
	Private m_FileName As String

	Private m_Book As Workbook
	Private m_Sheet As Worksheet

       ''' <summary>
       ''' Keys are DataColumn names, matched with the Hashtable's default case-sensitive
       ''' comparison, and values are header texts.
       ''' </summary>
       Private m_ColumnAliases As Hashtable
       Private m_OnlyExportColumnsWithAlias As Boolean

       Public ReadOnly Property ColumnAliases() As Hashtable
           Get
               Return m_ColumnAliases
           End Get
       End Property
#End Region

#Region "Constructors."
	Public Sub New(ByVal table As DataTable, ByVal fileName As String)
		Me.New(table, fileName, False)
	End Sub
	
	Public Sub New(ByVal table As DataTable, ByVal fileName As String, ByVal onlyExportColumnsWithAlias As Boolean)

		Me.m_Table = table
		Me.m_FileName = fileName

           Me.m_ColumnAliases = New Hashtable
           Me.m_OnlyExportColumnsWithAlias = onlyExportColumnsWithAlias

	End Sub
#End Region

#Region "Write."
	Public Sub Write()
		' Each call starts a new workbook, so repeated calls rewrite the whole file from the
		' current table and aliases.
		m_Book = New Workbook
		m_Sheet = m_Book.Worksheets.Add("Sample")

		' Styles are registered before any cell, so the style IDs placed on cells exist in the
		' workbook.
		CreateWorksheetStyles()

		WriteColumns()
		WriteRows()

		m_Book.Save(m_FileName)
	End Sub
#End Region

#Region "Styles."
	Private Sub CreateWorksheetStyles()
		' Used for Decimal and Double columns, e.g. 1234.5 displays as 1,234.50.
		Dim decimalStyle As New WorksheetStyle(STYLE_ID_DECIMAL)
		' Excel keeps format codes in the invariant notation and shows them in the user's locale.
		decimalStyle.NumberFormat = "#,##0.00"
		m_Book.Styles.Add(decimalStyle)

		Dim integerStyle As New WorksheetStyle(STYLE_ID_INTEGER)
		' Shows integers with no separators or decimals, e.g. 12345 as 12345.
		integerStyle.NumberFormat = "0"
		m_Book.Styles.Add(integerStyle)

		Dim stringStyle As New WorksheetStyle(STYLE_ID_STRING)
		m_Book.Styles.Add(stringStyle)

		Dim headerStyle As New WorksheetStyle(STYLE_ID_HEADER)
		headerStyle.Font.Bold = True
		m_Book.Styles.Add(headerStyle)
	End Sub
#End Region

#Region "..."

	Private Sub WriteColumns()
           Dim headercell As WorksheetCell
           Dim rowHeader As WorksheetRow

		rowHeader = m_Sheet.Table.Rows.Add
		For Each dataColumn As DataColumn In m_Table.Columns
               If (Me.IsColumnHaveAlias(dataColumn.ColumnName)) Then
                   headercell = New WorksheetCell(Me.GetColumnName(dataColumn.ColumnName), STYLE_ID_HEADER)
                   rowHeader.Cells.Add(headercell)
               End If
		Next
	End Sub

       Private Function IsColumnHaveAlias(ByVal columnName As String) As Boolean
           ' With the flag False every column passes; with it True and aliases only for "Price",
           ' only the Price column is exported.
           Return (Not Me.m_OnlyExportColumnsWithAlias) OrElse (Me.ColumnAliases.ContainsKey(columnName))
       End Function

       Private Function GetColumnName(ByVal columnName As String) As String

           ' Unaliased columns keep their own name, e.g. with an alias only for "Price", column
           ' "Qty" is headed "Qty".
           If Me.ColumnAliases.Count = 0 Then
               Return columnName
           End If
           If Me.ColumnAliases(columnName) Is Nothing Then
               Return columnName
           End If

           Return CType(Me.ColumnAliases.Item(columnName), String)

       End Function

       Private Sub WriteRows()
           Dim sourceRow As DataRow
           Dim destRow As WorksheetRow

		For Each sourceRow In m_Table.Rows
			destRow = m_Sheet.Table.Rows.Add()
			WriteRow(sourceRow, destRow)
		Next
	End Sub

	Private Sub WriteRow(ByVal sourceRow As DataRow, ByVal destRow As WorksheetRow)
           Dim value As Object
           For Each dataColumn As DataColumn In m_Table.Columns
               value = sourceRow.Item(dataColumn.ColumnName)
               If Me.IsColumnHaveAlias(dataColumn.ColumnName) Then
                   ' Cells are typed String for string-style columns (DateTime, Boolean, String
                   ' and any type GetStyleId does not list) or for DBNull, and Number otherwise.
                   ' An Int32 column holding DBNull therefore gives an empty String cell that
                   ' still carries the integer style.
                   destRow.Cells.Add(New WorksheetCell(Me.GetValue(dataColumn, value), IIf(GetStyleId(dataColumn.DataType) = STYLE_ID_STRING Or Convert.IsDBNull(value), DataType.String, DataType.Number), GetStyleId(dataColumn.DataType)))
               End If

           Next
       End Sub

       Private Function GetValue(ByVal column As DataColumn, ByVal value As Object) As String
           ' DBNull becomes an empty cell, and Booleans become TRUE_VALUE or FALSE_VALUE text.
           ' Numbers of the number styles are written in invariant notation for Number cells.
           If Convert.IsDBNull(value) Then
               value = String.Empty
           ElseIf column.DataType Is GetType(Boolean) Then
               value = IIf(CBool(value) = True, TRUE_VALUE, FALSE_VALUE)
           ElseIf GetStyleId(column.DataType) <> STYLE_ID_STRING Then
               ' A Double 1234.5 is written as "1234.5" even where the current culture uses a
               ' decimal comma.
               value = Convert.ToString(value, Globalization.CultureInfo.InvariantCulture)
           End If
           Return value.ToString
       End Function

#End Region

       ''' <summary>
       ''' Int32 maps to the integer style and Decimal or Double to the decimal style; every other
       ''' type, such as Int64 or Single, falls to the string style and is written as text.
       ''' </summary>
       Private Function GetStyleId(ByVal srcType As System.Type) As String
           If (srcType Is GetType(Int32)) Then
               Return STYLE_ID_INTEGER
           ElseIf (srcType Is GetType(Decimal)) OrElse _
            (srcType Is GetType(Double)) Then
               Return STYLE_ID_DECIMAL
           ElseIf (srcType Is GetType(DateTime)) OrElse _
            (srcType Is GetType(Boolean)) OrElse _
            (srcType Is GetType(String)) Then
               Return STYLE_ID_STRING
           End If
           Return STYLE_ID_STRING
       End Function

   End Class
