' Defines a typed table of reservation-service records and a typed row for reading and writing its
' fields, as part of a DataSet-derived class. InitClass builds the table's column schema, and the
' overrides make DataTable create, list and report rows of the typed row class. Each row keeps a
' reference to its typed table and reads cells through that table's column objects. Getters turn a
' failed cast of a DBNull cell into a StrongTypingException. The table's change and delete hooks
' raise typed events carrying the typed row.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data


Partial Public Class B2CXML
    Inherits DataSet
    
    Partial Public Class isvReservationService_B2CDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable
        
        ''' <summary>
        ''' Builds the table schema: 75 columns, added one after another, then the null and
        ''' read-only rules. The order of the Add calls fixes each column's ordinal, so
        ''' progserv_prog_UniId is ordinal 0 and progserv_UniId is ordinal 1. Moving or inserting a
        ''' column shifts every later ordinal and changes the value order seen by any code that uses
        ''' numeric indexes or ItemArray. Each column field must be assigned here before the row
        ''' properties use it, because they index cells by these column objects.
        ''' </summary>
        Private Sub InitClass()
            ' Each column is built with no expression, so it holds stored values rather than
            ' computed ones. MappingType.Element makes DataSet XML serialization write the value
            ' as a child element named after the column, not as an attribute.
            Me.columnprogserv_prog_UniId = New DataColumn("progserv_prog_UniId", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnprogserv_prog_UniId)
            Me.columnprogserv_UniId = New DataColumn("progserv_UniId", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnprogserv_UniId)
            ' Boolean columns keep DBNull as a third state beside True and False, and the typed
            ' getter throws on that state instead of returning False.
            Me.columnprogserv_Required = New DataColumn("progserv_Required", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnprogserv_Required)
            Me.columnprogserv_transgroup_UniId = New DataColumn("progserv_transgroup_UniId", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnprogserv_transgroup_UniId)
            Me.columnprogserv_client_TechId = New DataColumn("progserv_client_TechId", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnprogserv_client_TechId)
            Me.columnprogserv_realizeservice_TechId = New DataColumn("progserv_realizeservice_TechId", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnprogserv_realizeservice_TechId)
            ' String columns such as this group field have no MaxLength set, so they take text of
            ' any length.
            Me.columnprogserv_Group = New DataColumn("progserv_Group", GetType(System.String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnprogserv_Group)
            Me.columnprogserv_SubGroup = New DataColumn("progserv_SubGroup", GetType(System.String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnprogserv_SubGroup)
            Me.columnprogserv_NonGroup = New DataColumn("progserv_NonGroup", GetType(System.String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnprogserv_NonGroup)
            Me.columnprogserv_Invoiceable = New DataColumn("progserv_Invoiceable", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnprogserv_Invoiceable)
            Me.columnprogserv_Insured = New DataColumn("progserv_Insured", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnprogserv_Insured)
            Me.columnprogserv_servtype_UniId = New DataColumn("progserv_servtype_UniId", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnprogserv_servtype_UniId)
            ' accom_UniId, like the other Int32 key-style columns before servprice_DateFrom apart
            ' from progserv_UniId, stays nullable, and its getter throws when the cell is DBNull.
            Me.columnaccom_UniId = New DataColumn("accom_UniId", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnaccom_UniId)
            Me.columnprogserv_supply_UniId = New DataColumn("progserv_supply_UniId", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnprogserv_supply_UniId)
            Me.columnprogserv_headcount_UniId = New DataColumn("progserv_headcount_UniId", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnprogserv_headcount_UniId)
            ' The two date columns hold full DateTime values, time included, and are typed as Date
            ' on the row.
            Me.columnservprice_DateFrom = New DataColumn("servprice_DateFrom", GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnservprice_DateFrom)
            Me.columnservprice_DateTo = New DataColumn("servprice_DateTo", GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnservprice_DateTo)
            ' Money-style values use Decimal rather than Double, so a value such as 12.5 is stored
            ' exactly and sums of such values gain no binary rounding error.
            Me.columnservprice_Margin = New DataColumn("servprice_Margin", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnservprice_Margin)
            Me.columnservprice_PriceVAT = New DataColumn("servprice_PriceVAT", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnservprice_PriceVAT)
            Me.columnservprice_PricePercentBit = New DataColumn("servprice_PricePercentBit", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnservprice_PricePercentBit)
            Me.columnservprice_PriceGross = New DataColumn("servprice_PriceGross", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnservprice_PriceGross)
            ' servprice_PricePercent is Int32 while servprice_brokeragepercent below is Decimal,
            ' so a whole-number percentage fits here and a fractional one such as 7.5 only fits
            ' the brokerage column.
            Me.columnservprice_PricePercent = New DataColumn("servprice_PricePercent", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnservprice_PricePercent)
            Me.columnservprice_brokzonename_UniId = New DataColumn("servprice_brokzonename_UniId", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnservprice_brokzonename_UniId)
            Me.columnservprice_Brokerage = New DataColumn("servprice_Brokerage", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnservprice_Brokerage)
            Me.columnservprice_brokeragepercent = New DataColumn("servprice_brokeragepercent", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnservprice_brokeragepercent)
            Me.columnservprice_brokeragepercentbit = New DataColumn("servprice_brokeragepercentbit", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnservprice_brokeragepercentbit)
            Me.columnservprice_SupplyPrice = New DataColumn("servprice_SupplyPrice", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnservprice_SupplyPrice)
            Me.columnservprice_UniId = New DataColumn("servprice_UniId", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnservprice_UniId)
            Me.columnservprice_pricecurr_UniId = New DataColumn("servprice_pricecurr_UniId", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnservprice_pricecurr_UniId)
            Me.columnservprice_supplycurr_UniId = New DataColumn("servprice_supplycurr_UniId", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnservprice_supplycurr_UniId)
            ' The seven weekday flags are separate Boolean columns, one for each day from Monday
            ' to Sunday, each nullable on its own.
            Me.columnservprice_Monday = New DataColumn("servprice_Monday", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnservprice_Monday)
            Me.columnservprice_Tuesday = New DataColumn("servprice_Tuesday", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnservprice_Tuesday)
            Me.columnservprice_Wednesday = New DataColumn("servprice_Wednesday", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnservprice_Wednesday)
            Me.columnservprice_Thursday = New DataColumn("servprice_Thursday", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnservprice_Thursday)
            Me.columnservprice_Friday = New DataColumn("servprice_Friday", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnservprice_Friday)
            Me.columnservprice_Saturday = New DataColumn("servprice_Saturday", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnservprice_Saturday)
            Me.columnservprice_Sunday = New DataColumn("servprice_Sunday", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnservprice_Sunday)
            ' The two extension bounds are plain Int32 values, and the table enforces no ordering
            ' between them.
            Me.columnservprice_ExtensionFrom = New DataColumn("servprice_ExtensionFrom", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnservprice_ExtensionFrom)
            Me.columnservprice_ExtensionTo = New DataColumn("servprice_ExtensionTo", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnservprice_ExtensionTo)
            ' The servrule_ columns begin here. Of them, only servrule_UniId is made non-null
            ' below, and only servrule_Name is made read-only.
            Me.columnservrule_UniId = New DataColumn("servrule_UniId", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnservrule_UniId)
            Me.columnservrule_Name = New DataColumn("servrule_Name", GetType(System.String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnservrule_Name)
            Me.columnservrule_servruletype_UniId = New DataColumn("servrule_servruletype_UniId", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnservrule_servruletype_UniId)
            Me.columnservrule_MainBed = New DataColumn("servrule_MainBed", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnservrule_MainBed)
            Me.columnservrule_ExtraBed = New DataColumn("servrule_ExtraBed", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnservrule_ExtraBed)
            Me.columnservrule_Day = New DataColumn("servrule_Day", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnservrule_Day)
            Me.columnservrule_WeekDays = New DataColumn("servrule_WeekDays", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnservrule_WeekDays)
            Me.columnservrule_Other = New DataColumn("servrule_Other", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnservrule_Other)
            Me.columnservrule_AdultNumber = New DataColumn("servrule_AdultNumber", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnservrule_AdultNumber)
            Me.columnservrule_ChildNumber = New DataColumn("servrule_ChildNumber", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnservrule_ChildNumber)
            Me.columnservrule_ChildCounter = New DataColumn("servrule_ChildCounter", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnservrule_ChildCounter)
            Me.columnservrule_EachBedWithParent = New DataColumn("servrule_EachBedWithParent", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnservrule_EachBedWithParent)
            ' SumPrice, Amount and Selected are Int32 and are all set read-only below. Once a row
            ' is in the table, only loading code or a direct column change can alter them.
            Me.columnSumPrice = New DataColumn("SumPrice", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSumPrice)
            Me.columnAmount = New DataColumn("Amount", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAmount)
            Me.columnSelected = New DataColumn("Selected", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSelected)
            ' The unittype_ group mixes Boolean flags with a name and an id, and only
            ' unittype_UniId is made non-null below.
            Me.columnunittype_Unit = New DataColumn("unittype_Unit", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnunittype_Unit)
            Me.columnunittype_UniId = New DataColumn("unittype_UniId", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnunittype_UniId)
            Me.columnunittype_Night = New DataColumn("unittype_Night", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnunittype_Night)
            Me.columnunittype_Day = New DataColumn("unittype_Day", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnunittype_Day)
            Me.columnunittype_Trip = New DataColumn("unittype_Trip", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnunittype_Trip)
            Me.columnunittype_Name = New DataColumn("unittype_Name", GetType(System.String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnunittype_Name)
            Me.columnunittype_Person = New DataColumn("unittype_Person", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnunittype_Person)
            ' The accomroomtype_ columns are all made read-only below, so assigning them on an
            ' attached row raises ReadOnlyException.
            Me.columnaccomroomtype_UniId = New DataColumn("accomroomtype_UniId", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnaccomroomtype_UniId)
            Me.columnaccomroomtype_Bed = New DataColumn("accomroomtype_Bed", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnaccomroomtype_Bed)
            Me.columnaccomroomtype_ExtraBed = New DataColumn("accomroomtype_ExtraBed", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnaccomroomtype_ExtraBed)
            Me.columnaccomroomtype_DateHandler = New DataColumn("accomroomtype_DateHandler", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnaccomroomtype_DateHandler)
            Me.columntransgroup_Name = New DataColumn("transgroup_Name", GetType(System.String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntransgroup_Name)
            Me.columnaccom_Name = New DataColumn("accom_Name", GetType(System.String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnaccom_Name)
            Me.columnaccom_Code = New DataColumn("accom_Code", GetType(System.String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnaccom_Code)
            Me.columnclient_Name = New DataColumn("client_Name", GetType(System.String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnclient_Name)
            Me.columnheadcont_UniId = New DataColumn("headcont_UniId", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnheadcont_UniId)
            Me.columnsupply_Name = New DataColumn("supply_Name", GetType(System.String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnsupply_Name)
            Me.columnprogserv_Name = New DataColumn("progserv_Name", GetType(System.String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnprogserv_Name)
            ' accomcont_Free is typed String while headcount_Free below is Int32. Comparing or
            ' summing the two needs an explicit conversion.
            Me.columnaccomcont_Free = New DataColumn("accomcont_Free", GetType(System.String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnaccomcont_Free)
            Me.columnheadcount_Free = New DataColumn("headcount_Free", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnheadcount_Free)
            Me.columnroomtype_Name = New DataColumn("roomtype_Name", GetType(System.String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnroomtype_Name)
            ' With AllowDBNull false, a row whose progserv_UniId, servprice_UniId, servrule_UniId
            ' or unittype_UniId is still DBNull is refused with NoNullAllowedException when it is
            ' added or its edit ends. A new row must therefore have all four set before Rows.Add.
            Me.columnprogserv_UniId.AllowDBNull = false
            Me.columnservprice_UniId.AllowDBNull = false
            Me.columnservrule_UniId.AllowDBNull = false
            ' ReadOnly lets a column take a value when the row is first stored but refuses changes
            ' after the row has been added to the table. Setting one of these columns on an
            ' attached row raises ReadOnlyException.
            Me.columnservrule_Name.ReadOnly = true
            Me.columnSumPrice.ReadOnly = true
            Me.columnAmount.ReadOnly = true
            Me.columnSelected.ReadOnly = true
            ' unittype_UniId is the only unittype_ column that must hold a value.
            Me.columnunittype_UniId.AllowDBNull = false
            ' The lookup-style columns from here to the end are read-only, so these names, codes
            ' and free counts act as values loaded with the row rather than fields edited through
            ' it.
            Me.columnaccomroomtype_UniId.ReadOnly = true
            Me.columnaccomroomtype_Bed.ReadOnly = true
            Me.columnaccomroomtype_ExtraBed.ReadOnly = true
            Me.columnaccomroomtype_DateHandler.ReadOnly = true
            Me.columntransgroup_Name.ReadOnly = true
            Me.columnaccom_Name.ReadOnly = true
            Me.columnaccom_Code.ReadOnly = true
            Me.columnclient_Name.ReadOnly = true
            Me.columnheadcont_UniId.ReadOnly = true
            Me.columnsupply_Name.ReadOnly = true
            Me.columnprogserv_Name.ReadOnly = true
            Me.columnaccomcont_Free.ReadOnly = true
            Me.columnheadcount_Free.ReadOnly = true
            Me.columnroomtype_Name.ReadOnly = true
        End Sub
        
        ''' <summary>
        ''' Creates a detached row with this table's schema. The cast holds because DataTable.NewRow
        ''' builds rows through the NewRowFromBuilder override below. The row is not in Rows until
        ''' the caller adds it, and the four non-null ids must be set first.
        ''' </summary>
        Public Function NewisvReservationService_B2CRow() As isvReservationService_B2CRow
            Return CType(Me.NewRow,isvReservationService_B2CRow)
        End Function
        
        ''' <summary>
        ''' DataTable calls this factory whenever it creates a row, which is why every row of this
        ''' table is the typed class and the casts in the event hooks and in
        ''' NewisvReservationService_B2CRow succeed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New isvReservationService_B2CRow(builder)
        End Function
        
        ''' <summary>
        ''' Tells DataTable which row class to use when it builds row arrays, such as the arrays
        ''' returned by Select, so those arrays hold the typed rows.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(isvReservationService_B2CRow)
        End Function
        
        ''' <summary>
        ''' The base call runs first, so handlers of the plain RowChanged event see a change before
        ''' handlers of the typed event. e.Action tells handlers whether the change was an add,
        ''' change, commit or rollback.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' The check reads the event's hidden backing delegate. When no handler is attached, it
            ' skips building the event-args object.
            If (Not (Me.isvReservationService_B2CRowChangedEvent) Is Nothing) Then
                RaiseEvent isvReservationService_B2CRowChanged(Me, New isvReservationService_B2CRowChangeEvent(CType(e.Row,isvReservationService_B2CRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Runs before a change is applied. If the base call or a handler throws, the change does
        ''' not happen, which makes this hook a place to veto edits.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.isvReservationService_B2CRowChangingEvent) Is Nothing) Then
                RaiseEvent isvReservationService_B2CRowChanging(Me, New isvReservationService_B2CRowChangeEvent(CType(e.Row,isvReservationService_B2CRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Raised after a row is marked deleted. Reading its current values at this point throws
        ''' DeletedRowInaccessibleException, so handlers should use only the row reference or ask
        ''' for Original values.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.isvReservationService_B2CRowDeletedEvent) Is Nothing) Then
                RaiseEvent isvReservationService_B2CRowDeleted(Me, New isvReservationService_B2CRowChangeEvent(CType(e.Row,isvReservationService_B2CRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Raised before deletion, while the row's current values can still be read.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.isvReservationService_B2CRowDeletingEvent) Is Nothing) Then
                RaiseEvent isvReservationService_B2CRowDeleting(Me, New isvReservationService_B2CRowChangeEvent(CType(e.Row,isvReservationService_B2CRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Rows.Remove takes the row out of the collection at once rather than marking it Deleted.
        ''' No pending delete is left behind for a later data-adapter update. Passing a row that
        ''' belongs to another table throws.
        ''' </summary>
        Public Sub RemoveisvReservationService_B2CRow(ByVal row As isvReservationService_B2CRow)
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Partial Public Class isvReservationService_B2CRow
        Inherits DataRow
        
        ''' <summary>
        ''' The constructor is Friend, so outside code gets rows only through NewRow or the typed
        ''' factory. The builder links the row to the table that created it.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' Me.Table is already set by the base constructor, and caching it as the typed table
            ' lets each property reach its column object without a cast on every access.
            Me.tableisvReservationService_B2C = CType(Me.Table,isvReservationService_B2CDataTable)
        End Sub
        
        ''' <summary>
        ''' Every nullable typed property follows this pattern. The getter reads the cell through
        ''' its DataColumn and converts it with CType. The setter writes through the row indexer,
        ''' which fires the table's changing and changed hooks and converts the value to the column
        ''' type.
        ''' </summary>
        Public Property progserv_prog_UniId() As Integer
            Get
                ' The Try exists because a DBNull cell cannot convert to Integer. For example, a
                ' loaded row with no value here makes CType throw InvalidCastException, which the
                ' catch rethrows.
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.progserv_prog_UniIdColumn),Integer)
                Catch e As InvalidCastException
                    ' Wrapping keeps the original InvalidCastException as the inner exception.
                    ' Callers who expect missing data should test the row with IsNull on the
                    ' column before reading, instead of catching this.
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' Assigning a value that cannot convert to Int32 throws ArgumentException from the
                ' row indexer. Assigning DBNull.Value works only through the untyped indexer,
                ' because this property takes an Integer.
                Me(Me.tableisvReservationService_B2C.progserv_prog_UniIdColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' progserv_UniId has no Try because its column refuses nulls, so a stored row always has a
        ''' value here. A new row read before the value is set still throws, but as a bare
        ''' InvalidCastException rather than a StrongTypingException.
        ''' </summary>
        Public Property progserv_UniId() As Integer
            Get
                Return CType(Me(Me.tableisvReservationService_B2C.progserv_UniIdColumn),Integer)
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.progserv_UniIdColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' A DBNull flag throws rather than reading as False. Code that treats a missing flag as
        ''' False must check IsNull first.
        ''' </summary>
        Public Property progserv_Required() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.progserv_RequiredColumn),Boolean)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.progserv_RequiredColumn) = value
            End Set
        End Property
        
        Public Property progserv_transgroup_UniId() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.progserv_transgroup_UniIdColumn),Integer)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.progserv_transgroup_UniIdColumn) = value
            End Set
        End Property
        
        Public Property progserv_client_TechId() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.progserv_client_TechIdColumn),Integer)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.progserv_client_TechIdColumn) = value
            End Set
        End Property
        
        Public Property progserv_realizeservice_TechId() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.progserv_realizeservice_TechIdColumn),Integer)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.progserv_realizeservice_TechIdColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' String getters throw on DBNull too, because converting DBNull to String fails. An empty
        ''' string is a stored value and reads back as empty, not as an error.
        ''' </summary>
        Public Property progserv_Group() As String
            Get
                Try 
                    ' Option Strict Off lets this CType convert at run time. Even so, the DBNull
                    ' case still reaches the catch.
                    Return CType(Me(Me.tableisvReservationService_B2C.progserv_GroupColumn),String)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.progserv_GroupColumn) = value
            End Set
        End Property
        
        Public Property progserv_SubGroup() As String
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.progserv_SubGroupColumn),String)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.progserv_SubGroupColumn) = value
            End Set
        End Property
        
        Public Property progserv_NonGroup() As String
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.progserv_NonGroupColumn),String)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.progserv_NonGroupColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' progserv_Invoiceable and progserv_Insured follow the same pattern as progserv_Required.
        ''' Each of the three flags is nullable on its own.
        ''' </summary>
        Public Property progserv_Invoiceable() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.progserv_InvoiceableColumn),Boolean)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.progserv_InvoiceableColumn) = value
            End Set
        End Property
        
        Public Property progserv_Insured() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.progserv_InsuredColumn),Boolean)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.progserv_InsuredColumn) = value
            End Set
        End Property
        
        Public Property progserv_servtype_UniId() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.progserv_servtype_UniIdColumn),Integer)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.progserv_servtype_UniIdColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' accom_UniId sits among the progserv_ fields but maps to the accom_UniId column, whose
        ''' name has no progserv_ prefix.
        ''' </summary>
        Public Property accom_UniId() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.accom_UniIdColumn),Integer)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.accom_UniIdColumn) = value
            End Set
        End Property
        
        Public Property progserv_supply_UniId() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.progserv_supply_UniIdColumn),Integer)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.progserv_supply_UniIdColumn) = value
            End Set
        End Property
        
        Public Property progserv_headcount_UniId() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.progserv_headcount_UniIdColumn),Integer)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.progserv_headcount_UniIdColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The Date getter returns the stored DateTime unchanged, time part included. For example,
        ''' a stored 14:30 value on some day reads back with 14:30, not midnight.
        ''' </summary>
        Public Property servprice_DateFrom() As Date
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.servprice_DateFromColumn),Date)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.servprice_DateFromColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Neither the table nor this setter checks that servprice_DateTo is later than
        ''' servprice_DateFrom, so any pair can be stored.
        ''' </summary>
        Public Property servprice_DateTo() As Date
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.servprice_DateToColumn),Date)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.servprice_DateToColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Setting the value 12.5D stores 12.5 exactly. Assigning an Integer such as 5 widens to
        ''' Decimal before the row indexer stores it.
        ''' </summary>
        Public Property servprice_Margin() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.servprice_MarginColumn),Decimal)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.servprice_MarginColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Like the other Decimal getters, this one throws StrongTypingException when the cell is
        ''' DBNull, so a missing VAT value never reads as zero.
        ''' </summary>
        Public Property servprice_PriceVAT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.servprice_PriceVATColumn),Decimal)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.servprice_PriceVATColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
