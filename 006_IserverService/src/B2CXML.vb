' Defines a typed DataTable, nested in the B2CXML DataSet, that holds one flat reservation-service
' row per entry. Each row joins program-service, service-price, service-rule, unit-type and
' room-type values with display names. Private DataColumn fields cache the table's columns:
' InitVars fills them by looking up each column by name, and the Friend accessors hand those
' cached references to other code. Rows are added either as ready-made rows or from 75 values that
' an add overload assigns by position through ItemArray. InitVars has to run after the columns
' exist; otherwise the fields and their accessors give Nothing. Clone calls it again so that a
' copy points at its own columns.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization


Partial Public Class B2CXML
    Inherits System.Data.DataSet
    
    Partial Public Class isvReservationService_B2CDataTable
        Inherits System.Data.DataTable
        Implements System.Collections.IEnumerable
        
        ''' <summary>
        ''' InitVars binds this field to the column named progserv_prog_UniId. It is the only cached
        ''' field that no Friend accessor below returns. Other code reaches it through Columns by
        ''' name, or as entry 0 of the add overload's value array.
        ''' </summary>
        Private columnprogserv_prog_UniId As System.Data.DataColumn
        
        ''' <summary>
        ''' Each field from here down caches one DataColumn, so callers avoid a lookup by name on
        ''' every access. A field stays Nothing until InitVars runs, and stays Nothing after that if
        ''' the table has no column of that name.
        ''' </summary>
        Private columnprogserv_UniId As System.Data.DataColumn
        
        ''' <summary>
        ''' The add overload takes this flag as a non-nullable Boolean, so rows built through that
        ''' overload always carry True or False here, never DBNull.
        ''' </summary>
        Private columnprogserv_Required As System.Data.DataColumn
        
        Private columnprogserv_transgroup_UniId As System.Data.DataColumn
        
        Private columnprogserv_client_TechId As System.Data.DataColumn
        
        Private columnprogserv_realizeservice_TechId As System.Data.DataColumn
        
        ''' <summary>
        ''' Group, SubGroup and NonGroup arrive as Strings at entries 6 to 8 of the add overload's
        ''' array. A Nothing string there leaves the column at its NewRow value instead of
        ''' overwriting it.
        ''' </summary>
        Private columnprogserv_Group As System.Data.DataColumn
        
        Private columnprogserv_SubGroup As System.Data.DataColumn
        
        Private columnprogserv_NonGroup As System.Data.DataColumn
        
        ''' <summary>
        ''' Invoiceable and Insured are Boolean flags at entries 9 and 10, handed over as plain
        ''' values rather than nullable ones.
        ''' </summary>
        Private columnprogserv_Invoiceable As System.Data.DataColumn
        
        Private columnprogserv_Insured As System.Data.DataColumn
        
        Private columnprogserv_servtype_UniId As System.Data.DataColumn
        
        ''' <summary>
        ''' Despite its accom prefix, this column sits among the progserv values, at entry 12 of the
        ''' add overload's array. Its position there, not its name, decides which value it receives.
        ''' </summary>
        Private columnaccom_UniId As System.Data.DataColumn
        
        Private columnprogserv_supply_UniId As System.Data.DataColumn
        
        ''' <summary>
        ''' Distinct from the headcont_UniId column further down: this one is entry 14, that one
        ''' entry 69. Values for the two are never swapped by name.
        ''' </summary>
        Private columnprogserv_headcount_UniId As System.Data.DataColumn
        
        ''' <summary>
        ''' DateFrom and DateTo come from non-nullable Date parameters at entries 15 and 16. A
        ''' caller passing Nothing stores the Date default of 1/1/0001, not DBNull.
        ''' </summary>
        Private columnservprice_DateFrom As System.Data.DataColumn
        
        Private columnservprice_DateTo As System.Data.DataColumn
        
        ''' <summary>
        ''' The add overload passes the margin as Decimal, PricePercent as Integer and
        ''' brokeragepercent as Decimal. The row converts each value to its column's DataType, so a
        ''' mismatch only shows at run time.
        ''' </summary>
        Private columnservprice_Margin As System.Data.DataColumn
        
        Private columnservprice_PriceVAT As System.Data.DataColumn
        
        ''' <summary>
        ''' This Boolean sits at entry 19, next to PriceVAT, PriceGross and PricePercent at entries
        ''' 18, 20 and 21, and travels with them in the same value array.
        ''' </summary>
        Private columnservprice_PricePercentBit As System.Data.DataColumn
        
        Private columnservprice_PriceGross As System.Data.DataColumn
        
        Private columnservprice_PricePercent As System.Data.DataColumn
        
        ''' <summary>
        ''' The brokerage-zone id, Brokerage amount, brokerage percent and its flag fill entries 22
        ''' to 25 in that order.
        ''' </summary>
        Private columnservprice_brokzonename_UniId As System.Data.DataColumn
        
        Private columnservprice_Brokerage As System.Data.DataColumn
        
        Private columnservprice_brokeragepercent As System.Data.DataColumn
        
        Private columnservprice_brokeragepercentbit As System.Data.DataColumn
        
        Private columnservprice_SupplyPrice As System.Data.DataColumn
        
        ''' <summary>
        ''' servprice_UniId (entry 27) comes after SupplyPrice (entry 26), not at the start of the
        ''' servprice group. The array order must follow the columns, not the naming.
        ''' </summary>
        Private columnservprice_UniId As System.Data.DataColumn
        
        ''' <summary>
        ''' Two separate currency ids, one for the price (entry 28) and one for the supply price
        ''' (entry 29). Swapping them in the array would silently swap currencies.
        ''' </summary>
        Private columnservprice_pricecurr_UniId As System.Data.DataColumn
        
        Private columnservprice_supplycurr_UniId As System.Data.DataColumn
        
        ''' <summary>
        ''' The seven weekday flags fill entries 30 to 36, Monday first and Sunday last, each as a
        ''' non-nullable Boolean.
        ''' </summary>
        Private columnservprice_Monday As System.Data.DataColumn
        
        Private columnservprice_Tuesday As System.Data.DataColumn
        
        Private columnservprice_Wednesday As System.Data.DataColumn
        
        Private columnservprice_Thursday As System.Data.DataColumn
        
        Private columnservprice_Friday As System.Data.DataColumn
        
        Private columnservprice_Saturday As System.Data.DataColumn
        
        Private columnservprice_Sunday As System.Data.DataColumn
        
        ''' <summary>
        ''' ExtensionFrom and ExtensionTo are Integers at entries 37 and 38. They close the
        ''' servprice block before the servrule values begin at entry 39.
        ''' </summary>
        Private columnservprice_ExtensionFrom As System.Data.DataColumn
        
        Private columnservprice_ExtensionTo As System.Data.DataColumn
        
        ''' <summary>
        ''' The servrule block runs from entry 39 (this id) to entry 50 (EachBedWithParent), mixing
        ''' Integer ids and counts with Boolean flags.
        ''' </summary>
        Private columnservrule_UniId As System.Data.DataColumn
        
        Private columnservrule_Name As System.Data.DataColumn
        
        Private columnservrule_servruletype_UniId As System.Data.DataColumn
        
        Private columnservrule_MainBed As System.Data.DataColumn
        
        Private columnservrule_ExtraBed As System.Data.DataColumn
        
        Private columnservrule_Day As System.Data.DataColumn
        
        Private columnservrule_WeekDays As System.Data.DataColumn
        
        Private columnservrule_Other As System.Data.DataColumn
        
        ''' <summary>
        ''' AdultNumber, ChildNumber and ChildCounter are taken as Integer. With Option Strict Off,
        ''' a Decimal argument is rounded half to even on the way in, so 2.5 becomes 2 and 3.5
        ''' becomes 4.
        ''' </summary>
        Private columnservrule_AdultNumber As System.Data.DataColumn
        
        Private columnservrule_ChildNumber As System.Data.DataColumn
        
        Private columnservrule_ChildCounter As System.Data.DataColumn
        
        Private columnservrule_EachBedWithParent As System.Data.DataColumn
        
        ''' <summary>
        ''' SumPrice, Amount and Selected (entries 51 to 53) are Integer parameters of the add
        ''' overload. A fractional sum is rounded before it reaches the row: 10.5 arrives as 10,
        ''' 11.5 as 12.
        ''' </summary>
        Private columnSumPrice As System.Data.DataColumn
        
        Private columnAmount As System.Data.DataColumn
        
        Private columnSelected As System.Data.DataColumn
        
        ''' <summary>
        ''' The unit-type block covers entries 54 to 60. It is mostly Boolean flags, with the id at
        ''' 55 and the name String at 59.
        ''' </summary>
        Private columnunittype_Unit As System.Data.DataColumn
        
        Private columnunittype_UniId As System.Data.DataColumn
        
        Private columnunittype_Night As System.Data.DataColumn
        
        Private columnunittype_Day As System.Data.DataColumn
        
        Private columnunittype_Trip As System.Data.DataColumn
        
        Private columnunittype_Name As System.Data.DataColumn
        
        Private columnunittype_Person As System.Data.DataColumn
        
        ''' <summary>
        ''' Bed and ExtraBed arrive as Integer counts at entries 62 and 63. DateHandler is a Boolean
        ''' at 64.
        ''' </summary>
        Private columnaccomroomtype_UniId As System.Data.DataColumn
        
        Private columnaccomroomtype_Bed As System.Data.DataColumn
        
        Private columnaccomroomtype_ExtraBed As System.Data.DataColumn
        
        Private columnaccomroomtype_DateHandler As System.Data.DataColumn
        
        ''' <summary>
        ''' From here the table carries display names and free-capacity values (entries 65 to 74)
        ''' alongside the ids above.
        ''' </summary>
        Private columntransgroup_Name As System.Data.DataColumn
        
        Private columnaccom_Name As System.Data.DataColumn
        
        Private columnaccom_Code As System.Data.DataColumn
        
        Private columnclient_Name As System.Data.DataColumn
        
        ''' <summary>
        ''' Spelled headcont, not headcount. InitVars looks it up under exactly that spelling, so
        ''' the column name has to match it.
        ''' </summary>
        Private columnheadcont_UniId As System.Data.DataColumn
        
        Private columnsupply_Name As System.Data.DataColumn
        
        Private columnprogserv_Name As System.Data.DataColumn
        
        ''' <summary>
        ''' Typed as String in the add overload, while headcount_Free (entry 73) is an Integer. The
        ''' two free values are not handled alike.
        ''' </summary>
        Private columnaccomcont_Free As System.Data.DataColumn
        
        Private columnheadcount_Free As System.Data.DataColumn
        
        Private columnroomtype_Name As System.Data.DataColumn
        
        ''' <summary>
        ''' Each Friend accessor below returns its cached field as is, with no lookup or null check.
        ''' Its result is therefore Nothing until InitVars has bound the field. Friend limits these
        ''' accessors to the declaring assembly.
        ''' </summary>
        Friend ReadOnly Property progserv_UniIdColumn() As System.Data.DataColumn
            Get
                Return Me.columnprogserv_UniId
            End Get
        End Property
        
        Friend ReadOnly Property progserv_RequiredColumn() As System.Data.DataColumn
            Get
                Return Me.columnprogserv_Required
            End Get
        End Property
        
        Friend ReadOnly Property progserv_transgroup_UniIdColumn() As System.Data.DataColumn
            Get
                Return Me.columnprogserv_transgroup_UniId
            End Get
        End Property
        
        Friend ReadOnly Property progserv_client_TechIdColumn() As System.Data.DataColumn
            Get
                Return Me.columnprogserv_client_TechId
            End Get
        End Property
        
        Friend ReadOnly Property progserv_realizeservice_TechIdColumn() As System.Data.DataColumn
            Get
                Return Me.columnprogserv_realizeservice_TechId
            End Get
        End Property
        
        Friend ReadOnly Property progserv_GroupColumn() As System.Data.DataColumn
            Get
                Return Me.columnprogserv_Group
            End Get
        End Property
        
        Friend ReadOnly Property progserv_SubGroupColumn() As System.Data.DataColumn
            Get
                Return Me.columnprogserv_SubGroup
            End Get
        End Property
        
        Friend ReadOnly Property progserv_NonGroupColumn() As System.Data.DataColumn
            Get
                Return Me.columnprogserv_NonGroup
            End Get
        End Property
        
        Friend ReadOnly Property progserv_InvoiceableColumn() As System.Data.DataColumn
            Get
                Return Me.columnprogserv_Invoiceable
            End Get
        End Property
        
        Friend ReadOnly Property progserv_InsuredColumn() As System.Data.DataColumn
            Get
                Return Me.columnprogserv_Insured
            End Get
        End Property
        
        Friend ReadOnly Property progserv_servtype_UniIdColumn() As System.Data.DataColumn
            Get
                Return Me.columnprogserv_servtype_UniId
            End Get
        End Property
        
        Friend ReadOnly Property accom_UniIdColumn() As System.Data.DataColumn
            Get
                Return Me.columnaccom_UniId
            End Get
        End Property
        
        Friend ReadOnly Property progserv_supply_UniIdColumn() As System.Data.DataColumn
            Get
                Return Me.columnprogserv_supply_UniId
            End Get
        End Property
        
        Friend ReadOnly Property progserv_headcount_UniIdColumn() As System.Data.DataColumn
            Get
                Return Me.columnprogserv_headcount_UniId
            End Get
        End Property
        
        ''' <summary>
        ''' Hands out the DateFrom column that the add overload fills from entry 15.
        ''' </summary>
        Friend ReadOnly Property servprice_DateFromColumn() As System.Data.DataColumn
            Get
                Return Me.columnservprice_DateFrom
            End Get
        End Property
        
        Friend ReadOnly Property servprice_DateToColumn() As System.Data.DataColumn
            Get
                Return Me.columnservprice_DateTo
            End Get
        End Property
        
        Friend ReadOnly Property servprice_MarginColumn() As System.Data.DataColumn
            Get
                Return Me.columnservprice_Margin
            End Get
        End Property
        
        Friend ReadOnly Property servprice_PriceVATColumn() As System.Data.DataColumn
            Get
                Return Me.columnservprice_PriceVAT
            End Get
        End Property
        
        Friend ReadOnly Property servprice_PricePercentBitColumn() As System.Data.DataColumn
            Get
                Return Me.columnservprice_PricePercentBit
            End Get
        End Property
        
        Friend ReadOnly Property servprice_PriceGrossColumn() As System.Data.DataColumn
            Get
                Return Me.columnservprice_PriceGross
            End Get
        End Property
        
        Friend ReadOnly Property servprice_PricePercentColumn() As System.Data.DataColumn
            Get
                Return Me.columnservprice_PricePercent
            End Get
        End Property
        
        Friend ReadOnly Property servprice_brokzonename_UniIdColumn() As System.Data.DataColumn
            Get
                Return Me.columnservprice_brokzonename_UniId
            End Get
        End Property
        
        Friend ReadOnly Property servprice_BrokerageColumn() As System.Data.DataColumn
            Get
                Return Me.columnservprice_Brokerage
            End Get
        End Property
        
        Friend ReadOnly Property servprice_brokeragepercentColumn() As System.Data.DataColumn
            Get
                Return Me.columnservprice_brokeragepercent
            End Get
        End Property
        
        Friend ReadOnly Property servprice_brokeragepercentbitColumn() As System.Data.DataColumn
            Get
                Return Me.columnservprice_brokeragepercentbit
            End Get
        End Property
        
        Friend ReadOnly Property servprice_SupplyPriceColumn() As System.Data.DataColumn
            Get
                Return Me.columnservprice_SupplyPrice
            End Get
        End Property
        
        Friend ReadOnly Property servprice_UniIdColumn() As System.Data.DataColumn
            Get
                Return Me.columnservprice_UniId
            End Get
        End Property
        
        Friend ReadOnly Property servprice_pricecurr_UniIdColumn() As System.Data.DataColumn
            Get
                Return Me.columnservprice_pricecurr_UniId
            End Get
        End Property
        
        Friend ReadOnly Property servprice_supplycurr_UniIdColumn() As System.Data.DataColumn
            Get
                Return Me.columnservprice_supplycurr_UniId
            End Get
        End Property
        
        ''' <summary>
        ''' The seven weekday accessors run Monday to Sunday, matching entries 30 to 36 of the value
        ''' array.
        ''' </summary>
        Friend ReadOnly Property servprice_MondayColumn() As System.Data.DataColumn
            Get
                Return Me.columnservprice_Monday
            End Get
        End Property
        
        Friend ReadOnly Property servprice_TuesdayColumn() As System.Data.DataColumn
            Get
                Return Me.columnservprice_Tuesday
            End Get
        End Property
        
        Friend ReadOnly Property servprice_WednesdayColumn() As System.Data.DataColumn
            Get
                Return Me.columnservprice_Wednesday
            End Get
        End Property
        
        Friend ReadOnly Property servprice_ThursdayColumn() As System.Data.DataColumn
            Get
                Return Me.columnservprice_Thursday
            End Get
        End Property
        
        Friend ReadOnly Property servprice_FridayColumn() As System.Data.DataColumn
            Get
                Return Me.columnservprice_Friday
            End Get
        End Property
        
        Friend ReadOnly Property servprice_SaturdayColumn() As System.Data.DataColumn
            Get
                Return Me.columnservprice_Saturday
            End Get
        End Property
        
        Friend ReadOnly Property servprice_SundayColumn() As System.Data.DataColumn
            Get
                Return Me.columnservprice_Sunday
            End Get
        End Property
        
        Friend ReadOnly Property servprice_ExtensionFromColumn() As System.Data.DataColumn
            Get
                Return Me.columnservprice_ExtensionFrom
            End Get
        End Property
        
        Friend ReadOnly Property servprice_ExtensionToColumn() As System.Data.DataColumn
            Get
                Return Me.columnservprice_ExtensionTo
            End Get
        End Property
        
        ''' <summary>
        ''' The servrule accessors start here and mirror the servrule block at entries 39 to 50.
        ''' </summary>
        Friend ReadOnly Property servrule_UniIdColumn() As System.Data.DataColumn
            Get
                Return Me.columnservrule_UniId
            End Get
        End Property
        
        Friend ReadOnly Property servrule_NameColumn() As System.Data.DataColumn
            Get
                Return Me.columnservrule_Name
            End Get
        End Property
        
        Friend ReadOnly Property servrule_servruletype_UniIdColumn() As System.Data.DataColumn
            Get
                Return Me.columnservrule_servruletype_UniId
            End Get
        End Property
        
        Friend ReadOnly Property servrule_MainBedColumn() As System.Data.DataColumn
            Get
                Return Me.columnservrule_MainBed
            End Get
        End Property
        
        Friend ReadOnly Property servrule_ExtraBedColumn() As System.Data.DataColumn
            Get
                Return Me.columnservrule_ExtraBed
            End Get
        End Property
        
        Friend ReadOnly Property servrule_DayColumn() As System.Data.DataColumn
            Get
                Return Me.columnservrule_Day
            End Get
        End Property
        
        Friend ReadOnly Property servrule_WeekDaysColumn() As System.Data.DataColumn
            Get
                Return Me.columnservrule_WeekDays
            End Get
        End Property
        
        Friend ReadOnly Property servrule_OtherColumn() As System.Data.DataColumn
            Get
                Return Me.columnservrule_Other
            End Get
        End Property
        
        Friend ReadOnly Property servrule_AdultNumberColumn() As System.Data.DataColumn
            Get
                Return Me.columnservrule_AdultNumber
            End Get
        End Property
        
        Friend ReadOnly Property servrule_ChildNumberColumn() As System.Data.DataColumn
            Get
                Return Me.columnservrule_ChildNumber
            End Get
        End Property
        
        Friend ReadOnly Property servrule_ChildCounterColumn() As System.Data.DataColumn
            Get
                Return Me.columnservrule_ChildCounter
            End Get
        End Property
        
        Friend ReadOnly Property servrule_EachBedWithParentColumn() As System.Data.DataColumn
            Get
                Return Me.columnservrule_EachBedWithParent
            End Get
        End Property
        
        ''' <summary>
        ''' SumPrice, Amount and Selected have no prefix. The cached fields and InitVars use these
        ''' bare names, so the columns must carry them exactly.
        ''' </summary>
        Friend ReadOnly Property SumPriceColumn() As System.Data.DataColumn
            Get
                Return Me.columnSumPrice
            End Get
        End Property
        
        Friend ReadOnly Property AmountColumn() As System.Data.DataColumn
            Get
                Return Me.columnAmount
            End Get
        End Property
        
        Friend ReadOnly Property SelectedColumn() As System.Data.DataColumn
            Get
                Return Me.columnSelected
            End Get
        End Property
        
        Friend ReadOnly Property unittype_UnitColumn() As System.Data.DataColumn
            Get
                Return Me.columnunittype_Unit
            End Get
        End Property
        
        Friend ReadOnly Property unittype_UniIdColumn() As System.Data.DataColumn
            Get
                Return Me.columnunittype_UniId
            End Get
        End Property
        
        Friend ReadOnly Property unittype_NightColumn() As System.Data.DataColumn
            Get
                Return Me.columnunittype_Night
            End Get
        End Property
        
        Friend ReadOnly Property unittype_DayColumn() As System.Data.DataColumn
            Get
                Return Me.columnunittype_Day
            End Get
        End Property
        
        Friend ReadOnly Property unittype_TripColumn() As System.Data.DataColumn
            Get
                Return Me.columnunittype_Trip
            End Get
        End Property
        
        Friend ReadOnly Property unittype_NameColumn() As System.Data.DataColumn
            Get
                Return Me.columnunittype_Name
            End Get
        End Property
        
        Friend ReadOnly Property unittype_PersonColumn() As System.Data.DataColumn
            Get
                Return Me.columnunittype_Person
            End Get
        End Property
        
        ''' <summary>
        ''' These accessors expose the room-type bed columns, filled from entries 61 to 64.
        ''' </summary>
        Friend ReadOnly Property accomroomtype_UniIdColumn() As System.Data.DataColumn
            Get
                Return Me.columnaccomroomtype_UniId
            End Get
        End Property
        
        Friend ReadOnly Property accomroomtype_BedColumn() As System.Data.DataColumn
            Get
                Return Me.columnaccomroomtype_Bed
            End Get
        End Property
        
        Friend ReadOnly Property accomroomtype_ExtraBedColumn() As System.Data.DataColumn
            Get
                Return Me.columnaccomroomtype_ExtraBed
            End Get
        End Property
        
        Friend ReadOnly Property accomroomtype_DateHandlerColumn() As System.Data.DataColumn
            Get
                Return Me.columnaccomroomtype_DateHandler
            End Get
        End Property
        
        Friend ReadOnly Property transgroup_NameColumn() As System.Data.DataColumn
            Get
                Return Me.columntransgroup_Name
            End Get
        End Property
        
        Friend ReadOnly Property accom_NameColumn() As System.Data.DataColumn
            Get
                Return Me.columnaccom_Name
            End Get
        End Property
        
        Friend ReadOnly Property accom_CodeColumn() As System.Data.DataColumn
            Get
                Return Me.columnaccom_Code
            End Get
        End Property
        
        Friend ReadOnly Property client_NameColumn() As System.Data.DataColumn
            Get
                Return Me.columnclient_Name
            End Get
        End Property
        
        ''' <summary>
        ''' Returns the column cached under the headcont spelling. A column named any other way
        ''' leaves this Nothing.
        ''' </summary>
        Friend ReadOnly Property headcont_UniIdColumn() As System.Data.DataColumn
            Get
                Return Me.columnheadcont_UniId
            End Get
        End Property
        
        Friend ReadOnly Property supply_NameColumn() As System.Data.DataColumn
            Get
                Return Me.columnsupply_Name
            End Get
        End Property
        
        Friend ReadOnly Property progserv_NameColumn() As System.Data.DataColumn
            Get
                Return Me.columnprogserv_Name
            End Get
        End Property
        
        Friend ReadOnly Property accomcont_FreeColumn() As System.Data.DataColumn
            Get
                Return Me.columnaccomcont_Free
            End Get
        End Property
        
        Friend ReadOnly Property headcount_FreeColumn() As System.Data.DataColumn
            Get
                Return Me.columnheadcount_Free
            End Get
        End Property
        
        ''' <summary>
        ''' Last accessor, for the column filled from entry 74, the final value of the add overload.
        ''' </summary>
        Friend ReadOnly Property roomtype_NameColumn() As System.Data.DataColumn
            Get
                Return Me.columnroomtype_Name
            End Get
        End Property
        
        ''' <summary>
        ''' Indexes by position into Rows and casts the result to the typed row. An index outside 0
        ''' to Count-1 throws IndexOutOfRangeException. The cast throws InvalidCastException if the
        ''' stored row is not an isvReservationService_B2CRow.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As isvReservationService_B2CRow
            Get
                Return CType(Me.Rows(index),isvReservationService_B2CRow)
            End Get
        End Property
        
        ''' <summary>
        ''' Appends a row the caller already built. Rows.Add throws ArgumentException if that row
        ''' already belongs to this table or to another one, and any constraints on the table are
        ''' checked during the add.
        ''' </summary>
        Public Overloads Sub AddisvReservationService_B2CRow(ByVal row As isvReservationService_B2CRow)
            Me.Rows.Add(row)
        End Sub
        
        ''' <summary>
        ''' Creates, fills and appends a row in one call from all 75 values, then returns the
        ''' attached row so the caller can keep working with it.
        ''' </summary>
        Public Overloads Function AddisvReservationService_B2CRow( _
                    ByVal progserv_prog_UniId As Integer,  _
                    ByVal progserv_UniId As Integer,  _
                    ByVal progserv_Required As Boolean,  _
                    ByVal progserv_transgroup_UniId As Integer,  _
                    ByVal progserv_client_TechId As Integer,  _
                    ByVal progserv_realizeservice_TechId As Integer,  _
                    ByVal progserv_Group As String,  _
                    ByVal progserv_SubGroup As String,  _
                    ByVal progserv_NonGroup As String,  _
                    ByVal progserv_Invoiceable As Boolean,  _
                    ByVal progserv_Insured As Boolean,  _
                    ByVal progserv_servtype_UniId As Integer,  _
                    ByVal accom_UniId As Integer,  _
                    ByVal progserv_supply_UniId As Integer,  _
                    ByVal progserv_headcount_UniId As Integer,  _
                    ByVal servprice_DateFrom As Date,  _
                    ByVal servprice_DateTo As Date,  _
                    ByVal servprice_Margin As Decimal,  _
                    ByVal servprice_PriceVAT As Decimal,  _
                    ByVal servprice_PricePercentBit As Boolean,  _
                    ByVal servprice_PriceGross As Decimal,  _
                    ByVal servprice_PricePercent As Integer,  _
                    ByVal servprice_brokzonename_UniId As Integer,  _
                    ByVal servprice_Brokerage As Decimal,  _
                    ByVal servprice_brokeragepercent As Decimal,  _
                    ByVal servprice_brokeragepercentbit As Boolean,  _
                    ByVal servprice_SupplyPrice As Decimal,  _
                    ByVal servprice_UniId As Integer,  _
                    ByVal servprice_pricecurr_UniId As Integer,  _
                    ByVal servprice_supplycurr_UniId As Integer,  _
                    ByVal servprice_Monday As Boolean,  _
                    ByVal servprice_Tuesday As Boolean,  _
                    ByVal servprice_Wednesday As Boolean,  _
                    ByVal servprice_Thursday As Boolean,  _
                    ByVal servprice_Friday As Boolean,  _
                    ByVal servprice_Saturday As Boolean,  _
                    ByVal servprice_Sunday As Boolean,  _
                    ByVal servprice_ExtensionFrom As Integer,  _
                    ByVal servprice_ExtensionTo As Integer,  _
                    ByVal servrule_UniId As Integer,  _
                    ByVal servrule_Name As String,  _
                    ByVal servrule_servruletype_UniId As Integer,  _
                    ByVal servrule_MainBed As Boolean,  _
                    ByVal servrule_ExtraBed As Boolean,  _
                    ByVal servrule_Day As Boolean,  _
                    ByVal servrule_WeekDays As Boolean,  _
                    ByVal servrule_Other As Boolean,  _
                    ByVal servrule_AdultNumber As Integer,  _
                    ByVal servrule_ChildNumber As Integer,  _
                    ByVal servrule_ChildCounter As Integer,  _
                    ByVal servrule_EachBedWithParent As Boolean,  _
                    ByVal SumPrice As Integer,  _
                    ByVal Amount As Integer,  _
                    ByVal Selected As Integer,  _
                    ByVal unittype_Unit As Boolean,  _
                    ByVal unittype_UniId As Integer,  _
                    ByVal unittype_Night As Boolean,  _
                    ByVal unittype_Day As Boolean,  _
                    ByVal unittype_Trip As Boolean,  _
                    ByVal unittype_Name As String,  _
                    ByVal unittype_Person As Boolean,  _
                    ByVal accomroomtype_UniId As Integer,  _
                    ByVal accomroomtype_Bed As Integer,  _
                    ByVal accomroomtype_ExtraBed As Integer,  _
                    ByVal accomroomtype_DateHandler As Boolean,  _
                    ByVal transgroup_Name As String,  _
                    ByVal accom_Name As String,  _
                    ByVal accom_Code As String,  _
                    ByVal client_Name As String,  _
                    ByVal headcont_UniId As Integer,  _
                    ByVal supply_Name As String,  _
                    ByVal progserv_Name As String,  _
                    ByVal accomcont_Free As String,  _
                    ByVal headcount_Free As Integer,  _
                    ByVal roomtype_Name As String) As isvReservationService_B2CRow
            ' NewRow gives a detached row that holds the columns' default values. The cast assumes
            ' the table produces the typed row class and throws InvalidCastException otherwise.
            Dim rowisvReservationService_B2CRow As isvReservationService_B2CRow = CType(Me.NewRow,isvReservationService_B2CRow)
            ' ItemArray assigns by position, so the entries follow the table's column order, not
            ' their names. Entry 0 goes to the first column, entry 15 (servprice_DateFrom) to the
            ' sixteenth, and entry 74 (roomtype_Name) to the last. Adding, removing or moving a
            ' column requires the same change here and in the parameter list, or values land in
            ' the wrong columns.
            Dim columnValuesArray() As Object = New Object() {progserv_prog_UniId, progserv_UniId, progserv_Required, progserv_transgroup_UniId, progserv_client_TechId, progserv_realizeservice_TechId, progserv_Group, progserv_SubGroup, progserv_NonGroup, progserv_Invoiceable, progserv_Insured, progserv_servtype_UniId, accom_UniId, progserv_supply_UniId, progserv_headcount_UniId, servprice_DateFrom, servprice_DateTo, servprice_Margin, servprice_PriceVAT, servprice_PricePercentBit, servprice_PriceGross, servprice_PricePercent, servprice_brokzonename_UniId, servprice_Brokerage, servprice_brokeragepercent, servprice_brokeragepercentbit, servprice_SupplyPrice, servprice_UniId, servprice_pricecurr_UniId, servprice_supplycurr_UniId, servprice_Monday, servprice_Tuesday, servprice_Wednesday, servprice_Thursday, servprice_Friday, servprice_Saturday, servprice_Sunday, servprice_ExtensionFrom, servprice_ExtensionTo, servrule_UniId, servrule_Name, servrule_servruletype_UniId, servrule_MainBed, servrule_ExtraBed, servrule_Day, servrule_WeekDays, servrule_Other, servrule_AdultNumber, servrule_ChildNumber, servrule_ChildCounter, servrule_EachBedWithParent, SumPrice, Amount, Selected, unittype_Unit, unittype_UniId, unittype_Night, unittype_Day, unittype_Trip, unittype_Name, unittype_Person, accomroomtype_UniId, accomroomtype_Bed, accomroomtype_ExtraBed, accomroomtype_DateHandler, transgroup_Name, accom_Name, accom_Code, client_Name, headcont_UniId, supply_Name, progserv_Name, accomcont_Free, headcount_Free, roomtype_Name}
            ' Setting ItemArray converts each entry to its column's DataType and throws if a value
            ' cannot be converted. An array longer than the column count throws ArgumentException.
            ' A Nothing entry, possible here only for the String parameters, leaves that column at
            ' its NewRow value.
            rowisvReservationService_B2CRow.ItemArray = columnValuesArray
            ' The row is attached only at this step. If the add fails, the exception skips the
            ' return, so the caller never receives a row that was not added.
            Me.Rows.Add(rowisvReservationService_B2CRow)
            Return rowisvReservationService_B2CRow
        End Function
        
        ''' <summary>
        ''' Lets For Each run straight over the table by delegating to Rows. The items come back as
        ''' Object, so a loop variable declared as the typed row depends on a cast at run time.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        ''' <summary>
        ''' DataTable.Clone copies the schema without the rows and obtains the new instance through
        ''' CreateInstance, which is why the cast to this derived type succeeds.
        ''' </summary>
        Public Overrides Function Clone() As System.Data.DataTable
            Dim cln As isvReservationService_B2CDataTable = CType(MyBase.Clone,isvReservationService_B2CDataTable)
            ' The clone owns its own DataColumn objects. Looking the names up again here makes the
            ' clone's accessors return its columns rather than whatever its fields held after
            ' construction.
            cln.InitVars
            Return cln
        End Function
        
        ''' <summary>
        ''' The DataTable base calls this when it needs a fresh instance of the table, as in Clone
        ''' and Copy. Without this override those calls would produce a plain DataTable, and the
        ''' cast in Clone would fail.
        ''' </summary>
        Protected Overrides Function CreateInstance() As System.Data.DataTable
            Return New isvReservationService_B2CDataTable()
        End Function
        
        ''' <summary>
        ''' Looks up each of the 75 column fields by name in the base Columns collection. A name
        ''' with no matching column gives Nothing instead of an error, so a renamed column only
        ''' fails later when an accessor's result is used. Running this again is harmless, since
        ''' each lookup just replaces the field with the current column of that name.
        ''' </summary>
        Friend Sub InitVars()
            ' Each assignment here finds its column by name, so the order of these lines has no
            ' effect on the result, unlike the positional ItemArray in the add overload.
            Me.columnprogserv_prog_UniId = MyBase.Columns("progserv_prog_UniId")
            Me.columnprogserv_UniId = MyBase.Columns("progserv_UniId")
            Me.columnprogserv_Required = MyBase.Columns("progserv_Required")
            Me.columnprogserv_transgroup_UniId = MyBase.Columns("progserv_transgroup_UniId")
            Me.columnprogserv_client_TechId = MyBase.Columns("progserv_client_TechId")
            Me.columnprogserv_realizeservice_TechId = MyBase.Columns("progserv_realizeservice_TechId")
            Me.columnprogserv_Group = MyBase.Columns("progserv_Group")
            Me.columnprogserv_SubGroup = MyBase.Columns("progserv_SubGroup")
            Me.columnprogserv_NonGroup = MyBase.Columns("progserv_NonGroup")
            Me.columnprogserv_Invoiceable = MyBase.Columns("progserv_Invoiceable")
            Me.columnprogserv_Insured = MyBase.Columns("progserv_Insured")
            Me.columnprogserv_servtype_UniId = MyBase.Columns("progserv_servtype_UniId")
            Me.columnaccom_UniId = MyBase.Columns("accom_UniId")
            Me.columnprogserv_supply_UniId = MyBase.Columns("progserv_supply_UniId")
            Me.columnprogserv_headcount_UniId = MyBase.Columns("progserv_headcount_UniId")
            ' Binds the servprice date columns, the first of the servprice lookups that continue
            ' through ExtensionTo.
            Me.columnservprice_DateFrom = MyBase.Columns("servprice_DateFrom")
            Me.columnservprice_DateTo = MyBase.Columns("servprice_DateTo")
            Me.columnservprice_Margin = MyBase.Columns("servprice_Margin")
            Me.columnservprice_PriceVAT = MyBase.Columns("servprice_PriceVAT")
            Me.columnservprice_PricePercentBit = MyBase.Columns("servprice_PricePercentBit")
            Me.columnservprice_PriceGross = MyBase.Columns("servprice_PriceGross")
            Me.columnservprice_PricePercent = MyBase.Columns("servprice_PricePercent")
            Me.columnservprice_brokzonename_UniId = MyBase.Columns("servprice_brokzonename_UniId")
            Me.columnservprice_Brokerage = MyBase.Columns("servprice_Brokerage")
            Me.columnservprice_brokeragepercent = MyBase.Columns("servprice_brokeragepercent")
            Me.columnservprice_brokeragepercentbit = MyBase.Columns("servprice_brokeragepercentbit")
            Me.columnservprice_SupplyPrice = MyBase.Columns("servprice_SupplyPrice")
            Me.columnservprice_UniId = MyBase.Columns("servprice_UniId")
            Me.columnservprice_pricecurr_UniId = MyBase.Columns("servprice_pricecurr_UniId")
            Me.columnservprice_supplycurr_UniId = MyBase.Columns("servprice_supplycurr_UniId")
            ' Binds the weekday columns one at a time. A missing or misspelled day name leaves
            ' only that day's field Nothing.
            Me.columnservprice_Monday = MyBase.Columns("servprice_Monday")
            Me.columnservprice_Tuesday = MyBase.Columns("servprice_Tuesday")
            Me.columnservprice_Wednesday = MyBase.Columns("servprice_Wednesday")
            Me.columnservprice_Thursday = MyBase.Columns("servprice_Thursday")
            Me.columnservprice_Friday = MyBase.Columns("servprice_Friday")
            Me.columnservprice_Saturday = MyBase.Columns("servprice_Saturday")
            Me.columnservprice_Sunday = MyBase.Columns("servprice_Sunday")
            Me.columnservprice_ExtensionFrom = MyBase.Columns("servprice_ExtensionFrom")
            Me.columnservprice_ExtensionTo = MyBase.Columns("servprice_ExtensionTo")
            ' Binds the servrule columns by the same names the matching accessors expose.
            Me.columnservrule_UniId = MyBase.Columns("servrule_UniId")
            Me.columnservrule_Name = MyBase.Columns("servrule_Name")
            Me.columnservrule_servruletype_UniId = MyBase.Columns("servrule_servruletype_UniId")
            Me.columnservrule_MainBed = MyBase.Columns("servrule_MainBed")
            Me.columnservrule_ExtraBed = MyBase.Columns("servrule_ExtraBed")
            Me.columnservrule_Day = MyBase.Columns("servrule_Day")
            Me.columnservrule_WeekDays = MyBase.Columns("servrule_WeekDays")
            Me.columnservrule_Other = MyBase.Columns("servrule_Other")
            Me.columnservrule_AdultNumber = MyBase.Columns("servrule_AdultNumber")
            Me.columnservrule_ChildNumber = MyBase.Columns("servrule_ChildNumber")
            Me.columnservrule_ChildCounter = MyBase.Columns("servrule_ChildCounter")
            Me.columnservrule_EachBedWithParent = MyBase.Columns("servrule_EachBedWithParent")
            ' These three lookups use unprefixed names, unlike the surrounding prefixed columns.
            Me.columnSumPrice = MyBase.Columns("SumPrice")
            Me.columnAmount = MyBase.Columns("Amount")
            Me.columnSelected = MyBase.Columns("Selected")
            Me.columnunittype_Unit = MyBase.Columns("unittype_Unit")
            Me.columnunittype_UniId = MyBase.Columns("unittype_UniId")
            Me.columnunittype_Night = MyBase.Columns("unittype_Night")
            Me.columnunittype_Day = MyBase.Columns("unittype_Day")
            Me.columnunittype_Trip = MyBase.Columns("unittype_Trip")
            Me.columnunittype_Name = MyBase.Columns("unittype_Name")
            Me.columnunittype_Person = MyBase.Columns("unittype_Person")
            Me.columnaccomroomtype_UniId = MyBase.Columns("accomroomtype_UniId")
            Me.columnaccomroomtype_Bed = MyBase.Columns("accomroomtype_Bed")
            Me.columnaccomroomtype_ExtraBed = MyBase.Columns("accomroomtype_ExtraBed")
            Me.columnaccomroomtype_DateHandler = MyBase.Columns("accomroomtype_DateHandler")
            Me.columntransgroup_Name = MyBase.Columns("transgroup_Name")
            Me.columnaccom_Name = MyBase.Columns("accom_Name")
            Me.columnaccom_Code = MyBase.Columns("accom_Code")
            Me.columnclient_Name = MyBase.Columns("client_Name")
            ' Uses the headcont spelling, matching the field, not the progserv_headcount_UniId
            ' column bound earlier.
            Me.columnheadcont_UniId = MyBase.Columns("headcont_UniId")
            Me.columnsupply_Name = MyBase.Columns("supply_Name")
            Me.columnprogserv_Name = MyBase.Columns("progserv_Name")
            Me.columnaccomcont_Free = MyBase.Columns("accomcont_Free")
            Me.columnheadcount_Free = MyBase.Columns("headcount_Free")
            ' Last lookup. After it, every cached field either refers to a column of this table or
            ' is Nothing for a name the table lacks.
            Me.columnroomtype_Name = MyBase.Columns("roomtype_Name")
        End Sub
        
    End Class
    
End Class
