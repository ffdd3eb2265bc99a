' Defines typed tables, typed rows and event-argument classes inside the CenterDS dataset, one set
' per table. Each table overrides NewRowFromBuilder so that every row it creates is its own row
' type. Each row caches its owning table in its constructor and reads and writes cells through
' that table's column fields. The column fields are filled when InitClass builds the schema and
' are refilled by InitVars after Clone. Row notifications flow from the base DataTable through the
' OnRow... overrides, which re-raise them as typed events.
Imports System
Imports System.Data
Imports System.Collections

Partial Public Class CenterDS
    Inherits DataSet

#Region "Class istPretenceDataTable "
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class istPretenceDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' These four events re-raise the base DataTable row notifications with the row already
        ''' cast to istPretenceRow. Each is raised only from the matching OnRow... override below,
        ''' and only after the base handler has run.
        ''' </summary>
        Public Event istPretenceRowChanged As istPretenceRowChangeEventHandler

        Public Event istPretenceRowChanging As istPretenceRowChangeEventHandler

        Public Event istPretenceRowDeleted As istPretenceRowChangeEventHandler

        Public Event istPretenceRowDeleting As istPretenceRowChangeEventHandler

        ''' <summary>
        ''' The row properties reach their cells through these column fields. They must point at
        ''' columns of this exact table instance, which is why Clone calls InitVars on the copy.
        ''' </summary>
        Private columnpretence_TechId As DataColumn

        Private columnpretence_Name As DataColumn

        Private columnpretence_UniId As DataColumn

        Private columnpretence_pretencetype_UniId As DataColumn

        ''' <summary>
        ''' Adds a row that was made by NewistPretenceRow. Rows.Add raises the changing and changed
        ''' events, and it throws if the row already belongs to a table.
        ''' </summary>
        Public Overloads Sub AddistPretenceRow(ByVal row As istPretenceRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Creates and adds a row in one call. The ItemArray order must match the column order in
        ''' InitClass: TechId, Name, UniId, then pretencetype UniId. For example, (5, "A", 7, 2)
        ''' stores 5 in pretence_TechId and 2 in pretence_pretencetype_UniId.
        ''' </summary>
        Public Overloads Function AddistPretenceRow(ByVal pretence_TechId As Integer, ByVal pretence_Name As String, ByVal pretence_UniId As Integer, ByVal pretence_pretencetype_UniId As Integer) As istPretenceRow
            ' NewRow goes through NewRowFromBuilder, so this cast to istPretenceRow holds.
            Dim rowistPretenceRow As istPretenceRow = CType(Me.NewRow, istPretenceRow)
            rowistPretenceRow.ItemArray = New Object() {pretence_TechId, pretence_Name, pretence_UniId, pretence_pretencetype_UniId}
            Me.Rows.Add(rowistPretenceRow)
            Return rowistPretenceRow
        End Function

        ''' <summary>
        ''' Enumerates Rows directly. Because NewRowFromBuilder makes every row, each item can be
        ''' cast to istPretenceRow.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' MyBase.Clone creates the copy through CreateInstance and copies the schema into it.
        ''' InitVars then looks up the copy's columns by name, so rows of the clone use the clone's
        ''' columns and not this table's.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As istPretenceDataTable = CType(MyBase.Clone, istPretenceDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Lets the base Clone build an istPretenceDataTable instead of a plain DataTable, which
        ''' the cast in Clone depends on.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New istPretenceDataTable()
        End Function

        ''' <summary>
        ''' Looks each column up by name. If a name does not match, the column collection returns
        ''' Nothing, and any row accessor that uses that field then fails.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnpretence_TechId = MyBase.Columns("pretence_TechId")
            Me.columnpretence_Name = MyBase.Columns("pretence_Name")
            Me.columnpretence_UniId = MyBase.Columns("pretence_UniId")
            Me.columnpretence_pretencetype_UniId = MyBase.Columns("pretence_pretencetype_UniId")
        End Sub

        ''' <summary>
        ''' Builds the schema in the fixed order that AddistPretenceRow relies on. No constraint or
        ''' key is added, and every column keeps the default of allowing DBNull.
        ''' </summary>
        Private Sub InitClass()
            Me.columnpretence_TechId = New DataColumn("pretence_TechId", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpretence_TechId)
            Me.columnpretence_Name = New DataColumn("pretence_Name", GetType(System.String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpretence_Name)
            Me.columnpretence_UniId = New DataColumn("pretence_UniId", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpretence_UniId)
            Me.columnpretence_pretencetype_UniId = New DataColumn("pretence_pretencetype_UniId", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpretence_pretencetype_UniId)
            ' This is the only column given a default value, so the three integer cells of a new
            ' row start as DBNull until they are assigned.
            Me.columnpretence_Name.DefaultValue = ""
        End Sub

        ''' <summary>
        ''' Returns a detached row with this table's schema. It is not in Rows until it is passed to
        ''' AddistPretenceRow.
        ''' </summary>
        Public Function NewistPretenceRow() As istPretenceRow
            Return CType(Me.NewRow, istPretenceRow)
        End Function

        ''' <summary>
        ''' Every row creation, including NewRow and rows loaded into the table, passes through
        ''' here, which keeps each row in this table an istPretenceRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New istPretenceRow(builder)
        End Function

        ''' <summary>
        ''' Tells the base class which element type to use when it allocates arrays of rows for this
        ''' table.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(istPretenceRow)
        End Function

        ''' <summary>
        ''' The base call runs first, so generic RowChanged subscribers see the change before typed
        ''' subscribers do. Checking the event field skips building the event arguments when no
        ''' typed handler is attached.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.istPretenceRowChangedEvent) Is Nothing) Then
                RaiseEvent istPretenceRowChanged(Me, New istPretenceRowChangeEvent(CType(e.Row, istPretenceRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before a change is applied. An exception thrown by a handler propagates back to
        ''' the code that made the change.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.istPretenceRowChangingEvent) Is Nothing) Then
                RaiseEvent istPretenceRowChanging(Me, New istPretenceRowChangeEvent(CType(e.Row, istPretenceRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised after a row has been marked deleted, carrying the same row and action that the
        ''' base event received.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.istPretenceRowDeletedEvent) Is Nothing) Then
                RaiseEvent istPretenceRowDeleted(Me, New istPretenceRowChangeEvent(CType(e.Row, istPretenceRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before deletion, while the row still holds its current values.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.istPretenceRowDeletingEvent) Is Nothing) Then
                RaiseEvent istPretenceRowDeleting(Me, New istPretenceRowChangeEvent(CType(e.Row, istPretenceRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove deletes the row and accepts that change at once, so the row is detached and
        ''' no Deleted state is left behind, unlike calling Delete on the row.
        ''' </summary>
        Public Sub RemoveistPretenceRow(ByVal row As istPretenceRow)
            Me.Rows.Remove(row)
        End Sub

    End Class

#End Region

#Region "Class istPretenceRow "
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class istPretenceRow
        Inherits DataRow

        ''' <summary>
        ''' Set once in the constructor from Me.Table, so the property accessors reach the column
        ''' fields without casting on every access.
        ''' </summary>
        Private tableistPretence As istPretenceDataTable

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tableistPretence = CType(Me.Table, istPretenceDataTable)
        End Sub

        ''' <summary>
        ''' Casting DBNull to Integer throws InvalidCastException, which is rethrown here as
        ''' StrongTypingException. Call Ispretence_TechIdNull first when the cell may be empty.
        ''' </summary>
        Public Property pretence_TechId() As Integer
            Get
                Try
                    Return CType(Me(Me.tableistPretence.pretence_TechIdColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistPretence.pretence_TechIdColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' A DBNull cell also fails the String conversion, so a row whose name was cleared with
        ''' Setpretence_NameNull throws here rather than returning Nothing.
        ''' </summary>
        Public Property pretence_Name() As String
            Get
                Try
                    Return CType(Me(Me.tableistPretence.pretence_NameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableistPretence.pretence_NameColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Same DBNull rule as pretence_TechId. The setter stores the value boxed as Int32 to match
        ''' the column type.
        ''' </summary>
        Public Property pretence_UniId() As Integer
            Get
                Try
                    Return CType(Me(Me.tableistPretence.pretence_UniIdColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistPretence.pretence_UniIdColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Same guarded read as the other integer columns. The caller must check
        ''' Ispretence_pretencetype_UniIdNull before reading a value that may be empty.
        ''' </summary>
        Public Property pretence_pretencetype_UniId() As Integer
            Get
                Try
                    Return CType(Me(Me.tableistPretence.pretence_pretencetype_UniIdColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistPretence.pretence_pretencetype_UniIdColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' This is the way to test the cell before using the pretence_TechId getter, which throws
        ''' on DBNull.
        ''' </summary>
        Public Function Ispretence_TechIdNull() As Boolean
            Return Me.IsNull(Me.tableistPretence.pretence_TechIdColumn)
        End Function

        ''' <summary>
        ''' Assigning Nothing to the Integer property stores 0, so writing DBNull here is how the
        ''' typed API clears the cell.
        ''' </summary>
        Public Sub Setpretence_TechIdNull()
            Me(Me.tableistPretence.pretence_TechIdColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Returns True for a row whose name was cleared to DBNull. A row created with the column
        ''' default is not null.
        ''' </summary>
        Public Function Ispretence_NameNull() As Boolean
            Return Me.IsNull(Me.tableistPretence.pretence_NameColumn)
        End Function

        Public Sub Setpretence_NameNull()
            Me(Me.tableistPretence.pretence_NameColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Guards the pretence_UniId getter in the same way.
        ''' </summary>
        Public Function Ispretence_UniIdNull() As Boolean
            Return Me.IsNull(Me.tableistPretence.pretence_UniIdColumn)
        End Function

        ''' <summary>
        ''' Clears pretence_UniId to DBNull, which the Integer setter cannot express.
        ''' </summary>
        Public Sub Setpretence_UniIdNull()
            Me(Me.tableistPretence.pretence_UniIdColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Guards the pretence_pretencetype_UniId getter.
        ''' </summary>
        Public Function Ispretence_pretencetype_UniIdNull() As Boolean
            Return Me.IsNull(Me.tableistPretence.pretence_pretencetype_UniIdColumn)
        End Function

        ''' <summary>
        ''' Writes DBNull directly through the row indexer, and this raises the usual change events.
        ''' </summary>
        Public Sub Setpretence_pretencetype_UniIdNull()
            Me(Me.tableistPretence.pretence_pretencetype_UniIdColumn) = System.Convert.DBNull
        End Sub
    End Class

#End Region

#Region "Class istPretenceRowChangeEvent "
    '''<summary>
    '''Row event argument class
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class istPretenceRowChangeEvent
        Inherits System.EventArgs

        ''' <summary>
        ''' Both fields are set only by the constructor, and there are no setters, so every handler
        ''' of one event sees the same row and action.
        ''' </summary>
        Private eventRow As istPretenceRow

        Private eventAction As DataRowAction

        ''' <summary>
        ''' The action is passed through unchanged from the base DataRowChangeEventArgs, for example
        ''' Add, Change or Delete.
        ''' </summary>
        Public Sub New(ByVal row As istPretenceRow, ByVal action As DataRowAction)
            MyBase.New()

            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As istPretenceRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

#End Region

#Region "Class istTokenStatusDataTable "
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class istTokenStatusDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' The typed counterparts of the base row events for istTokenStatus, raised from the
        ''' OnRow... overrides after the base handlers.
        ''' </summary>
        Public Event istTokenStatusRowChanged As istTokenStatusRowChangeEventHandler

        Public Event istTokenStatusRowChanging As istTokenStatusRowChangeEventHandler

        Public Event istTokenStatusRowDeleting As istTokenStatusRowChangeEventHandler

        Public Event istTokenStatusRowDeleted As istTokenStatusRowChangeEventHandler

        ''' <summary>
        ''' Filled by InitClass and refilled by InitVars. The row class reaches them through the
        ''' Friend column properties.
        ''' </summary>
        Private columntokenstat_UniId As DataColumn

        Private columntokenstat_Name As DataColumn

        ''' <summary>
        ''' Names the table and builds its schema at once, so a table made this way has its key and
        ''' auto-increment column ready.
        ''' </summary>
        Friend Sub New()
            MyBase.New("istTokenStatus")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' Copies table-level settings from another table. The source must belong to a DataSet,
        ''' because each setting is compared against it. CaseSensitive, Locale and Namespace are
        ''' copied only where the source differs from its dataset. No columns are created here, so
        ''' the column fields stay unset until InitVars runs.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared through ToString, that is, by culture name.
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub

        ''' <summary>
        ''' Browsable(False) hides Count from designer property grids. It equals Rows.Count.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' These are Friend, so only code in the same assembly, such as istTokenStatusRow, reaches
        ''' the columns directly.
        ''' </summary>
        Friend ReadOnly Property tokenstat_UniIdColumn() As DataColumn
            Get
                Return Me.columntokenstat_UniId
            End Get
        End Property

        Friend ReadOnly Property tokenstat_NameColumn() As DataColumn
            Get
                Return Me.columntokenstat_Name
            End Get
        End Property

        ''' <summary>
        ''' Default property, so table(i) returns the typed row at position i. An index outside the
        ''' range of Rows throws from the base collection.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As istTokenStatusRow
            Get
                Return CType(Me.Rows(index), istTokenStatusRow)
            End Get
        End Property

        Public Overloads Sub AddistTokenStatusRow(ByVal row As istTokenStatusRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Nothing in the first slot lets the auto-increment column supply the id. With the default
        ''' seed 0 and step 1, adding two rows to an empty table gives ids 0 and 1.
        ''' </summary>
        Public Overloads Function AddistTokenStatusRow(ByVal tokenstat_Name As String) As istTokenStatusRow
            Dim rowistTokenStatusRow As istTokenStatusRow = CType(Me.NewRow, istTokenStatusRow)
            rowistTokenStatusRow.ItemArray = New Object() {Nothing, tokenstat_Name}
            Me.Rows.Add(rowistTokenStatusRow)
            Return rowistTokenStatusRow
        End Function

        ''' <summary>
        ''' Rows.Find searches the primary key set in InitClass. When no row has that id it returns
        ''' Nothing, and the cast passes Nothing through.
        ''' </summary>
        Public Function FindBytokenstat_UniId(ByVal tokenstat_UniId As Integer) As istTokenStatusRow
            Return CType(Me.Rows.Find(New Object() {tokenstat_UniId}), istTokenStatusRow)
        End Function

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' Same pattern as the other tables: copy through CreateInstance, then rebind the column
        ''' fields of the copy by name.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As istTokenStatusDataTable = CType(MyBase.Clone, istTokenStatusDataTable)
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            Return New istTokenStatusDataTable()
        End Function

        ''' <summary>
        ''' A column that cannot be found by name leaves its field as Nothing.
        ''' </summary>
        Friend Sub InitVars()
            Me.columntokenstat_UniId = MyBase.Columns("tokenstat_UniId")
            Me.columntokenstat_Name = MyBase.Columns("tokenstat_Name")
        End Sub

        ''' <summary>
        ''' Defines an auto-increment integer key followed by a nullable name.
        ''' </summary>
        Private Sub InitClass()
            Me.columntokenstat_UniId = New DataColumn("tokenstat_UniId", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntokenstat_UniId)
            Me.columntokenstat_Name = New DataColumn("tokenstat_Name", GetType(System.String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntokenstat_Name)
            ' The True argument makes this unique constraint the primary key, which
            ' FindBytokenstat_UniId depends on.
            Me.Constraints.Add(New UniqueConstraint("CenterDSKey6", New DataColumn() {Me.columntokenstat_UniId}, True))
            Me.columntokenstat_UniId.AutoIncrement = True
            Me.columntokenstat_UniId.AllowDBNull = False
            ' ReadOnly makes any later assignment through the tokenstat_UniId setter throw once
            ' the row is in the table.
            Me.columntokenstat_UniId.ReadOnly = True
            ' Setting Unique restates what the key constraint above already enforces.
            Me.columntokenstat_UniId.Unique = True
        End Sub

        Public Function NewistTokenStatusRow() As istTokenStatusRow
            Return CType(Me.NewRow, istTokenStatusRow)
        End Function

        ''' <summary>
        ''' Ensures that rows from NewRow, Add and loads are istTokenStatusRow, so the casts in Item
        ''' and FindBytokenstat_UniId succeed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New istTokenStatusRow(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(istTokenStatusRow)
        End Function

        ''' <summary>
        ''' The base handler runs first, and the typed event is built only when a subscriber exists.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.istTokenStatusRowChangedEvent) Is Nothing) Then
                RaiseEvent istTokenStatusRowChanged(Me, New istTokenStatusRowChangeEvent(CType(e.Row, istTokenStatusRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.istTokenStatusRowChangingEvent) Is Nothing) Then
                RaiseEvent istTokenStatusRowChanging(Me, New istTokenStatusRowChangeEvent(CType(e.Row, istTokenStatusRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.istTokenStatusRowDeletedEvent) Is Nothing) Then
                RaiseEvent istTokenStatusRowDeleted(Me, New istTokenStatusRowChangeEvent(CType(e.Row, istTokenStatusRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.istTokenStatusRowDeletingEvent) Is Nothing) Then
                RaiseEvent istTokenStatusRowDeleting(Me, New istTokenStatusRowChangeEvent(CType(e.Row, istTokenStatusRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' The row is deleted and accepted in one step, so it is detached with no pending deletion
        ''' left.
        ''' </summary>
        Public Sub RemoveistTokenStatusRow(ByVal row As istTokenStatusRow)
            Me.Rows.Remove(row)
        End Sub

    End Class

#End Region

#Region "Class istTokenStatusRow "
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class istTokenStatusRow
        Inherits DataRow

        ''' <summary>
        ''' The owning table, cast once so the properties reach its Friend column accessors.
        ''' </summary>
        Private tableistTokenStatus As istTokenStatusDataTable

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tableistTokenStatus = CType(Me.Table, istTokenStatusDataTable)
        End Sub

        ''' <summary>
        ''' Read without a DBNull guard, because the column refuses DBNull and auto-increment fills
        ''' it when the row is created.
        ''' </summary>
        Public Property tokenstat_UniId() As Integer
            Get
                Return CType(Me(Me.tableistTokenStatus.tokenstat_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistTokenStatus.tokenstat_UniIdColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' The name column allows DBNull, so this getter turns the failed cast into a
        ''' StrongTypingException.
        ''' </summary>
        Public Property tokenstat_Name() As String
            Get
                Try
                    Return CType(Me(Me.tableistTokenStatus.tokenstat_NameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableistTokenStatus.tokenstat_NameColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Check this before reading tokenstat_Name on rows where no name was given.
        ''' </summary>
        Public Function Istokenstat_NameNull() As Boolean
            Return Me.IsNull(Me.tableistTokenStatus.tokenstat_NameColumn)
        End Function

        ''' <summary>
        ''' Clears the name to DBNull, after which the getter throws until a value is set again.
        ''' </summary>
        Public Sub Settokenstat_NameNull()
            Me(Me.tableistTokenStatus.tokenstat_NameColumn) = System.Convert.DBNull
        End Sub
    End Class

#End Region

#Region "Class istTokenStatusRowChangeEvent "
    '''<summary>
    '''Row event argument class
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class istTokenStatusRowChangeEvent
        Inherits System.EventArgs

        ''' <summary>
        ''' Fixed at construction. The properties below expose these values read-only.
        ''' </summary>
        Private eventRow As istTokenStatusRow

        Private eventAction As DataRowAction

        ''' <summary>
        ''' Wraps the typed row together with the DataRowAction taken from the base event arguments.
        ''' </summary>
        Public Sub New(ByVal row As istTokenStatusRow, ByVal action As DataRowAction)
            MyBase.New()

            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As istTokenStatusRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

#End Region

#Region "Class istOfficeDataTable "
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class istOfficeDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Typed row events for istOffice, raised only after the base handlers and only when
        ''' subscribed.
        ''' </summary>
        Public Event istOfficeRowChanging As istOfficeRowChangeEventHandler

        Public Event istOfficeRowDeleting As istOfficeRowChangeEventHandler

        Public Event istOfficeRowDeleted As istOfficeRowChangeEventHandler

        Public Event istOfficeRowChanged As istOfficeRowChangeEventHandler

        ''' <summary>
        ''' Bound in InitClass and refilled by name in InitVars after a clone.
        ''' </summary>
        Private columnoffice_TechId As DataColumn

        Private columnoffice_Name As DataColumn

        ''' <summary>
        ''' Names the table istOffice and builds its two columns.
        ''' </summary>
        Friend Sub New()
            MyBase.New("istOffice")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' Copies only the settings where the source table differs from its DataSet, which must
        ''' exist. Columns are not created.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub

        ''' <summary>
        ''' Hidden from designers, and it equals Rows.Count.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Friend accessors that istOfficeRow uses to reach its cells.
        ''' </summary>
        Friend ReadOnly Property office_TechIdColumn() As DataColumn
            Get
                Return Me.columnoffice_TechId
            End Get
        End Property

        Friend ReadOnly Property office_NameColumn() As DataColumn
            Get
                Return Me.columnoffice_Name
            End Get
        End Property

        ''' <summary>
        ''' Casts the row at the given index. An index outside Rows throws from the base collection.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As istOfficeRow
            Get
                Return CType(Me.Rows(index), istOfficeRow)
            End Get
        End Property

        ''' <summary>
        ''' Adds a detached row from NewistOfficeRow.
        ''' </summary>
        Public Overloads Sub AddistOfficeRow(ByVal row As istOfficeRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Both values are stored in column order. No key or unique constraint exists on this
        ''' table, so duplicate office_TechId values are accepted, for example two rows with
        ''' office_TechId 3.
        ''' </summary>
        Public Overloads Function AddistOfficeRow(ByVal office_TechId As Integer, ByVal office_Name As String) As istOfficeRow
            Dim rowistOfficeRow As istOfficeRow = CType(Me.NewRow, istOfficeRow)
            rowistOfficeRow.ItemArray = New Object() {office_TechId, office_Name}
            Me.Rows.Add(rowistOfficeRow)
            Return rowistOfficeRow
        End Function

        ''' <summary>
        ''' Yields the rows of Rows, each of which is an istOfficeRow.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' Clone relies on InitVars so the copy's column fields refer to the copy's own columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As istOfficeDataTable = CType(MyBase.Clone, istOfficeDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Makes the base Clone produce an istOfficeDataTable, which the cast in Clone needs.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New istOfficeDataTable()
        End Function

        ''' <summary>
        ''' Rebinds the two column fields by name. A missing name gives Nothing.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnoffice_TechId = MyBase.Columns("office_TechId")
            Me.columnoffice_Name = MyBase.Columns("office_Name")
        End Sub

        ''' <summary>
        ''' No key, constraint or default is defined, so both cells of a new row start as DBNull and
        ''' the table has no Find method.
        ''' </summary>
        Private Sub InitClass()
            Me.columnoffice_TechId = New DataColumn("office_TechId", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnoffice_TechId)
            Me.columnoffice_Name = New DataColumn("office_Name", GetType(System.String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnoffice_Name)
        End Sub

        ''' <summary>
        ''' Returns a detached typed row that is not yet in Rows.
        ''' </summary>
        Public Function NewistOfficeRow() As istOfficeRow
            Return CType(Me.NewRow, istOfficeRow)
        End Function

        ''' <summary>
        ''' The single place where rows of this table are constructed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New istOfficeRow(builder)
        End Function

        ''' <summary>
        ''' Gives the base class the element type for arrays of rows from this table.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(istOfficeRow)
        End Function

        ''' <summary>
        ''' Base subscribers run first, and typed arguments are built only when a handler is
        ''' attached.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.istOfficeRowChangedEvent) Is Nothing) Then
                RaiseEvent istOfficeRowChanged(Me, New istOfficeRowChangeEvent(CType(e.Row, istOfficeRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before the change is applied.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.istOfficeRowChangingEvent) Is Nothing) Then
                RaiseEvent istOfficeRowChanging(Me, New istOfficeRowChangeEvent(CType(e.Row, istOfficeRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised after the row is marked deleted.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.istOfficeRowDeletedEvent) Is Nothing) Then
                RaiseEvent istOfficeRowDeleted(Me, New istOfficeRowChangeEvent(CType(e.Row, istOfficeRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before deletion, while the row's values can still be read.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.istOfficeRowDeletingEvent) Is Nothing) Then
                RaiseEvent istOfficeRowDeleting(Me, New istOfficeRowChangeEvent(CType(e.Row, istOfficeRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Deletes and accepts in one step, which detaches the row immediately.
        ''' </summary>
        Public Sub RemoveistOfficeRow(ByVal row As istOfficeRow)
            Me.Rows.Remove(row)
        End Sub

    End Class

#End Region

#Region "Class istOfficeRow "
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class istOfficeRow
        Inherits DataRow

        ''' <summary>
        ''' The owning table, cast once in the constructor.
        ''' </summary>
        Private tableistOffice As istOfficeDataTable

        ''' <summary>
        ''' Called only from NewRowFromBuilder, so Me.Table is always an istOfficeDataTable here.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tableistOffice = CType(Me.Table, istOfficeDataTable)
        End Sub

        ''' <summary>
        ''' New rows hold DBNull here, so reading before assignment throws StrongTypingException.
        ''' Check with Isoffice_TechIdNull first.
        ''' </summary>
        Public Property office_TechId() As Integer
            Get
                Try
                    Return CType(Me(Me.tableistOffice.office_TechIdColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistOffice.office_TechIdColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Throws StrongTypingException on DBNull, which is the state of every new row until a name
        ''' is set.
        ''' </summary>
        Public Property office_Name() As String
            Get
                Try
                    Return CType(Me(Me.tableistOffice.office_NameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableistOffice.office_NameColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Guards the office_TechId getter.
        ''' </summary>
        Public Function Isoffice_TechIdNull() As Boolean
            Return Me.IsNull(Me.tableistOffice.office_TechIdColumn)
        End Function

        ''' <summary>
        ''' Clears the id to DBNull, which assigning Nothing to the Integer property would not do,
        ''' since that stores 0.
        ''' </summary>
        Public Sub Setoffice_TechIdNull()
            Me(Me.tableistOffice.office_TechIdColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Guards the office_Name getter.
        ''' </summary>
        Public Function Isoffice_NameNull() As Boolean
            Return Me.IsNull(Me.tableistOffice.office_NameColumn)
        End Function

        ''' <summary>
        ''' Writes DBNull and raises the usual change events.
        ''' </summary>
        Public Sub Setoffice_NameNull()
            Me(Me.tableistOffice.office_NameColumn) = System.Convert.DBNull
        End Sub
    End Class

#End Region

#Region "Class istOfficeRowChangeEvent "
    '''<summary>
    '''Row event argument class
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class istOfficeRowChangeEvent
        Inherits System.EventArgs

        ''' <summary>
        ''' Set only by the constructor, so handlers cannot replace the row or action.
        ''' </summary>
        Private eventRow As istOfficeRow

        Private eventAction As DataRowAction

        ''' <summary>
        ''' Pairs the typed row with the action reported by the base event.
        ''' </summary>
        Public Sub New(ByVal row As istOfficeRow, ByVal action As DataRowAction)
            MyBase.New()

            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As istOfficeRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

#End Region

    <System.Diagnostics.DebuggerStepThrough()> _
    Partial Public Class istUserDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Typed row events for istUser, following the same pattern as the other tables.
        ''' </summary>
        Public Event istUserRowChanged As istUserRowChangeEventHandler

        Public Event istUserRowChanging As istUserRowChangeEventHandler

        Public Event istUserRowDeleted As istUserRowChangeEventHandler

        Public Event istUserRowDeleting As istUserRowChangeEventHandler

        ''' <summary>
        ''' Column fields that the row accessors use to reach the user id and name cells.
        ''' </summary>
        Private columnuser_TechId As DataColumn

        Private columnuser_Name As DataColumn
    End Class
End Class
