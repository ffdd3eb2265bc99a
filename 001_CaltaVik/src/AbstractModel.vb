Imports System.Collections.Specialized

''' <summary>
''' Data model that keeps one DataTable behind a DataView with a forward cursor. It loads the table
''' through a main adapter, a separate filter adapter, or paged queries from an
''' IDbCommandInitializer, and saves it with its child models inside a transaction. Save writes this
''' table, copies parent ids into child foreign keys through the _OriginalId column, then saves each
''' child; committing or rolling back is left to the caller. With ShareTransaction set, the model
''' uses the caller's connection and one Shared transaction; otherwise it uses its own connection
''' and transaction.
''' </summary>
Public MustInherit Class AbstractModel
    Inherits Observerable
    Implements ICommand

    ''' <summary>
    ''' Vrací Types.Office.UniId pro kancelář,
    ''' které odpovídá office_TechId IdentityId
    ''' </summary>
    Private Const SQL_GET_OFFICE_UNIID As String = _
        "SELECT office_UniId FROM istOffice WHERE office_SysActive=1 AND office_TechId=@office_TechId"
    Private Const SQL_GET_IDENTITY As String = _
        "SELECT ISNULL(@@IDENTITY,0)"
    ''' <summary>
    ''' Names an extra integer column that Init adds with default 0. It holds each row's id as it
    ''' was before the last Save, and SetForeignKeys matches child foreign keys against it.
    ''' </summary>
    Private Const ORIGINAL_ID As String = "_OriginalId"
    Private Const SQL_PAGING_FILTER_PATTERN As String = "@uniid_name IN (@uniid_list)"

#Region "Promìnné instance"
    Protected Connection As System.Data.SqlClient.SqlConnection
    Protected DS As DataSet
    Protected result As Object
    ''' <summary>
    ''' Index into dv of the current row; -1 means before the first row, and only MoveBeforeFirst
    ''' and MoveNext change it.
    ''' </summary>
    Private _cursor As Integer
    Protected dv As DataView
    Private _dataAdapter As SqlClient.SqlDataAdapter
    Private _officeTechId As Integer
    Private _userUniId As Integer
    Private _userTechId As Integer
    ''' <summary>
    ''' Row added by Create; while set, CurrentRow returns it instead of the cursor row. Init, Save,
    ''' Revert, Commit and Rollback reset it.
    ''' </summary>
    Private createdRow As DataRow
    Private _filterDataAdapter As SqlClient.SqlDataAdapter
    ''' <summary>
    ''' Decides whether the parameterless FilteredLoad turns the filter parameters into a WHERE
    ''' clause; the constructor sets it to True.
    ''' </summary>
    Private _generateWhereForFilter As Boolean

#End Region

#Region "Sdílené promìnné"


    ''' <summary>
    ''' Because this field is Shared, there is one value for every AbstractModel instance. Any model
    ''' with ShareTransaction set reads and replaces the same transaction, and clearing it in one
    ''' model clears it for all of them.
    ''' </summary>
    Private Shared _sharedTransaction As SqlClient.SqlTransaction
    Private _dbCommandInitializer As IDbCommandInitializer = Nothing
    ''' <summary>
    ''' Maps each child AbstractModel (key) to its ChildMapping (value), which gives the id and
    ''' foreign key column names used by SetForeignKeys and SetOriginalIds.
    ''' </summary>
    Private _children As HybridDictionary = New HybridDictionary
    'Sdìlená + lokální transakce
    Private _shareTransaction As Boolean

#End Region

#Region "Privátní promìnné"

    Private _transaction As SqlClient.SqlTransaction
    Private _generateSqlCommands As Boolean

    'Strankovani
    Private _pageCount As Integer
    ''' <summary>
    ''' Page size used by the paging methods; _pageCount above is the current page number, counted
    ''' from 1.
    ''' </summary>
    Private _rowsInPage As Integer
    ''' <summary>
    ''' Zero-based position of the current row within the loaded page. It is tracked apart from
    ''' Cursor, which each page load resets to -1.
    ''' </summary>
    Private _actualRowNumberOnPage As Integer
#End Region

#Region "Properties"

    Public Property ShareTransaction() As Boolean
        Get
            Return _shareTransaction
        End Get
        Set(ByVal Value As Boolean)
            _shareTransaction = Value
        End Set
    End Property

    ''' <summary>
    ''' Vrací/Naplòuje hlavní datovou tabulku
    ''' </summary>
    Public Property Table() As DataTable
        Get
            ' dv.Table is Nothing until a subclass assigns a table here; Init, Load, Create and
            ' the FilteredLoad overloads all need it set.
            Return dv.Table
        End Get
        Set(ByVal Value As DataTable)
            dv.Table = Value
        End Set
    End Property

    Public ReadOnly Property Transaction() As SqlClient.SqlTransaction
        Get
            ' The field returned follows ShareTransaction at the moment of the call, so changing
            ' ShareTransaction while a transaction is open exposes the other field.
            If Me.ShareTransaction Then
                Return _sharedTransaction
            Else
                Return _transaction
            End If
        End Get
    End Property

    Property SortExpr() As String
        Get
            If dv.Table Is Nothing Then
                Return ""
            Else
                Return dv.Sort
            End If
        End Get
        Set(ByVal Value As String)
            If Not (dv.Table Is Nothing) Then
                dv.Sort = Value
            End If
        End Set
    End Property

    Property FilterExpr() As String
        Get
            If dv.Table Is Nothing Then
                Return ""
            Else
                Return dv.RowFilter
            End If
        End Get
        Set(ByVal Value As String)
            If Not (dv.Table Is Nothing) Then
                dv.RowFilter = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The constructor sets this to False. Init builds insert, update and delete commands with a
    ''' SqlCommandBuilder only when it is True and no DbCommandInitializer is set.
    ''' </summary>
    Protected Property GenerateSqlCommands() As Boolean
        Get
            Return _generateSqlCommands
        End Get
        Set(ByVal Value As Boolean)
            _generateSqlCommands = Value
        End Set
    End Property


    Protected Property GenerateWhereForFilter() As Boolean
        Get
            Return _generateWhereForFilter
        End Get
        Set(ByVal Value As Boolean)
            _generateWhereForFilter = Value
        End Set
    End Property
    Protected ReadOnly Property DataAdapter() As SqlClient.SqlDataAdapter
        Get
            Return _dataAdapter
        End Get
    End Property
    Protected ReadOnly Property FilterDataAdapter() As SqlClient.SqlDataAdapter
        Get
            Return _filterDataAdapter
        End Get
    End Property
    ''' <summary>
    ''' Vrací aktuální øádek
    ''' </summary>
    Public ReadOnly Property CurrentRow() As DataRow
        Get
            ' Returns the row from Create first; otherwise the view row at Cursor, or Nothing
            ' while the cursor is at -1 or the view is empty.
            If Not (createdRow Is Nothing) Then
                Return createdRow
            ElseIf dv.Count > 0 AndAlso Me.Cursor >= 0 Then
                Return dv(Me.Cursor).Row
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Vrací poèet záznamù v tabulce
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            If dv.Count > 0 Then
                Return dv.Count
            Else
                Return 0
            End If
        End Get
    End Property
    Protected ReadOnly Property OfficeTechId() As Integer
        Get
            Return _officeTechId
        End Get
    End Property
    Protected ReadOnly Property OfficeUniId() As Integer
        Get
            ' Runs a query on each read. The @office_TechId placeholder is replaced with the id as
            ' text, so office tech id 12 gives "... AND office_TechId=12".
            Dim cmd As String = SQL_GET_OFFICE_UNIID
            cmd = cmd.Replace("@office_TechId", CStr(_officeTechId))
            Return CInt(ExecuteScalar(cmd, Me.Connection, False))
        End Get
    End Property
    Protected ReadOnly Property UserUniId() As Integer
        Get
            Return _userUniId
        End Get
    End Property
    Protected ReadOnly Property UserTechId() As Integer
        Get
            Return _userTechId
        End Get
    End Property
    ''' <summary>
    ''' Naplní parametry mdelu
    ''' </summary>
    Public ReadOnly Property Filters() As SqlClient.SqlParameterCollection
        Get
            ' The parameterless FilteredLoad turns each parameter here into a "column=@column"
            ' condition, so parameter names must be column names prefixed with @.
            Return Me.FilterDataAdapter.SelectCommand.Parameters
        End Get
    End Property
    Public ReadOnly Property Cursor() As Integer

        Get
            Return _cursor
        End Get

    End Property
    ''' <summary>
    ''' When set, Init takes all four adapter commands from it. FilteredLoad(String), SetPosition
    ''' and the paging helpers use it without a Nothing check, so they need it set.
    ''' </summary>
    Public Property DbCommandInitializer() As IDbCommandInitializer
        Get
            Return _dbCommandInitializer
        End Get
        Set(ByVal Value As IDbCommandInitializer)
            _dbCommandInitializer = Value
        End Set
    End Property
    Protected ReadOnly Property Children() As HybridDictionary
        Get
            Return _children
        End Get
    End Property
    ''' <summary>
    ''' Poèet øádkù na stránce
    ''' </summary>
    Public Property RowsInPage() As Integer
        Get
            ' Must be above zero before SetPosition is used, because LastPageNumber divides the
            ' row count by it.
            Return _rowsInPage
        End Get
        Set(ByVal Value As Integer)
            _rowsInPage = Value
        End Set
    End Property
    Public ReadOnly Property ActualRowNumberOnPage() As Integer
        Get
            Return _actualRowNumberOnPage
        End Get
    End Property

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Konstruktor s parametry
    ''' </summary>
    ''' <param name="Connection"></param>
    Public Sub New(ByVal Connection As SqlClient.SqlConnection)
        Me.New(Connection, 0, 0, 0)
    End Sub


    ''' <summary>
    ''' Konstruktor s parametry
    ''' </summary>
    ''' <param name="connection">Za každých okolností by mìl být PØENÁŠEN
    ''' connection parametr</param>
    ''' <param name="officeTechId">Parametr, který øíká, ve kterém kvìtinkáøství je
    ''' tuerent</param>
    ''' <param name="userUniId">Uživatel</param>
    Public Sub New(ByVal connection As System.Data.SqlClient.SqlConnection, ByVal officeTechId As Integer, ByVal userUniId As Integer, ByVal userTechId As Integer, ByVal shareTransaction As Boolean)
        ' Assigned first because CreateConnection reads ShareTransaction to decide whether to
        ' reuse the given connection.
        _shareTransaction = shareTransaction
        ' A shared model uses the given connection object. Otherwise a new connection with the
        ' same connection string is created, so this model's transactions are independent of the
        ' caller's.
        Me.Connection = CreateConnection(connection)
        Me.dv = New DataView
        _dataAdapter = New SqlClient.SqlDataAdapter
        _officeTechId = officeTechId
        _userUniId = userUniId
        _userTechId = userTechId
        _generateWhereForFilter = True

        Me.DataAdapter.SelectCommand = Me.Connection.CreateCommand()

        Me.DataAdapter.SelectCommand.Connection = Me.Connection
        ' The filter adapter gets its own select command, so FilteredLoad can change its text and
        ' parameters without touching the main select.
        _filterDataAdapter = New SqlClient.SqlDataAdapter

        Me.FilterDataAdapter.SelectCommand = Me.Connection.CreateCommand()
        Me.FilterDataAdapter.SelectCommand.Connection = Me.Connection

        Me.GenerateSqlCommands = False
    End Sub

    Public Sub New(ByVal connection As System.Data.SqlClient.SqlConnection, ByVal officeTechId As Integer, ByVal userUniId As Integer, ByVal userTechId As Integer)
        Me.New(connection, officeTechId, userUniId, userTechId, True)
    End Sub

    Public Overridable Sub Init()
        ' Needs Table to be assigned already; the rows are cleared and the view is rebound to the
        ' same table.
        Me.Table.Clear()
        Me.dv.Table = Me.Table
        ' The Contains check lets Init run more than once without adding a duplicate column; the
        ' default 0 stays until SetOriginalIds writes real ids.
        If Not (Me.Table.Columns.Contains(ORIGINAL_ID)) Then
            Me.Table.Columns.Add(ORIGINAL_ID, GetType(Integer))
            Me.Table.Columns(ORIGINAL_ID).DefaultValue = 0
        End If
        Me.MoveBeforeFirst()

        If GenerateSqlCommands And Me.DbCommandInitializer Is Nothing Then
            'Create SqlCommandBuilder and it auto initialises SqlCommands
            Dim cb As System.Data.SqlClient.SqlCommandBuilder
            ' The builder derives the insert, update and delete statements from the adapter's
            ' SelectCommand, so its text must be set before Init.
            cb = New System.Data.SqlClient.SqlCommandBuilder(Me.DataAdapter)

            Me.DataAdapter.InsertCommand = cb.GetInsertCommand

            Me.DataAdapter.UpdateCommand = cb.GetUpdateCommand
            Me.DataAdapter.DeleteCommand = cb.GetDeleteCommand()

        ElseIf Not Me.DbCommandInitializer Is Nothing Then
            ' The initializer is given this model's table before its own Init; the commands it
            ' returns are then rebound to this model's connection.
            Me.DbCommandInitializer.Table = Me.Table
            Me.DbCommandInitializer.Init()
            Me.DataAdapter.SelectCommand = DbCommandInitializer.SelectCommand
            Me.DataAdapter.InsertCommand = Me.DbCommandInitializer.InsertCommand
            Me.DataAdapter.UpdateCommand = Me.DbCommandInitializer.UpdateCommand
            Me.DataAdapter.DeleteCommand = Me.DbCommandInitializer.DeleteCommand
            Me.DataAdapter.SelectCommand.Connection = Connection
            Me.DataAdapter.InsertCommand.Connection = Connection
            Me.DataAdapter.UpdateCommand.Connection = Connection
            Me.DataAdapter.DeleteCommand.Connection = Connection
            ' Each command's timeout is set to the connection's timeout in seconds; a connection
            ' timeout of 15 lets each command run for up to 15 seconds.
            Me.DataAdapter.SelectCommand.CommandTimeout = Connection.ConnectionTimeout
            Me.DataAdapter.InsertCommand.CommandTimeout = Connection.ConnectionTimeout
            Me.DataAdapter.UpdateCommand.CommandTimeout = Connection.ConnectionTimeout
            Me.DataAdapter.DeleteCommand.CommandTimeout = Connection.ConnectionTimeout
        End If
        createdRow = Nothing
    End Sub


    Public Overridable Sub Create()
        ' EndEdit commits the new row into the table at once, so it becomes an Added row that the
        ' next Save inserts. createdRow makes it CurrentRow regardless of the cursor.
        Dim newRowView As DataRowView = Me.dv.AddNew
        newRowView.EndEdit()
        createdRow = newRowView.Row
    End Sub


    Public Overridable Sub Load()
        Me.Table.Clear()
        Me.DataAdapter.Fill(Me.Table)
        Me.dv.Table = Me.Table
        Me.dv.Sort = Me.SortExpr
        ' Leaves the cursor at -1; callers step onto the first row with MoveNext.
        Me.MoveBeforeFirst()
    End Sub


    Public Overridable Sub FilteredLoad()

        Me.Table.Clear()
        Dim cmd As String
        Dim pars As String = " WHERE "

        Dim param As SqlClient.SqlParameter
        ' With filter parameters @a and @b the loop gives " WHERE a=@a AND b=@b AND ". Substring
        ' then cuts the last five characters (" AND" plus one), leaving " WHERE a=@a AND b=@b".
        ' With no parameters, or with GenerateWhereForFilter False, there is no WHERE at all.
        If Me.GenerateWhereForFilter Then
            For Each param In Me.FilterDataAdapter.SelectCommand.Parameters
                pars &= param.ParameterName.Replace("@", "") & "=" & param.ParameterName & " AND "
            Next
            If Me.FilterDataAdapter.SelectCommand.Parameters.Count > 0 Then
                pars = pars.Substring(0, pars.Length - " AND".Length - 1)
            Else
                pars = ""
            End If
        Else
            pars = ""
        End If

        ' The original text is kept and restored after Fill, so repeated calls do not pile WHERE
        ' clauses onto the command; an empty filter command borrows the main select text.
        cmd = Me.FilterDataAdapter.SelectCommand.CommandText
        If Me.FilterDataAdapter.SelectCommand.CommandText = "" Then
            Me.FilterDataAdapter.SelectCommand.CommandText = _
            Me.DataAdapter.SelectCommand.CommandText & pars
        Else
            Me.FilterDataAdapter.SelectCommand.CommandText &= pars
        End If

        ' A command on a connection with a pending transaction must carry that transaction, so the
        ' current one is attached before Fill.
        Me.FilterDataAdapter.SelectCommand.Transaction = Me.Transaction
        Me.FilterDataAdapter.Fill(Me.Table)
        Me.dv.Table = Me.Table
        Me.FilterDataAdapter.SelectCommand.CommandText = cmd
        Me.MoveBeforeFirst()

    End Sub


    Public Overridable Sub FilteredLoad(ByVal filterExpr As String, ByVal sortExpr As String, ByVal columns As ArrayList)

        Dim cmd As String
        Dim columnList As String
        Dim i As Integer
        Dim column As String


        If Not (Me.FilterDataAdapter.SelectCommand Is Nothing) Then
            cmd = Me.FilterDataAdapter.SelectCommand.CommandText

            If Me.FilterDataAdapter.SelectCommand.CommandType = CommandType.Text Then
                ' Columns are joined with ", ", so Name and City give "Name, City"; no list gives
                ' "*".
                If columns Is Nothing OrElse columns.Count = 0 Then
                    columnList = "*"
                Else
                    i = 0
                    For Each column In columns
                        columnList &= column
                        i = i + 1
                        If i < columns.Count Then
                            columnList &= ", "
                        End If
                    Next
                End If
                Me.FilterDataAdapter.SelectCommand.CommandText = Me.FilterDataAdapter.SelectCommand.CommandText.Replace("@columns", columnList)
                Me.FilterDataAdapter.SelectCommand.CommandText = Me.FilterDataAdapter.SelectCommand.CommandText.Replace("@filters", filterExpr)
                Me.FilterDataAdapter.SelectCommand.CommandText = Me.FilterDataAdapter.SelectCommand.CommandText.Replace("@sort", sortExpr)
                ' An empty filter or sort removes the keyword before it, but this step upper-cases
                ' the whole command text. For example, "select @columns from T where @filters
                ' order by @sort" with no filter and sort Name becomes "SELECT * FROM T  ORDER BY
                ' NAME".
                If filterExpr Is Nothing OrElse filterExpr = "" Then
                    Me.FilterDataAdapter.SelectCommand.CommandText = Me.FilterDataAdapter.SelectCommand.CommandText.ToUpper.Replace("WHERE ", "")
                End If
                If sortExpr Is Nothing OrElse sortExpr = "" Then
                    Me.FilterDataAdapter.SelectCommand.CommandText = Me.FilterDataAdapter.SelectCommand.CommandText.ToUpper.Replace("ORDER BY ", "")
                End If
            ElseIf Me.FilterDataAdapter.SelectCommand.CommandType = CommandType.StoredProcedure Then
                ' For a stored procedure the three values are passed as parameters instead,
                ' replacing any parameters already on the command.
                Me.FilterDataAdapter.SelectCommand.Parameters.Clear()
                Me.FilterDataAdapter.SelectCommand.Parameters.Add("@columns", CObj(If(columns Is Nothing OrElse columns.Count = 0, "*", String.Join(", ", columns.ToArray()))))
                Me.FilterDataAdapter.SelectCommand.Parameters.Add("@filters", CObj(filterExpr))
                Me.FilterDataAdapter.SelectCommand.Parameters.Add("@sort", CObj(sortExpr))
            End If
            Me.Table.Clear()
            Me.FilterDataAdapter.SelectCommand.Transaction = Me.Transaction
            Me.FilterDataAdapter.Fill(Me.Table)
            Me.dv.Table = Me.Table
            Me.FilterDataAdapter.SelectCommand.CommandText = cmd
            Me.MoveBeforeFirst()
        End If
    End Sub
    'Filtrovaný load pomocí generování Where
    Public Overridable Sub FilteredLoad(ByVal filterExpr As String)

        ' The initializer builds a select with this filter. That command replaces the filter
        ' adapter's own only for this Fill and is put back in Finally. The table is not cleared
        ' first, so callers such as LoadPage clear it themselves; the initializer keeps the new
        ' FilterExpr afterwards.
        Me.DbCommandInitializer.FilterExpr = filterExpr
        Me.DbCommandInitializer.Init()
        Dim cmd As SqlClient.SqlCommand
        cmd = Me.FilterDataAdapter.SelectCommand
        Me.FilterDataAdapter.SelectCommand = Me.DbCommandInitializer.SelectCommand
        Me.FilterDataAdapter.SelectCommand.Connection = Me.Connection
        Me.FilterDataAdapter.SelectCommand.Transaction = Me.Transaction
        Me.FilterDataAdapter.SelectCommand.CommandTimeout = Me.Connection.ConnectionTimeout
        Try
            Me.FilterDataAdapter.Fill(Me.Table)
            Me.dv.Table = Me.Table
        Catch ex As SqlClient.SqlException
            ' A transaction whose Connection is Nothing has already been completed; a live one is
            ' rolled back before the SqlException is rethrown.
            If Not (Me.Transaction Is Nothing) AndAlso Not (Me.Transaction.Connection Is Nothing) Then
                Me.Transaction.Rollback()
            End If
            Throw
        Finally
            Me.FilterDataAdapter.SelectCommand = cmd
            Me.MoveBeforeFirst()
        End Try

    End Sub


    Public Overridable Sub Save()
        'Original data should not be changed from user interface
        'only by Save command or Revert command
        'For record set new Original Values from actual data
        Me.SetOriginalIds()
        ' Passing the current transaction reuses it when one is open, such as a shared one a
        ' parent model started; otherwise the connection is opened if closed and a new
        ' Serializable transaction begins. Save never commits, so the caller must finish with
        ' Commit or Rollback.
        Me.BeginTransaction(Me.Transaction)
        Try
            Me.DataAdapter.Update(Me.Table)
        Catch ex As SqlClient.SqlException
            ' Rolled back and rethrown, so no children are saved after an SQL error.
            Me.Transaction.Rollback()
            Throw
        Finally
            createdRow = Nothing
        End Try
        'Please note that the order is important
        'Children must be saved before SaveExternalDependencies
        ' of descendants that use children data
        Me.SetForeignKeys()
        ' Each child Save repeats this whole sequence, so grandchildren are saved recursively and
        ' shared children join the same transaction.
        Me.SaveChildren()
        ' Run again so _OriginalId holds the ids as saved, ready for the next Save.
        Me.SetOriginalIds()
    End Sub


    ''' <summary>
    ''' Revert all changes in logical data client
    ''' </summary>
    Public Overridable Sub Revert()
        ' RejectChanges returns every row to its state at the last AcceptChanges, which a
        ' successful Update performs; rows added since then are dropped and edits are undone.
        Me.Table.RejectChanges()
        createdRow = Nothing
    End Sub

    Public Sub BeginTransaction()
        BeginTransaction(Nothing)
    End Sub


    Public Sub BeginTransaction(ByVal transaction As SqlClient.SqlTransaction)
        If transaction Is Nothing Then
            ' Only a closed connection is opened, so an already open shared connection is reused.
            If Me.Connection.State = System.Data.ConnectionState.Closed Then
                Me.Connection.Open()
            End If
            If Me.ShareTransaction Then
                _sharedTransaction = Me.Connection.BeginTransaction(IsolationLevel.Serializable, "Save")
            Else
                _transaction = Me.Connection.BeginTransaction(IsolationLevel.Serializable, "Save")
            End If

        Else
            If Me.ShareTransaction Then
                _sharedTransaction = transaction
            Else
                _transaction = transaction
            End If
        End If
        ' Every existing command of both adapters gets the transaction, since commands on a
        ' connection with a pending transaction must carry it. Other models sharing the
        ' transaction pick it up only when they call BeginTransaction themselves.
        If Not Me.DataAdapter.InsertCommand Is Nothing Then
            Me.DataAdapter.InsertCommand.Transaction = Me.Transaction
        End If
        If Not Me.DataAdapter.UpdateCommand Is Nothing Then
            Me.DataAdapter.UpdateCommand.Transaction = Me.Transaction
        End If
        If Not Me.DataAdapter.DeleteCommand Is Nothing Then
            Me.DataAdapter.DeleteCommand.Transaction = Me.Transaction
        End If
        If Not Me.DataAdapter.SelectCommand Is Nothing Then
            Me.DataAdapter.SelectCommand.Transaction = Me.Transaction
        End If

        If Not Me.FilterDataAdapter.SelectCommand Is Nothing Then
            Me.FilterDataAdapter.SelectCommand.Transaction = Me.Transaction
        End If

    End Sub


    Public Sub Commit()
        ' Commits, disposes and clears the transaction field (for shared models, for all of them);
        ' the connection stays open.
        Me.Transaction.Commit()

        Me.Transaction.Dispose()
        Me.ClearTransaction()
        createdRow = Nothing
    End Sub


    Public Sub Rollback()
        'Save has already rolled back after an SQL error
        If Not (Me.Transaction.Connection Is Nothing) Then Me.Transaction.Rollback()

        Me.Transaction.Dispose()
        Me.ClearTransaction()
        createdRow = Nothing
    End Sub

    Private Sub ClearTransaction()
        If Me.ShareTransaction Then
            _sharedTransaction = Nothing
        Else
            _transaction = Nothing
        End If
    End Sub
    'Presune kurzor na prekzne misto pred prvni zaznream
    Public Function MoveBeforeFirst() As Boolean
        _cursor = -1
        If dv.Count > 0 Then
            Return True
        End If
        Return False
    End Function

    Public Function MoveNext() As Boolean
        ' Advances only while a row follows: with 3 rows the cursor goes -1, 0, 1, 2, and the
        ' fourth call returns False. FillProperties runs after each move, and a set createdRow
        ' still takes precedence in CurrentRow.
        If (_cursor < dv.Count - 1) Then
            _cursor = _cursor + 1
            Me.FillProperties()
            Return True
        Else
            Return False
        End If

    End Function
    Public Function HasNext() As Boolean
        If (_cursor < dv.Count - 1) Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function IsFirst() As Boolean
        If dv.Count > 0 AndAlso Me._cursor = 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Hook called after each successful MoveNext with Cursor already on the new row; the base does
    ''' nothing.
    ''' </summary>
    Protected Overridable Sub FillProperties()

    End Sub

#End Region

#Region "Protected pomocné metody"
    'Nastavene hodnot ID rodicovskeho DataTable 
    Protected Sub SetForeignKeys(ByVal childTable As DataTable, ByVal idName As String, ByVal foreignKeyName As String)
        Dim changedRow As DataRow
        Dim parentRows() As DataRow
        ' Each current child row whose foreign key equals a parent row's _OriginalId gets that
        ' parent's id. A child key of -1, with a parent whose _OriginalId is -1 and whose id
        ' column now holds 57, is set to 57. Unmatched rows keep their value, and the first match
        ' is used.
        For Each changedRow In childTable.Select("", "", DataViewRowState.CurrentRows)
            parentRows = Me.Table.Select(ORIGINAL_ID & "=" & changedRow(foreignKeyName), "", DataViewRowState.CurrentRows)
            If parentRows.Length > 0 Then
                changedRow.BeginEdit()
                changedRow(foreignKeyName) = CInt(parentRows(0)(idName))
                changedRow.EndEdit()
            End If
        Next
    End Sub

    Private Sub SetOriginalIds()

        ' Skipped without children. The id column name comes from whichever ChildMapping the
        ' enumerator yields first and is used for every row; deleted rows are left out by
        ' CurrentRows.
        If Children.Count > 0 Then
            Dim row As DataRow
            Dim rows() As DataRow

            rows = Me.Table.Select("", "", DataViewRowState.CurrentRows)
            If rows.Length > 0 Then
                Dim childrenEnum As IDictionaryEnumerator = Me.Children.GetEnumerator()
                childrenEnum.MoveNext()
                For Each row In rows
                    row.BeginEdit()
                    row(ORIGINAL_ID) = row(CType(childrenEnum.Value, ChildMapping).IdName)
                    row.EndEdit()
                Next
            End If
        End If
    End Sub
    Private Sub SetForeignKeys()
        Dim ch As AbstractModel
        Dim mapping As ChildMapping
        ' Runs after this table is updated, so parent rows already carry their saved ids when each
        ' child's table is matched with its mapping.
        For Each ch In Children.Keys
            mapping = CType(Me.Children(ch), ChildMapping)
            Me.SetForeignKeys(ch.Table, mapping.IdName, mapping.ForeignKeyName)
        Next
    End Sub
    'Uloží data a potomky
    Private Sub SaveChildren()
        Dim ch As AbstractModel
        For Each ch In Me.Children.Keys
            ch.Save()
        Next
    End Sub
    'How Boolean switch is sharing transaction, connection is returned either connection or new Connection
    Private Function CreateConnection(ByVal connection As SqlClient.SqlConnection) As SqlClient.SqlConnection
        If Me.ShareTransaction Then
            Return connection
        Else
            Return New SqlClient.SqlConnection(connection.ConnectionString)
        End If
    End Function

    Public Sub SetPosition(ByVal pos As EPosition)
        ' Each call first runs the count query; with no matching rows nothing moves.
        If Me.GetRowsCount > 0 Then
            Select Case pos
                Case EPosition._First
                    Me._pageCount = 1
                    Me.LoadPage(Me._pageCount, pos)
                ' At the first row of a page, _Previous loads the previous page positioned on its
                ' last row, and does nothing on page 1; elsewhere it steps back one row within the
                ' page.
                Case EPosition._Previous
                    'IF ACTUAL ROW IS FIRST ACTUAL ROW
                    If Me._actualRowNumberOnPage = 0 Then
                        'IF NOT FIRST PAGE
                        If Me._pageCount > 1 Then
                            Me._pageCount = Me._pageCount - 1
                            Me.LoadPage(Me._pageCount, pos)
                        End If
                    Else
                        Me._actualRowNumberOnPage = Me._actualRowNumberOnPage - 1
                    End If
                ' At the last row of a full page, _Next loads the next page at its first row when
                ' one exists; otherwise it steps forward only within the rows actually loaded.
                Case EPosition._Next
                    If Me._actualRowNumberOnPage = Me._rowsInPage - 1 Then
                        If Me._pageCount < Me.LastPageNumber Then
                            Me._pageCount = Me._pageCount + 1
                            Me.LoadPage(Me._pageCount, pos)
                        End If
                    ElseIf Me._actualRowNumberOnPage < Me.Table.Rows.Count - 1 Then
                        Me._actualRowNumberOnPage = Me._actualRowNumberOnPage + 1
                    End If
                Case EPosition._Last
                    ' With 25 rows and 10 per page the last page is 3, which LoadPage opens on its
                    ' fifth row, index 4.
                    Me._pageCount = Me.LastPageNumber()
                    Me.LoadPage(Me._pageCount, pos)
            End Select
        End If
    End Sub
    Private Sub LoadPage(ByVal pagecount As Integer, ByVal pos As EPosition)
        ' The page number, page size and the view's current sort and filter strings go to the
        ' initializer; its previous sort and filter are saved and restored at the end.
        Me.DbCommandInitializer.PageCount = pagecount
        Me.DbCommandInitializer.RowsInPage = Me._rowsInPage

        Dim oldSortExpr As String = Me.DbCommandInitializer.SortExpr
        Me.DbCommandInitializer.SortExpr = Me.SortExpr
        Dim oldFilterExpr As String = Me.DbCommandInitializer.FilterExpr
        Me.DbCommandInitializer.FilterExpr = Me.FilterExpr

        Me.DbCommandInitializer.Init()

        Dim pageAdapter As New SqlClient.SqlDataAdapter

        ' The page query's first column is taken as each row's id; the full rows are then loaded
        ' with an IN filter on the id column.
        pageAdapter.SelectCommand = Me.DbCommandInitializer.SelectPageCommand

        pageAdapter.SelectCommand.Connection = Me.Connection
        pageAdapter.SelectCommand.Transaction = Me.Transaction

        Dim tbl As New DataTable()
        pageAdapter.Fill(tbl)
        Dim filter As String = SQL_PAGING_FILTER_PATTERN
        Dim uniidList As String = ""
        Dim row As DataRow
        ' Starts at -1 so that after the loop it holds the last row's index; 5 ids give 4.
        Dim rowCount As Integer = -1
        For Each row In tbl.Rows
            uniidList &= row(0) & ","
            rowCount = rowCount + 1
        Next
        uniidList = uniidList.TrimEnd(","c)
        filter = filter.Replace("@uniid_name", Me.DbCommandInitializer.IdColumn.ColumnName)
        filter = filter.Replace("@uniid_list", uniidList)

        ' _First and _Next land on the page's first row, _Previous and _Last on its last row.
        Select Case pos
            Case EPosition._First, EPosition._Next
                Me._actualRowNumberOnPage = 0
            Case EPosition._Previous, EPosition._Last
                Me._actualRowNumberOnPage = rowCount
        End Select

        ' This table and every child's table are emptied because FilteredLoad(String) appends
        ' without clearing; child tables are not reloaded here.
        Me.Table.Clear()
        Dim child As AbstractModel
        For Each child In Me.Children.Keys
            child.Table.Clear()
        Next
        Me.FilteredLoad(filter)
        Me.DbCommandInitializer.FilterExpr = oldFilterExpr
        Me.DbCommandInitializer.SortExpr = oldSortExpr
    End Sub
    ''' <summary>
    ''' Vrací poèet øádkù v modelu
    ''' </summary>
    Private Function GetRowsCount() As Integer

        ' Counts rows with the view's current filter string, reads the count from the first cell
        ' of the result, and restores the initializer's own filter afterwards.
        Dim oldFilterExpr As String = Me.DbCommandInitializer.FilterExpr
        Me.DbCommandInitializer.FilterExpr = Me.FilterExpr

        Me.DbCommandInitializer.Init()

        Dim countAdapter As New SqlClient.SqlDataAdapter
        countAdapter.SelectCommand = Me.DbCommandInitializer.SelectRowsCountCommand

        countAdapter.SelectCommand.Connection = Me.Connection
        countAdapter.SelectCommand.Transaction = Me.Transaction

        Dim tbl As New DataTable()
        countAdapter.Fill(tbl)
        Dim rowsCount As Integer = CInt(tbl.Rows(0)(0))
        Me.DbCommandInitializer.FilterExpr = oldFilterExpr
        Return rowsCount
    End Function
    ''' <summary>
    ''' Vrací poslední stránku
    ''' </summary>
    Private Function LastPageNumber() As Integer
        Dim rowsCount As Integer = Me.GetRowsCount()
        ' Floating division rounded up: 25 rows with 10 per page give 2.5, so 3, while 20 rows
        ' give exactly 2.
        Return CInt(Math.Ceiling(rowsCount / Me._rowsInPage))
    End Function
#End Region

#Region "Zpracování Kommand patern"

    ''' <summary>
    ''' Follows the same flow as the form's DoCommand: result is reset, both hooks run with their
    ''' Boolean results ignored, and result is returned, Nothing unless an override sets it.
    ''' </summary>
    Public Overridable Function DoCommand(ByVal Sender As Object, ByVal Args As System.Collections.Hashtable) As Object Implements ICommand.DoCommand
        result = Nothing
        Me.BeforeDoCommand(Sender, Args)
        Me.AfterDoCommand(Sender, Args)
        Return result
    End Function

    Public Overridable Function BeforeDoCommand(ByVal sender As Object, ByVal args As System.Collections.Hashtable) As Boolean Implements ICommand.BeforeDoCommand
        Return True
    End Function

    Public Overridable Function AfterDoCommand(ByVal sender As Object, ByVal args As System.Collections.Hashtable) As Boolean Implements ICommand.AfterDoCommand
        Return True

    End Function
#End Region

End Class
