' Defines typed table, row and event-argument classes, nested in the B2CXML DataSet, for three
' tables: istAccomodationSupplyType, istAccomodationRoomType and istAccomodation. Each full table
' class creates its columns in InitClass and keeps them in private fields. It overrides
' NewRowFromBuilder so every row made by NewRow is its typed row class, and that row reads and
' writes cells through the column fields cached on its owning table. Each table overrides the four
' DataTable row-change hooks: it runs the base notification first and then raises a typed event
' carrying the row and its DataRowAction. After Clone, InitVars has to rebind the column fields by
' name, because the clone owns different column objects.
Option Strict Off
Option Explicit On

Partial Public Class B2CXML
    Inherits Global.System.Data.DataSet
    
    Partial Public Class istAccomodationSupplyTypeDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        ''' <summary>
        ''' Set by InitClass for a new table and rebound by InitVars after Clone. The Friend
        ''' ...Column properties and the typed row read these fields, so they must point at columns
        ''' that belong to this table instance, or cell access fails.
        ''' </summary>
        Private columnaccomsupplytype_UniId As Global.System.Data.DataColumn
        
        Private columnaccomsupplytype_accom_UniId As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Name is the only String column in this table; the other three columns hold Integer
        ''' values.
        ''' </summary>
        Private columnaccomsupplytype_Name As Global.System.Data.DataColumn
        
        Private columnaccomsupplytype_resturn_UniId As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Creates an empty table named "istAccomodationSupplyType" whose schema InitClass builds
        ''' at once. CreateInstance returns tables made this way.
        ''' </summary>
        Friend Sub New()
            MyBase.New("istAccomodationSupplyType")
            Me.InitClass
        End Sub
        
        ''' <summary>
        ''' Copies table-level settings from an existing table. That table must belong to a DataSet,
        ''' because table.DataSet is dereferenced for each comparison. CaseSensitive, Locale and
        ''' Namespace are copied only where they differ from that DataSet's values; matching values
        ''' are never set here. Neither InitClass nor InitVars runs, so the column fields stay
        ''' Nothing until InitVars is called.
        ''' </summary>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New(table.TableName)
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by culture name. For example, "fr-FR" against "en-US" differs,
            ' so the source table's locale is copied; two "en-US" strings leave Locale unset.
            If (table.Locale.ToString <>  _
                        table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            ' Unlike the three settings above, Prefix, MinimumCapacity and DisplayExpression are
            ' copied without any comparison.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub
        
        ''' <summary>
        ''' Returns Rows.Count directly. The Browsable(false) attribute hides the property from
        ''' property browsers; it has no effect on code that reads it.
        ''' </summary>
        <Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        ''' <summary>
        ''' The Friend column accessors are the route the typed row uses for every cell. They return
        ''' whatever InitClass or InitVars last stored, or Nothing if neither has run.
        ''' </summary>
        Friend ReadOnly Property accomsupplytype_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnaccomsupplytype_UniId
            End Get
        End Property
        
        Friend ReadOnly Property accomsupplytype_accom_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnaccomsupplytype_accom_UniId
            End Get
        End Property
        
        Friend ReadOnly Property accomsupplytype_NameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnaccomsupplytype_Name
            End Get
        End Property
        
        Friend ReadOnly Property accomsupplytype_resturn_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnaccomsupplytype_resturn_UniId
            End Get
        End Property
        
        ''' <summary>
        ''' Rows(index) throws for any index outside 0 to Count - 1. The cast throws
        ''' InvalidCastException for a row that is not istAccomodationSupplyTypeRow; rows built
        ''' through NewRowFromBuilder always pass.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As istAccomodationSupplyTypeRow
            Get
                Return CType(Me.Rows(index),istAccomodationSupplyTypeRow)
            End Get
        End Property
        
        ''' <summary>
        ''' Raised from the OnRowChanged, OnRowChanging, OnRowDeleted and OnRowDeleting overrides
        ''' below, after the base DataTable events for the same change.
        ''' </summary>
        Public Event istAccomodationSupplyTypeRowChanged As istAccomodationSupplyTypeRowChangeEventHandler
        
        Public Event istAccomodationSupplyTypeRowChanging As istAccomodationSupplyTypeRowChangeEventHandler
        
        Public Event istAccomodationSupplyTypeRowDeleted As istAccomodationSupplyTypeRowChangeEventHandler
        
        Public Event istAccomodationSupplyTypeRowDeleting As istAccomodationSupplyTypeRowChangeEventHandler
        
        ''' <summary>
        ''' Adds an already built row. Rows.Add throws ArgumentException if the row belongs to
        ''' another table or is already in this one.
        ''' </summary>
        Public Overloads Sub AddistAccomodationSupplyTypeRow(ByVal row As istAccomodationSupplyTypeRow)
            Me.Rows.Add(row)
        End Sub
        
        ''' <summary>
        ''' Builds, fills and adds a row in one call, passing values in column order. For example,
        ''' (7, "Sea view", 3) gives the ItemArray {Nothing, 7, "Sea view", 3}, and the new row
        ''' keeps the UniId that auto-increment gave it.
        ''' </summary>
        Public Overloads Function AddistAccomodationSupplyTypeRow(ByVal accomsupplytype_accom_UniId As Integer, ByVal accomsupplytype_Name As String, ByVal accomsupplytype_resturn_UniId As Integer) As istAccomodationSupplyTypeRow
            Dim ristAccomodationSupplyTypeRow As istAccomodationSupplyTypeRow = CType(Me.NewRow,istAccomodationSupplyTypeRow)
            ' A Nothing entry in ItemArray leaves that column unchanged, so the auto-increment key
            ' from NewRow survives. The slot order must match the order in which InitClass adds
            ' the columns.
            Dim columnValuesArray() As Object = New Object() {Nothing, accomsupplytype_accom_UniId, accomsupplytype_Name, accomsupplytype_resturn_UniId}
            ristAccomodationSupplyTypeRow.ItemArray = columnValuesArray
            ' Adding raises the Changing and Changed hooks with DataRowAction.Add, so the typed
            ' events fire here as well.
            Me.Rows.Add(ristAccomodationSupplyTypeRow)
            Return ristAccomodationSupplyTypeRow
        End Function
        
        ''' <summary>
        ''' Yields the items of Rows typed as Object. A For Each that declares the typed row
        ''' variable casts each item as it goes.
        ''' </summary>
        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        ''' <summary>
        ''' The base Clone builds the copy through CreateInstance and gives it its own column
        ''' objects, so the copy's fields would not point into its own schema. InitVars rebinds them
        ''' by name before the clone is returned.
        ''' </summary>
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As istAccomodationSupplyTypeDataTable = CType(MyBase.Clone,istAccomodationSupplyTypeDataTable)
            cln.InitVars
            Return cln
        End Function
        
        ''' <summary>
        ''' Ensures that Clone, and any other base call that makes a new instance, produces this
        ''' typed class and not a plain DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New istAccomodationSupplyTypeDataTable
        End Function
        
        ''' <summary>
        ''' Looks each column up by name. A name missing from Columns leaves its field Nothing, and
        ''' row accessors that use that field then fail.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnaccomsupplytype_UniId = MyBase.Columns("accomsupplytype_UniId")
            Me.columnaccomsupplytype_accom_UniId = MyBase.Columns("accomsupplytype_accom_UniId")
            Me.columnaccomsupplytype_Name = MyBase.Columns("accomsupplytype_Name")
            Me.columnaccomsupplytype_resturn_UniId = MyBase.Columns("accomsupplytype_resturn_UniId")
        End Sub
        
        ''' <summary>
        ''' The order of the Columns.Add calls fixes the ordinals: 0 UniId, 1 accom_UniId, 2 Name, 3
        ''' resturn_UniId. The ItemArray in AddistAccomodationSupplyTypeRow depends on that order.
        ''' </summary>
        Private Sub InitClass()
            Me.columnaccomsupplytype_UniId = New Global.System.Data.DataColumn("accomsupplytype_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnaccomsupplytype_UniId)
            Me.columnaccomsupplytype_accom_UniId = New Global.System.Data.DataColumn("accomsupplytype_accom_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnaccomsupplytype_accom_UniId)
            Me.columnaccomsupplytype_Name = New Global.System.Data.DataColumn("accomsupplytype_Name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnaccomsupplytype_Name)
            Me.columnaccomsupplytype_resturn_UniId = New Global.System.Data.DataColumn("accomsupplytype_resturn_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnaccomsupplytype_resturn_UniId)
            ' UniId uses the default seed of 0 and step of 1, so the first three rows get 0, 1 and
            ' 2. It rejects DBNull and is read-only; the other columns keep defaults that allow
            ' DBNull.
            Me.columnaccomsupplytype_UniId.AutoIncrement = true
            Me.columnaccomsupplytype_UniId.AllowDBNull = false
            Me.columnaccomsupplytype_UniId.ReadOnly = true
        End Sub
        
        ''' <summary>
        ''' Returns a detached typed row that already holds its auto-increment key. It joins the
        ''' table only when passed to AddistAccomodationSupplyTypeRow or Rows.Add.
        ''' </summary>
        Public Function NewistAccomodationSupplyTypeRow() As istAccomodationSupplyTypeRow
            Return CType(Me.NewRow,istAccomodationSupplyTypeRow)
        End Function
        
        ''' <summary>
        ''' DataTable calls this whenever it needs a row object, which is what makes every row of
        ''' this table an istAccomodationSupplyTypeRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New istAccomodationSupplyTypeRow(builder)
        End Function
        
        ''' <summary>
        ''' Tells the base DataTable which row class to use when it creates row arrays for this
        ''' table.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(istAccomodationSupplyTypeRow)
        End Function
        
        ''' <summary>
        ''' The base call comes first, so plain RowChanged handlers run before the typed event. The
        ''' cast of e.Row depends on every row in the table being the typed class.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent istAccomodationSupplyTypeRowChanged(Me, New istAccomodationSupplyTypeRowChangeEvent(CType(e.Row,istAccomodationSupplyTypeRow), e.Action))
        End Sub
        
        ''' <summary>
        ''' Fires before a change is applied, with the same wrapping as OnRowChanged.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent istAccomodationSupplyTypeRowChanging(Me, New istAccomodationSupplyTypeRowChangeEvent(CType(e.Row,istAccomodationSupplyTypeRow), e.Action))
        End Sub
        
        ''' <summary>
        ''' Runs after a row is deleted; e.Action is Delete.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent istAccomodationSupplyTypeRowDeleted(Me, New istAccomodationSupplyTypeRowChangeEvent(CType(e.Row,istAccomodationSupplyTypeRow), e.Action))
        End Sub
        
        ''' <summary>
        ''' Runs before a row is deleted, so handlers still see the row's current values.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent istAccomodationSupplyTypeRowDeleting(Me, New istAccomodationSupplyTypeRowChangeEvent(CType(e.Row,istAccomodationSupplyTypeRow), e.Action))
        End Sub
        
        ''' <summary>
        ''' Rows.Remove takes the row out of the table at once. Unlike DataRow.Delete, it leaves no
        ''' pending deletion for AcceptChanges or RejectChanges to act on.
        ''' </summary>
        Public Sub RemoveistAccomodationSupplyTypeRow(ByVal row As istAccomodationSupplyTypeRow)
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class istAccomodationSupplyTypeRow
        Inherits Global.System.Data.DataRow
        
        ''' <summary>
        ''' Holds the owning table typed, so each property reaches its column field without casting
        ''' Table every time.
        ''' </summary>
        Private tableistAccomodationSupplyType As istAccomodationSupplyTypeDataTable
        
        ''' <summary>
        ''' Only NewRowFromBuilder calls this. Me.Table is already this row's table at this point,
        ''' so the cast succeeds.
        ''' </summary>
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableistAccomodationSupplyType = CType(Me.Table,istAccomodationSupplyTypeDataTable)
        End Sub
        
        ''' <summary>
        ''' No Try is needed, because the column rejects DBNull and NewRow fills in an
        ''' auto-increment value. Because the column is read-only, DataRow refuses this setter for
        ''' rows already in the table.
        ''' </summary>
        Public Property accomsupplytype_UniId() As Integer
            Get
                Return CType(Me(Me.tableistAccomodationSupplyType.accomsupplytype_UniIdColumn),Integer)
            End Get
            Set
                Me(Me.tableistAccomodationSupplyType.accomsupplytype_UniIdColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Casting DBNull to Integer throws InvalidCastException, which is rethrown as
        ''' StrongTypingException with the original as inner exception. Callers should test
        ''' Isaccomsupplytype_accom_UniIdNull first.
        ''' </summary>
        Public Property accomsupplytype_accom_UniId() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableistAccomodationSupplyType.accomsupplytype_accom_UniIdColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistAccomodationSupplyType.accomsupplytype_accom_UniIdColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Reading a DBNull name fails in the same way, so empty names are detected with
        ''' Isaccomsupplytype_NameNull and not by comparing with Nothing.
        ''' </summary>
        Public Property accomsupplytype_Name() As String
            Get
                Try 
                    Return CType(Me(Me.tableistAccomodationSupplyType.accomsupplytype_NameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistAccomodationSupplyType.accomsupplytype_NameColumn) = value
            End Set
        End Property
        
        Public Property accomsupplytype_resturn_UniId() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableistAccomodationSupplyType.accomsupplytype_resturn_UniIdColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistAccomodationSupplyType.accomsupplytype_resturn_UniIdColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Each Is...Null and Set...Null pair covers one nullable column. For example, after
        ''' Setaccomsupplytype_accom_UniIdNull, Isaccomsupplytype_accom_UniIdNull returns True and
        ''' the property getter throws.
        ''' </summary>
        Public Function Isaccomsupplytype_accom_UniIdNull() As Boolean
            Return Me.IsNull(Me.tableistAccomodationSupplyType.accomsupplytype_accom_UniIdColumn)
        End Function
        
        Public Sub Setaccomsupplytype_accom_UniIdNull()
            Me(Me.tableistAccomodationSupplyType.accomsupplytype_accom_UniIdColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isaccomsupplytype_NameNull() As Boolean
            Return Me.IsNull(Me.tableistAccomodationSupplyType.accomsupplytype_NameColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull, which the Name getter then rejects; it does not store an empty String.
        ''' </summary>
        Public Sub Setaccomsupplytype_NameNull()
            Me(Me.tableistAccomodationSupplyType.accomsupplytype_NameColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isaccomsupplytype_resturn_UniIdNull() As Boolean
            Return Me.IsNull(Me.tableistAccomodationSupplyType.accomsupplytype_resturn_UniIdColumn)
        End Function
        
        Public Sub Setaccomsupplytype_resturn_UniIdNull()
            Me(Me.tableistAccomodationSupplyType.accomsupplytype_resturn_UniIdColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class istAccomodationSupplyTypeRowChangeEvent
        Inherits Global.System.EventArgs
        
        ''' <summary>
        ''' Captured once, when the table's hook raises the event; later edits to the row show
        ''' through this reference.
        ''' </summary>
        Private eventRow As istAccomodationSupplyTypeRow
        
        ''' <summary>
        ''' The DataRowAction passed in by the base event, such as Add, Change or Delete.
        ''' </summary>
        Private eventAction As Global.System.Data.DataRowAction
        
        ''' <summary>
        ''' The table override creates a new instance for each notification, pairing the typed row
        ''' with the action.
        ''' </summary>
        Public Sub New(ByVal row As istAccomodationSupplyTypeRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As istAccomodationSupplyTypeRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class istAccomodationRoomTypeDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        ''' <summary>
        ''' Mirrors the supply-type table's column fields under accomroomtype_ names. InitClass and
        ''' InitVars keep them bound the same way.
        ''' </summary>
        Private columnaccomroomtype_UniId As Global.System.Data.DataColumn
        
        Private columnaccomroomtype_accom_UniId As Global.System.Data.DataColumn
        
        Private columnaccomroomtype_Name As Global.System.Data.DataColumn
        
        Private columnaccomroomtype_resturn_UniId As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Creates an empty "istAccomodationRoomType" table; InitClass adds the four columns.
        ''' </summary>
        Friend Sub New()
            MyBase.New("istAccomodationRoomType")
            Me.InitClass
        End Sub
        
        ''' <summary>
        ''' Same copying rules as the supply-type constructor. The source table must belong to a
        ''' DataSet, and the column fields stay Nothing here.
        ''' </summary>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New(table.TableName)
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <>  _
                        table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub
        
        <Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        ''' <summary>
        ''' These accessors are what istAccomodationRoomTypeRow relies on for every read and write.
        ''' </summary>
        Friend ReadOnly Property accomroomtype_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnaccomroomtype_UniId
            End Get
        End Property
        
        Friend ReadOnly Property accomroomtype_accom_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnaccomroomtype_accom_UniId
            End Get
        End Property
        
        Friend ReadOnly Property accomroomtype_NameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnaccomroomtype_Name
            End Get
        End Property
        
        Friend ReadOnly Property accomroomtype_resturn_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnaccomroomtype_resturn_UniId
            End Get
        End Property
        
        ''' <summary>
        ''' Throws for an index out of range or for a row that is not istAccomodationRoomTypeRow.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As istAccomodationRoomTypeRow
            Get
                Return CType(Me.Rows(index),istAccomodationRoomTypeRow)
            End Get
        End Property
        
        Public Event istAccomodationRoomTypeRowChanged As istAccomodationRoomTypeRowChangeEventHandler
        
        Public Event istAccomodationRoomTypeRowChanging As istAccomodationRoomTypeRowChangeEventHandler
        
        Public Event istAccomodationRoomTypeRowDeleted As istAccomodationRoomTypeRowChangeEventHandler
        
        Public Event istAccomodationRoomTypeRowDeleting As istAccomodationRoomTypeRowChangeEventHandler
        
        Public Overloads Sub AddistAccomodationRoomTypeRow(ByVal row As istAccomodationRoomTypeRow)
            Me.Rows.Add(row)
        End Sub
        
        ''' <summary>
        ''' For example, (7, "Double", 3) becomes {Nothing, 7, "Double", 3}. The Nothing keeps the
        ''' auto-increment key, and the order follows the column order in InitClass.
        ''' </summary>
        Public Overloads Function AddistAccomodationRoomTypeRow(ByVal accomroomtype_accom_UniId As Integer, ByVal accomroomtype_Name As String, ByVal accomroomtype_resturn_UniId As Integer) As istAccomodationRoomTypeRow
            Dim ristAccomodationRoomTypeRow As istAccomodationRoomTypeRow = CType(Me.NewRow,istAccomodationRoomTypeRow)
            Dim columnValuesArray() As Object = New Object() {Nothing, accomroomtype_accom_UniId, accomroomtype_Name, accomroomtype_resturn_UniId}
            ristAccomodationRoomTypeRow.ItemArray = columnValuesArray
            Me.Rows.Add(ristAccomodationRoomTypeRow)
            Return ristAccomodationRoomTypeRow
        End Function
        
        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        ''' <summary>
        ''' Rebinds the column fields on the copy, because the base Clone gives the copy its own
        ''' column objects.
        ''' </summary>
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As istAccomodationRoomTypeDataTable = CType(MyBase.Clone,istAccomodationRoomTypeDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New istAccomodationRoomTypeDataTable
        End Function
        
        ''' <summary>
        ''' Name lookups; a missing name leaves its field Nothing.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnaccomroomtype_UniId = MyBase.Columns("accomroomtype_UniId")
            Me.columnaccomroomtype_accom_UniId = MyBase.Columns("accomroomtype_accom_UniId")
            Me.columnaccomroomtype_Name = MyBase.Columns("accomroomtype_Name")
            Me.columnaccomroomtype_resturn_UniId = MyBase.Columns("accomroomtype_resturn_UniId")
        End Sub
        
        ''' <summary>
        ''' Columns get ordinals 0 to 3 in the order added here. accomroomtype_UniId auto-increments
        ''' from 0 in steps of 1, rejects DBNull and is read-only.
        ''' </summary>
        Private Sub InitClass()
            Me.columnaccomroomtype_UniId = New Global.System.Data.DataColumn("accomroomtype_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnaccomroomtype_UniId)
            Me.columnaccomroomtype_accom_UniId = New Global.System.Data.DataColumn("accomroomtype_accom_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnaccomroomtype_accom_UniId)
            Me.columnaccomroomtype_Name = New Global.System.Data.DataColumn("accomroomtype_Name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnaccomroomtype_Name)
            Me.columnaccomroomtype_resturn_UniId = New Global.System.Data.DataColumn("accomroomtype_resturn_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnaccomroomtype_resturn_UniId)
            Me.columnaccomroomtype_UniId.AutoIncrement = true
            Me.columnaccomroomtype_UniId.AllowDBNull = false
            Me.columnaccomroomtype_UniId.ReadOnly = true
        End Sub
        
        Public Function NewistAccomodationRoomTypeRow() As istAccomodationRoomTypeRow
            Return CType(Me.NewRow,istAccomodationRoomTypeRow)
        End Function
        
        ''' <summary>
        ''' Makes every row of this table an istAccomodationRoomTypeRow, which the casts in Item and
        ''' the event hooks depend on.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New istAccomodationRoomTypeRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(istAccomodationRoomTypeRow)
        End Function
        
        ''' <summary>
        ''' Each of the four hooks runs the base handler first and then raises the matching typed
        ''' event with the cast row and e.Action.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent istAccomodationRoomTypeRowChanged(Me, New istAccomodationRoomTypeRowChangeEvent(CType(e.Row,istAccomodationRoomTypeRow), e.Action))
        End Sub
        
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent istAccomodationRoomTypeRowChanging(Me, New istAccomodationRoomTypeRowChangeEvent(CType(e.Row,istAccomodationRoomTypeRow), e.Action))
        End Sub
        
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent istAccomodationRoomTypeRowDeleted(Me, New istAccomodationRoomTypeRowChangeEvent(CType(e.Row,istAccomodationRoomTypeRow), e.Action))
        End Sub
        
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent istAccomodationRoomTypeRowDeleting(Me, New istAccomodationRoomTypeRowChangeEvent(CType(e.Row,istAccomodationRoomTypeRow), e.Action))
        End Sub
        
        ''' <summary>
        ''' Removes the row at once, with no pending deletion kept.
        ''' </summary>
        Public Sub RemoveistAccomodationRoomTypeRow(ByVal row As istAccomodationRoomTypeRow)
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class istAccomodationRoomTypeRow
        Inherits Global.System.Data.DataRow
        
        Private tableistAccomodationRoomType As istAccomodationRoomTypeDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' Caches the owning table typed, so the properties below reach its column fields
            ' directly.
            Me.tableistAccomodationRoomType = CType(Me.Table,istAccomodationRoomTypeDataTable)
        End Sub
        
        ''' <summary>
        ''' Needs no DBNull guard, since the key column rejects DBNull.
        ''' </summary>
        Public Property accomroomtype_UniId() As Integer
            Get
                Return CType(Me(Me.tableistAccomodationRoomType.accomroomtype_UniIdColumn),Integer)
            End Get
            Set
                Me(Me.tableistAccomodationRoomType.accomroomtype_UniIdColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' A DBNull value surfaces as StrongTypingException, so check
        ''' Isaccomroomtype_accom_UniIdNull before reading.
        ''' </summary>
        Public Property accomroomtype_accom_UniId() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableistAccomodationRoomType.accomroomtype_accom_UniIdColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistAccomodationRoomType.accomroomtype_accom_UniIdColumn) = value
            End Set
        End Property
        
        Public Property accomroomtype_Name() As String
            Get
                Try 
                    Return CType(Me(Me.tableistAccomodationRoomType.accomroomtype_NameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistAccomodationRoomType.accomroomtype_NameColumn) = value
            End Set
        End Property
        
        Public Property accomroomtype_resturn_UniId() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableistAccomodationRoomType.accomroomtype_resturn_UniIdColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistAccomodationRoomType.accomroomtype_resturn_UniIdColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Null test and null setter pairs for the three nullable room-type columns.
        ''' </summary>
        Public Function Isaccomroomtype_accom_UniIdNull() As Boolean
            Return Me.IsNull(Me.tableistAccomodationRoomType.accomroomtype_accom_UniIdColumn)
        End Function
        
        Public Sub Setaccomroomtype_accom_UniIdNull()
            Me(Me.tableistAccomodationRoomType.accomroomtype_accom_UniIdColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isaccomroomtype_NameNull() As Boolean
            Return Me.IsNull(Me.tableistAccomodationRoomType.accomroomtype_NameColumn)
        End Function
        
        Public Sub Setaccomroomtype_NameNull()
            Me(Me.tableistAccomodationRoomType.accomroomtype_NameColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isaccomroomtype_resturn_UniIdNull() As Boolean
            Return Me.IsNull(Me.tableistAccomodationRoomType.accomroomtype_resturn_UniIdColumn)
        End Function
        
        Public Sub Setaccomroomtype_resturn_UniIdNull()
            Me(Me.tableistAccomodationRoomType.accomroomtype_resturn_UniIdColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class istAccomodationRoomTypeRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As istAccomodationRoomTypeRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        ''' <summary>
        ''' Pairs the typed room-type row with the base DataRowAction for one notification.
        ''' </summary>
        Public Sub New(ByVal row As istAccomodationRoomTypeRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As istAccomodationRoomTypeRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Partial Public Class istAccomodationDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        ''' <summary>
        ''' Column fields for a three-column table: UniId, Name and resturn_UniId. There is no
        ''' accom_UniId column here.
        ''' </summary>
        Private columnaccom_UniId As Global.System.Data.DataColumn
        
        Private columnaccom_Name As Global.System.Data.DataColumn
        
        Private columnaccom_resturn_UniId As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Creates the "istAccomodation" table and builds its schema through InitClass.
        ''' </summary>
        Friend Sub New()
            MyBase.New("istAccomodation")
            Me.InitClass
        End Sub
        
        ''' <summary>
        ''' The source table must have a DataSet. CaseSensitive, Locale and Namespace are copied
        ''' only where they differ from it; Prefix, MinimumCapacity and DisplayExpression are always
        ''' copied.
        ''' </summary>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New(table.TableName)
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <>  _
                        table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub
        
        ''' <summary>
        ''' Row count taken straight from Rows; hidden from property browsers.
        ''' </summary>
        <Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        ''' <summary>
        ''' Returns the stored column, or Nothing until the fields have been bound.
        ''' </summary>
        Friend ReadOnly Property accom_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnaccom_UniId
            End Get
        End Property
        
        Friend ReadOnly Property accom_NameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnaccom_Name
            End Get
        End Property
        
        Friend ReadOnly Property accom_resturn_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnaccom_resturn_UniId
            End Get
        End Property
        
        ''' <summary>
        ''' Casts the row at index to istAccomodationRow; it throws for an index out of range or a
        ''' row of another class.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As istAccomodationRow
            Get
                Return CType(Me.Rows(index),istAccomodationRow)
            End Get
        End Property
        
        ''' <summary>
        ''' Typed notifications for the istAccomodation table, declared in the same pattern as the
        ''' other two tables.
        ''' </summary>
        Public Event istAccomodationRowChanged As istAccomodationRowChangeEventHandler
        
        Public Event istAccomodationRowChanging As istAccomodationRowChangeEventHandler
        
        Public Event istAccomodationRowDeleted As istAccomodationRowChangeEventHandler
        
        Public Event istAccomodationRowDeleting As istAccomodationRowChangeEventHandler
        
        ''' <summary>
        ''' Rows.Add throws ArgumentException if the row already belongs to a table.
        ''' </summary>
        Public Overloads Sub AddistAccomodationRow(ByVal row As istAccomodationRow)
            Me.Rows.Add(row)
        End Sub
        
    End Class
    
End Class
