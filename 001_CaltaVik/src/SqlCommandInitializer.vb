Imports System.Data
Imports System.Data.SqlClient


''' <summary>
''' Builds six SqlCommand objects for one DataTable (select, paged select of ids, row count, insert,
''' update and delete) by replacing placeholder words in the SQL templates above with table, column
''' and parameter names. Columns whose names start with "_" get no parameter and are left out of the
''' selected column lists.
''' </summary>
Public Class SqlCommandInitializer
  Implements CaltaVik.IDbCommandInitializer


#Region " Define master queries for Sql Server database "

  'Для SelectCommand
  Private Const SQL_SELECT As String = "SELECT @columns FROM @table @where @orderby"
  'Для InsertCommand
  Private Const SQL_INSERT As String = "INSERT INTO @table (@columns) VALUES (@values) " + Chr(13) + Chr(10) + _
       "SELECT @selectColumns FROM @table WHERE @idName=@@IDENTITY"
  'Для UpdateCommand
  Private Const SQL_UPDATE As String = "UPDATE @table SET @parameters WHERE @idName=@idValue " + Chr(13) + Chr(10) + _
       "SELECT @selectColumns FROM @table WHERE @idName=@idValue"
  'Для DeleteCommand при условии, что есть поля _sysactive
  Private Const SQL_LOGICAL_DELETE As String = "UPDATE @table SET @parameters WHERE @idName=@idValue" + Chr(13) + Chr(10) + _
       "SELECT @selectColumns FROM @table WHERE @idName=@idValue"
  'Для DeleteCommand при условии, что нет полей _sysactive
  Private Const SQL_DELETE As String = "DELETE FROM @table WHERE @idName=@idValue"

  'системные колонки
  Private Const _SYSACTIVE As String = "_sysactive"
  ''' <summary>
  ''' Both suffixes are matched with EndsWith on the lowercased column name, so "Rec_SysActive" and
  ''' "rec_sysactive" are treated alike; in insert, update and logical delete a _ts column gets
  ''' GETDATE() instead of a parameter value.
  ''' </summary>
  Private Const _TS As String = "_ts"

  'Для SelectPageCommand при условии, что есть поля _sysactive
  Private Const SQL_PAGE_SELECT As String = "SELECT TOP (@rowsinpage) @uniid " + _
                         "FROM @table WHERE @uniid NOT IN " + _
                         "( SELECT TOP ((@pagecount - 1) * @rowsinpage) @uniid " + _
                           "FROM @table @where @sysactive @_and @filter " + _
                            "ORDER BY @sort ) @and @sysactive @_and @filter " + _
                            "ORDER BY @sort "

  'Для SelectRowsCountCommand
  Private Const SQL_ROWS_COUNT As String = "SELECT COUNT(*) FROM @table @where @sysactive @and @filter "
#End Region

  ''' <summary>
  ''' Only stores the settings; the commands stay Nothing until Init is called.
  ''' </summary>
  Public Sub New(ByVal table As DataTable, ByVal filterExpr As String, ByVal sortExpr As String, ByVal pageCount As Integer, ByVal rowsInPage As Integer)
    _table = table
    _filterExpr = filterExpr
    _sortExpr = sortExpr
    _pageCount = pageCount
    _rowsInPage = rowsInPage
  End Sub

  ''' <summary>
  ''' Defaults: no sorting, page 1 with one row per page.
  ''' </summary>
  Public Sub New(ByVal table As DataTable, ByVal filterExpr As String)
    Me.New(table, filterExpr, "", 1, 1)
  End Sub

  Public Sub New(ByVal table As DataTable)
    Me.New(table, "")
  End Sub

  ''' <summary>
  ''' Commands are created first, then their parameter collections, and only then the SQL texts,
  ''' because the insert, update and delete texts are built by walking those parameter collections;
  ''' calling Init again replaces all six commands.
  ''' </summary>
  Public Sub Init() Implements IDbCommandInitializer.Init
    _selectCommand = New SqlClient.SqlCommand
    _insertCommand = New SqlClient.SqlCommand
    _updateCommand = New SqlClient.SqlCommand
    _deleteCommand = New SqlClient.SqlCommand
    _selectPageCommand = New SqlClient.SqlCommand
    _selectRowsCountCommand = New SqlClient.SqlCommand

    InitSelectParameters()
    InitInsertParameters()
    InitUpdateParameters()
    InitDeleteParameters()

    CreateSelectQuery()
    CreateSelectPageQuery()
    CreateSelectRowsCountCommand()

    CreateInsertQuery()
    CreateUpdateQuery()
    CreateDeleteQuery()
  End Sub

#Region "Общие процессы"
  ''' <summary>
  ''' A String column becomes NText only when MaxLength is 0 (a DataColumn with no length set
  ''' reports -1, giving NVarChar); Single and Double both become Float, Object becomes Binary, and
  ''' any unlisted type such as Long or Guid becomes BigInt.
  ''' </summary>
  Private Function GetSqlDbType(ByVal column As DataColumn) As SqlDbType
    If column.DataType Is GetType(String) Then
      If column.MaxLength = 0 Then
        Return SqlDbType.NText
      Else
        Return SqlDbType.NVarChar
      End If
    ElseIf column.DataType Is GetType(Integer) Then
      Return SqlDbType.Int
    ElseIf column.DataType Is GetType(Decimal) Then
      Return SqlDbType.Decimal
    ElseIf column.DataType Is GetType(Single) Then
      Return SqlDbType.Float
    ElseIf column.DataType Is GetType([Object]) Then
      Return SqlDbType.Binary
    ElseIf column.DataType Is GetType(System.DateTime) Then
      Return SqlDbType.DateTime
    ElseIf column.DataType Is GetType(System.DateTime) Then
      Return SqlDbType.DateTime
    ElseIf column.DataType Is GetType(Boolean) Then
      Return SqlDbType.Bit
    ElseIf column.DataType Is GetType(Byte()) Then
      Return SqlDbType.VarBinary
    ElseIf column.DataType Is GetType(Double) Then
      Return SqlDbType.Float
    Else
      Return SqlDbType.BigInt
    End If
  End Function

  ''' <summary>
  ''' Fallback size for columns with no positive MaxLength: 1 for Bit, 4 for Int, BigInt, Decimal
  ''' and Float, otherwise 0.
  ''' </summary>
  Private Function GetSizeByType(ByVal type As SqlDbType) As Integer
    If type = SqlDbType.Bit Then
      Return 1
    ElseIf type = SqlDbType.Int OrElse type = SqlDbType.BigInt OrElse type = SqlDbType.Decimal Then
      Return 4
    ElseIf type = SqlDbType.Float Then
      Return 4
    Else
      Return 0
    End If
  End Function

  Protected Overridable Sub InitSelectParameters()

  End Sub
  Protected Overridable Sub InitInsertParameters()
    With DirectCast(InsertCommand, SqlClient.SqlCommand)
      .Parameters.Clear()
      Dim param As SqlClient.SqlParameter, column As DataColumn
      For Each column In Table.Columns
        If column IsNot IdColumn AndAlso Not column.ColumnName.StartsWith("_") Then
          param = .CreateParameter()
          param.ParameterName = "@" + column.ColumnName
          param.SourceColumn = column.ColumnName
          param.Value = column.DefaultValue
          param.SqlDbType = GetSqlDbType(column)
          ' IIf returns Object; a -1 MaxLength becomes 0 here so the fallback below applies.
          param.Size = IIf(column.MaxLength < 0, 0, column.MaxLength)

          If param.Size = 0 Then
            param.Size = GetSizeByType(param.SqlDbType)
          End If
          .Parameters.Add(param)
        End If
      Next
    End With
  End Sub

  Protected Overridable Sub InitUpdateParameters()
    With DirectCast(UpdateCommand, SqlClient.SqlCommand)
      .Parameters.Clear()
      Dim param As SqlClient.SqlParameter, column As DataColumn
      For Each column In Table.Columns
        If Not column.ColumnName.StartsWith("_") Then
          param = .CreateParameter()
          param.ParameterName = "@" + column.ColumnName

          ' The id column is included for the WHERE clause; its parameter reads the row's Original
          ' version so the WHERE matches the key the row was loaded with, while every other column
          ' sends its Current value.
          If column Is IdColumn Then
            param.SourceVersion = DataRowVersion.Original
          Else
            param.SourceVersion = DataRowVersion.Current
          End If

          param.SourceColumn = column.ColumnName
          param.Value = column.DefaultValue
          param.SqlDbType = GetSqlDbType(column)
          param.Size = IIf(column.MaxLength < 0, 0, column.MaxLength)
          If param.Size = 0 Then
            param.Size = GetSizeByType(param.SqlDbType)
          End If
          .Parameters.Add(param)
        End If
      Next
    End With
  End Sub

  Protected Overridable Sub InitDeleteParameters()
    With DirectCast(DeleteCommand, SqlClient.SqlCommand)
      .Parameters.Clear()
      Dim param As SqlClient.SqlParameter, column As DataColumn
      For Each column In Table.Columns
        If Not column Is IdColumn AndAlso Not column.ColumnName.StartsWith("_") AndAlso _
           (column.ColumnName.ToLower().EndsWith(_SYSACTIVE) OrElse column.ColumnName.ToLower().EndsWith(_TS)) Then
        ElseIf column IsNot IdColumn Then
          Continue For
        End If

        param = .CreateParameter()
        param.ParameterName = "@" + column.ColumnName
        param.SourceColumn = column.ColumnName
        If column Is IdColumn Then
          param.SourceVersion = DataRowVersion.Original
        End If
        'определить какие параметры и как вставляются
        If column.ColumnName.ToLower().EndsWith(_SYSACTIVE) Then
          param.Value = 0
        Else
          param.Value = column.DefaultValue
        End If
        param.SqlDbType = GetSqlDbType(column)
        param.Size = IIf(column.MaxLength < 0, 0, column.MaxLength)
        If param.Size = 0 Then
          param.Size = GetSizeByType(param.SqlDbType)
        End If
        .Parameters.Add(param)
      Next
    End With
  End Sub


  ''' <summary>
  ''' Joins each parameter's SourceColumn in collection order with ", "; an empty collection gives
  ''' "".
  ''' </summary>
  Private Function CreateColumns(ByVal parameters As SqlClient.SqlParameterCollection) As String
    Dim resultstr As String = ""
    Dim count As Integer = 0
    For Each param As SqlClient.SqlParameter In parameters
      resultstr += param.SourceColumn
      If count < parameters.Count - 1 Then resultstr += ", "
      count += 1
    Next
    Return resultstr
  End Function

  ''' <summary>
  ''' The separator is decided by position in the whole Columns collection, so trailing "_" columns
  ''' leave a dangling ", " that the last step trims. Example: Id, Name, _x gives "Id, Name, " and
  ''' then "Id, Name".
  ''' </summary>
  Private Function CreateColumns() As String
    Dim resultstr As String = ""
    Dim count As Integer = 0
    For Each column As DataColumn In Table.Columns
      If Not column.ColumnName.StartsWith("_") Then
        resultstr += column.ColumnName
        If count < Table.Columns.Count - 1 Then resultstr += ", "
      End If
      count += 1
    Next
    If resultstr.EndsWith(", ") Then resultstr = resultstr.Remove(resultstr.Length() - 2, 2)
    Return resultstr
  End Function
#End Region


#Region " SELECT, INSERT and DELETE queries creation methods "


  ''' <summary>
  ''' FilterExpr and SortExpr are pasted into the text as given, so they must be valid T-SQL for
  ''' this table; when empty, the WHERE or ORDER BY keyword is dropped too.
  ''' </summary>
  Protected Overridable Sub CreateSelectQuery()
    'Есть процесс
    With DirectCast(SelectCommand, SqlClient.SqlCommand)
      Dim columns As String = ""
      Dim values As String = ""
      Dim count As Integer = 0
      columns = CreateColumns()
      .CommandText = SQL_SELECT
      .CommandText = .CommandText.Replace("@table", Table.TableName)
      .CommandText = .CommandText.Replace("@columns", columns)
      .CommandText = .CommandText.Replace("@where", IIf(FilterExpr <> "", "WHERE " + FilterExpr, ""))
      .CommandText = .CommandText.Replace("@orderby", IIf(SortExpr <> "", "ORDER BY " + SortExpr, ""))
    End With
  End Sub

  ''' <summary>
  ''' Selects only the ids of one page: the TOP RowsInPage ids not among the first (PageCount - 1) *
  ''' RowsInPage ids under the same filter and order. Example: RowsInPage 10 and PageCount 3 give
  ''' "SELECT TOP (10) Id FROM Goods WHERE Id NOT IN ( SELECT TOP ((3 - 1) * 10) Id ...", returning
  ''' rows 21 to 30; SQL Server does the arithmetic.
  ''' </summary>
  Protected Overridable Sub CreateSelectPageQuery()
    Dim select_page As String
    select_page = SQL_PAGE_SELECT
    select_page = select_page.Replace("@rowsinpage", RowsInPage.ToString)
    select_page = select_page.Replace("@pagecount", PageCount.ToString)
    select_page = select_page.Replace("@table", Table.TableName)
    select_page = select_page.Replace("@uniid", IdColumn.ColumnName)
    Dim activeFieldName As String = SysActiveFieldName()

    'Замена лишних where and and
    If activeFieldName = "" And FilterExpr = "" Then
      select_page = select_page.Replace("@where", "")
      select_page = select_page.Replace("@and", "")
    Else
      select_page = select_page.Replace("@where", "WHERE")
      select_page = select_page.Replace("@and", "AND")
    End If

    'Замена второго and и удаление при необходимости
    If activeFieldName <> "" And FilterExpr <> "" Then
      select_page = select_page.Replace("@_and", "AND")
    Else
      select_page = select_page.Replace("@_and", "")
    End If

    'Замена sysactiveFieldName = 1
    If activeFieldName <> "" Then
      select_page = select_page.Replace("@sysactive", activeFieldName + " = 1")
    Else
      select_page = select_page.Replace("@sysactive", "")
    End If

    'Замена FilterExpr
    select_page = select_page.Replace("@filter", IIf(FilterExpr <> "", "(" + FilterExpr + ")", ""))
    ' The id column is always the last sort key, giving rows with equal sort values a fixed order
    ' so the inner and outer TOP agree on page boundaries.
    If SortExpr = "" Then
      select_page = select_page.Replace("@sort", IdColumn.ColumnName)
    Else
      select_page = select_page.Replace("@sort", SortExpr + ", " + IdColumn.ColumnName)
    End If

    DirectCast(SelectPageCommand, SqlClient.SqlCommand).CommandText = select_page

  End Sub

  Protected Overridable Sub CreateSelectRowsCountCommand()
    Dim rows_count As String
    rows_count = SQL_ROWS_COUNT
    rows_count = rows_count.Replace("@table", Table.TableName)

    Dim activeFieldName As String = SysActiveFieldName()
    If activeFieldName = "" And FilterExpr = "" Then
      rows_count = rows_count.Replace("@where", "")
    Else
      rows_count = rows_count.Replace("@where", "WHERE")
    End If

    If activeFieldName <> "" And FilterExpr <> "" Then
      rows_count = rows_count.Replace("@and", "AND")
    Else
      rows_count = rows_count.Replace("@and", "")
    End If

    If activeFieldName <> "" Then
      rows_count = rows_count.Replace("@sysactive", activeFieldName + " = 1")
    Else
      rows_count = rows_count.Replace("@sysactive", "")
    End If

    rows_count = rows_count.Replace("@filter", IIf(FilterExpr <> "", "(" + FilterExpr + ")", ""))

    DirectCast(SelectRowsCountCommand, SqlClient.SqlCommand).CommandText = rows_count

  End Sub

  Protected Overridable Sub CreateInsertQuery()
    'Создание вставки новой записи
    With DirectCast(InsertCommand, SqlClient.SqlCommand)
      Dim columns As String = ""
      Dim values As String = ""
      Dim count As Integer = 0
      columns = CreateColumns(.Parameters)
      count = 0
      For Each param As SqlClient.SqlParameter In .Parameters
        If param.ParameterName.ToLower.EndsWith(_SYSACTIVE) Then
          values += "1"
        ElseIf param.ParameterName.ToLower.EndsWith(_TS) Then
          values += "GETDATE()"
        Else
          values += param.ParameterName
        End If

        If count < .Parameters.Count - 1 Then values += ", "
        count += 1
      Next
      .CommandText = SQL_INSERT
      .CommandText = .CommandText.Replace("@table", Table.TableName)
      .CommandText = .CommandText.Replace("@columns", columns)

      ' The read-back list comes from all non-"_" table columns, so unlike the insert list it
      ' includes the id column.
      columns = CreateColumns()
      .CommandText = .CommandText.Replace("@selectColumns", columns)

      .CommandText = .CommandText.Replace("@values", values)
      .CommandText = .CommandText.Replace("@idName", IdColumn.ColumnName)
    End With
  End Sub

  Protected Overridable Sub CreateUpdateQuery()
    With DirectCast(UpdateCommand, SqlClient.SqlCommand)
      Dim columns As String = ""
      Dim values As String = ""
      Dim count As Integer = 0
      columns = CreateColumns(.Parameters)

      For Each param As SqlClient.SqlParameter In .Parameters
        If param.ParameterName.ToLower.EndsWith(_SYSACTIVE) Then
          values += param.SourceColumn + "=1"
          If count < .Parameters.Count - 1 Then values += ", "
        ElseIf param.ParameterName.ToLower.EndsWith(_TS) Then
          values += param.SourceColumn + "=GETDATE()"
          If count < .Parameters.Count - 1 Then values += ", "
        ElseIf param.SourceColumn <> IdColumn.ColumnName Then
          values += param.SourceColumn + "=" + param.ParameterName
          If count < .Parameters.Count - 1 Then values += ", "
        End If
        count += 1
      Next
      If values.EndsWith(", ") Then values = values.Remove(values.Length() - 2, 2)

      .CommandText = SQL_UPDATE
      .CommandText = .CommandText.Replace("@table", Table.TableName)
      .CommandText = .CommandText.Replace("@parameters", values)
      .CommandText = .CommandText.Replace("@idName", IdColumn.ColumnName)
      ' Both the WHERE and the read-back SELECT use the id parameter, named "@" plus the id column
      ' name.
      .CommandText = .CommandText.Replace("@idValue", "@" + IdColumn.ColumnName)

      .CommandText = .CommandText.Replace("@selectColumns", columns)
    End With
  End Sub

  Protected Overridable Sub CreateDeleteQuery()
    With DirectCast(DeleteCommand, SqlClient.SqlCommand)
      Dim columns As String = ""
      Dim values As String = ""
      Dim sysActiveHasParameter As Boolean = False
      Dim count As Integer = 0
      columns = CreateColumns()
      For Each param As SqlClient.SqlParameter In DeleteCommand.Parameters
        If param.ParameterName.ToLower().EndsWith(_SYSACTIVE) Then
          sysActiveHasParameter = True
          values += param.SourceColumn + "=" + CType(param.Value, String)

        ElseIf param.ParameterName.ToLower.EndsWith(_TS) Then
          values += param.SourceColumn + "=GETDATE()"
        ElseIf param.SourceColumn <> IdColumn.ColumnName Then
          values += param.SourceColumn + "=" + param.ParameterName
        End If
        ' No separator follows the id parameter, which contributes no SET entry.
        If count < .Parameters.Count - 1 AndAlso param.SourceColumn <> IdColumn.ColumnName Then
          values += ", "
        End If
        count += 1
      Next
      If values.EndsWith(", ") Then values = values.Remove(values.Length() - 2, 2)

      DeleteCommand.CommandText = IIf(sysActiveHasParameter, SQL_LOGICAL_DELETE, SQL_DELETE)
      DeleteCommand.CommandText = DeleteCommand.CommandText.Replace("@table", Table.TableName)
      DeleteCommand.CommandText = DeleteCommand.CommandText.Replace("@parameters", values)
      DeleteCommand.CommandText = DeleteCommand.CommandText.Replace("@idName", IdColumn.ColumnName)
      DeleteCommand.CommandText = DeleteCommand.CommandText.Replace("@selectColumns", columns)
      DeleteCommand.CommandText = DeleteCommand.CommandText.Replace("@idValue", "@" + IdColumn.ColumnName)
    End With
  End Sub
#End Region

  ''' <summary>
  ''' The copy shares the same DataTable object and settings but has no commands until its own Init
  ''' is called.
  ''' </summary>
  Public Function Clone() As Object Implements System.ICloneable.Clone
    Return New SqlCommandInitializer(Table, FilterExpr, SortExpr, PageCount, RowsInPage)
  End Function

  ''' <summary>
  ''' Returns the last column whose lowercased name ends in _sysactive, or "" if none; unlike the
  ''' parameter builders it does not skip "_"-prefixed names.
  ''' </summary>
  Protected Overridable Function SysActiveFieldName() As String
    Dim field_name As String = ""
    For Each column As DataColumn In Table.Columns
      If column.ColumnName.ToLower.EndsWith(_SYSACTIVE) Then
        field_name = column.ColumnName
      End If
    Next
    Return field_name
  End Function

#Region " IDbCommandInitializer Members "
  Private _selectCommand As IDbCommand
  Public ReadOnly Property SelectCommand() As IDbCommand Implements IDbCommandInitializer.SelectCommand
    Get
      Return _selectCommand
    End Get
  End Property

  Private _selectPageCommand As IDbCommand
  Public ReadOnly Property SelectPageCommand() As IDbCommand Implements IDbCommandInitializer.SelectPageCommand
    Get
      Return _selectPageCommand
    End Get
  End Property

  Private _selectRowsCountCommand As IDbCommand
  Public ReadOnly Property SelectRowsCountCommand() As IDbCommand Implements IDbCommandInitializer.SelectRowsCountCommand
    Get
      Return _selectRowsCountCommand
    End Get
  End Property

  Private _insertCommand As IDbCommand
  Public ReadOnly Property InsertCommand() As IDbCommand Implements IDbCommandInitializer.InsertCommand
    Get
      Return _insertCommand
    End Get
  End Property

  Private _updateCommand As IDbCommand
  Public ReadOnly Property UpdateCommand() As IDbCommand Implements IDbCommandInitializer.UpdateCommand
    Get
      Return _updateCommand
    End Get
  End Property

  Private _deleteCommand As IDbCommand
  Public ReadOnly Property DeleteCommand() As IDbCommand Implements IDbCommandInitializer.DeleteCommand
    Get
      Return _deleteCommand
    End Get
  End Property

  Private _table As DataTable
  ''' <summary>
  ''' Changing Table or the other settings after Init does not rebuild the commands; Init must run
  ''' again.
  ''' </summary>
  Public Property Table() As System.Data.DataTable Implements IDbCommandInitializer.Table
    Get
      Return _table
    End Get
    Set(ByVal Value As System.Data.DataTable)
      _table = Value
    End Set
  End Property

  ''' <summary>
  ''' Searched on every access: the first column that is both Unique and AutoIncrement, or Nothing.
  ''' The query builders read its ColumnName, so Init needs such a column.
  ''' </summary>
  Public ReadOnly Property IdColumn() As DataColumn Implements IDbCommandInitializer.IdColumn
    Get
      Dim dc As DataColumn
      For Each dc In Table.Columns
        If dc.Unique AndAlso dc.AutoIncrement Then
          Return dc
        End If
      Next
      Return Nothing
    End Get
  End Property

  Private _filterExpr As String
  Public Property FilterExpr() As String Implements IDbCommandInitializer.FilterExpr
    Get
      Return _filterExpr
    End Get
    Set(ByVal Value As String)
      _filterExpr = Value
    End Set
  End Property

  Private _sortExpr As String
  Public Property SortExpr() As String Implements IDbCommandInitializer.SortExpr
    Get
      Return _sortExpr
    End Get
    Set(ByVal Value As String)
      _sortExpr = Value
    End Set
  End Property

  ''' <summary>
  ''' Written into the paged query as a number: the TOP size of each page.
  ''' </summary>
  Private _rowsInPage As Integer
  Public Property RowsInPage() As Integer Implements IDbCommandInitializer.RowsInPage
    Get
      Return _rowsInPage
    End Get
    Set(ByVal Value As Integer)
      _rowsInPage = Value
    End Set
  End Property

  ''' <summary>
  ''' Acts as the 1-based number of the page to fetch; page 1 makes the inner query TOP (0), so
  ''' nothing is excluded.
  ''' </summary>
  Private _pageCount As Integer
  Public Property PageCount() As Integer Implements IDbCommandInitializer.PageCount
    Get
      Return _pageCount
    End Get
    Set(ByVal Value As Integer)
      _pageCount = Value
    End Set
  End Property
#End Region
End Class
