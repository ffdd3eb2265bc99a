''' <summary>
''' The part of B2CXML that none of the numbered pieces holds: the DataSet itself (its tables), the
''' constructor, count, first column and events of isvReservationService_B2C, the rest of
''' istAccomodation, the row event classes and handler delegates, and the tables the web shop's order
''' XML brings (istReservation, istReservationDetail, istGuest) or that the parser fills
''' (istPositionNumberOption, istTransportType). nu3b2cParser copies the order XML into these tables
''' column by column, by position: the XML's elements come in the order of the columns below.
''' </summary>
Partial Public Class B2CXML
    Inherits Global.System.Data.DataSet

    ''' <summary>
    ''' The nine table fields are set once, in InitClass, and are not reassigned anywhere in this
    ''' class. The read-only properties below hand out these same instances, so a caller that writes
    ''' through B2CXML.istReservation changes exactly the table that Tables("istReservation")
    ''' returns.
    ''' </summary>
    Private tableisvReservationService_B2C As isvReservationService_B2CDataTable

    Private tableistReservation As istReservationDataTable

    Private tableistReservationDetail As istReservationDetailDataTable

    Private tableistGuest As istGuestDataTable

    Private tableistPositionNumberOption As istPositionNumberOptionDataTable

    Private tableistTransportType As istTransportTypeDataTable

    Private tableistAccomodation As istAccomodationDataTable

    Private tableistAccomodationRoomType As istAccomodationRoomTypeDataTable

    Private tableistAccomodationSupplyType As istAccomodationSupplyTypeDataTable

    ''' <summary>
    ''' MyBase.New gives an empty DataSet, and InitClass then creates and registers every table. A
    ''' new B2CXML can therefore take rows at once, with no further set-up call, and every instance
    ''' gets its own fresh tables.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    ''' <summary>
    ''' Browsable(False) keeps the table out of designer property grids.
    ''' DesignerSerializationVisibility.Content makes designer serialization write the table's
    ''' contents instead of replacing the reference. The getter returns the instance created in
    ''' InitClass.
    ''' </summary>
    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property isvReservationService_B2C() As isvReservationService_B2CDataTable
        Get
            Return Me.tableisvReservationService_B2C
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property istReservation() As istReservationDataTable
        Get
            Return Me.tableistReservation
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property istReservationDetail() As istReservationDetailDataTable
        Get
            Return Me.tableistReservationDetail
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property istGuest() As istGuestDataTable
        Get
            Return Me.tableistGuest
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property istPositionNumberOption() As istPositionNumberOptionDataTable
        Get
            Return Me.tableistPositionNumberOption
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property istTransportType() As istTransportTypeDataTable
        Get
            Return Me.tableistTransportType
        End Get
    End Property

    ''' <summary>
    ''' Rows of istAccomodation get their accom_UniId from the table's AutoIncrement column rather
    ''' than from the caller (see the table's InitClass).
    ''' </summary>
    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property istAccomodation() As istAccomodationDataTable
        Get
            Return Me.tableistAccomodation
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property istAccomodationRoomType() As istAccomodationRoomTypeDataTable
        Get
            Return Me.tableistAccomodationRoomType
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property istAccomodationSupplyType() As istAccomodationSupplyTypeDataTable
        Get
            Return Me.tableistAccomodationSupplyType
        End Get
    End Property

    ''' <summary>
    ''' InitClass runs once, from the constructor. It sets the DataSet-level XML and locale settings
    ''' first and then creates and registers the nine tables.
    ''' </summary>
    Private Sub InitClass()
        ' When the set is written with WriteXml or GetXml, DataSetName becomes the name of the
        ' root element.
        Me.DataSetName = "B2CXML"
        Me.Prefix = ""
        ' With Prefix empty, WriteXml declares this Namespace as the default namespace of the
        ' written elements instead of writing a prefixed one.
        Me.Namespace = "http://tempuri.org/B2CXML.xsd"
        ' The order XML's values arrive as text: numbers are read the XML way (decimal point).
        Me.Locale = Global.System.Globalization.CultureInfo.InvariantCulture
        ' With EnforceConstraints on, column rules are checked as each row is added or changed,
        ' not deferred until a later re-enable. Here that includes AllowDBNull = False on
        ' accom_UniId.
        Me.EnforceConstraints = True
        ' The order of the Tables.Add calls fixes each table's index: 0 is
        ' isvReservationService_B2C, 1 istReservation, 2 istReservationDetail, 3 istGuest, 4
        ' istPositionNumberOption, 5 istTransportType, 6 istAccomodation, 7
        ' istAccomodationRoomType and 8 istAccomodationSupplyType. Any code that reaches a table
        ' by Tables(n) instead of by name depends on this order.
        Me.tableisvReservationService_B2C = New isvReservationService_B2CDataTable
        MyBase.Tables.Add(Me.tableisvReservationService_B2C)
        Me.tableistReservation = New istReservationDataTable
        MyBase.Tables.Add(Me.tableistReservation)
        Me.tableistReservationDetail = New istReservationDetailDataTable
        MyBase.Tables.Add(Me.tableistReservationDetail)
        Me.tableistGuest = New istGuestDataTable
        MyBase.Tables.Add(Me.tableistGuest)
        Me.tableistPositionNumberOption = New istPositionNumberOptionDataTable
        MyBase.Tables.Add(Me.tableistPositionNumberOption)
        Me.tableistTransportType = New istTransportTypeDataTable
        MyBase.Tables.Add(Me.tableistTransportType)
        Me.tableistAccomodation = New istAccomodationDataTable
        MyBase.Tables.Add(Me.tableistAccomodation)
        Me.tableistAccomodationRoomType = New istAccomodationRoomTypeDataTable
        MyBase.Tables.Add(Me.tableistAccomodationRoomType)
        Me.tableistAccomodationSupplyType = New istAccomodationSupplyTypeDataTable
        MyBase.Tables.Add(Me.tableistAccomodationSupplyType)
    End Sub

    Partial Public Class isvReservationService_B2CDataTable

        ''' <summary>
        ''' The name passed to MyBase.New is the key used by Tables("isvReservationService_B2C") and
        ''' the element name used for the table in XML. InitClass must run here, so the columns
        ''' exist before the first NewRow.
        ''' </summary>
        Friend Sub New()
            MyBase.New("isvReservationService_B2C")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' Count is simply Rows.Count. Rows marked Deleted stay in Rows, and so in this count,
        ''' until AcceptChanges removes them.
        ''' </summary>
        <Global.System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The accessor is Friend so that typed row code in the same assembly can index by the
        ''' DataColumn object itself rather than by a name string.
        ''' </summary>
        Friend ReadOnly Property progserv_prog_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnprogserv_prog_UniId
            End Get
        End Property

        ''' <summary>
        ''' These are typed twins of DataTable's RowChanged, RowChanging, RowDeleted and
        ''' RowDeleting. Handlers receive the affected row already cast to
        ''' isvReservationService_B2CRow, inside an isvReservationService_B2CRowChangeEvent.
        ''' </summary>
        Public Event isvReservationService_B2CRowChanged As isvReservationService_B2CRowChangeEventHandler

        Public Event isvReservationService_B2CRowChanging As isvReservationService_B2CRowChangeEventHandler

        Public Event isvReservationService_B2CRowDeleted As isvReservationService_B2CRowChangeEventHandler

        Public Event isvReservationService_B2CRowDeleting As isvReservationService_B2CRowChangeEventHandler
    End Class

    Partial Public Class isvReservationService_B2CRowChangeEvent

        ''' <summary>
        ''' The row and the action are stored once and only read back by Row and Action. An event
        ''' argument therefore always describes the change for which it was raised.
        ''' </summary>
        Public Sub New(ByVal row As isvReservationService_B2CRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As isvReservationService_B2CRow
            Get
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' Action carries the DataRowAction of the change. For example, a row attached through
        ''' Rows.Add arrives with DataRowAction.Add, and one edited through a property setter
        ''' arrives with DataRowAction.Change.
        ''' </summary>
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    Partial Public Class istAccomodationDataTable

        ''' <summary>
        ''' NewRow builds the row through NewRowFromBuilder, so the cast to istAccomodationRow
        ''' cannot fail. Then all three columns are filled through ItemArray in column order, and
        ''' the row is attached. The row is returned already attached, so the caller can read the
        ''' generated accom_UniId from it. With the default seed 0 and step 1, the first row added
        ''' to an empty table gets 0 and the next one gets 1.
        ''' </summary>
        Public Overloads Function AddistAccomodationRow(ByVal accom_Name As String, ByVal accom_resturn_UniId As Integer) As istAccomodationRow
            Dim ristAccomodationRow As istAccomodationRow = CType(Me.NewRow, istAccomodationRow)
            ' Slot 0 is Nothing so the AutoIncrement column keeps its generated key.
            ristAccomodationRow.ItemArray = New Object() {Nothing, accom_Name, accom_resturn_UniId}
            ' Rows.Add attaches the row and raises RowChanging and RowChanged with
            ' DataRowAction.Add, so the typed istAccomodation events below fire from inside this
            ' call.
            Me.Rows.Add(ristAccomodationRow)
            Return ristAccomodationRow
        End Function

        ''' <summary>
        ''' For Each over the table walks Rows and yields each DataRow as an Object, which the loop
        ''' variable can cast to istAccomodationRow. Adding rows to Rows or removing them from it
        ''' during such a loop makes the enumerator throw.
        ''' </summary>
        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' MyBase.Clone builds the copy through CreateInstance and copies the column schema, but
        ''' not the rows. The copy's typed column fields are still empty at that point, so InitVars
        ''' binds them again by name; without that step, the typed row properties on the clone would
        ''' fail.
        ''' </summary>
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As istAccomodationDataTable = CType(MyBase.Clone, istAccomodationDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Returning the typed class here makes Clone and Copy produce an istAccomodationDataTable
        ''' and not a plain DataTable. The CType in Clone relies on that.
        ''' </summary>
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New istAccomodationDataTable
        End Function

        ''' <summary>
        ''' InitVars looks each column up by name, so these names must match the ones given in
        ''' InitClass exactly. A name that does not match leaves its field Nothing, and the typed
        ''' getter that uses it then fails.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnaccom_UniId = MyBase.Columns("accom_UniId")
            Me.columnaccom_Name = MyBase.Columns("accom_Name")
            Me.columnaccom_resturn_UniId = MyBase.Columns("accom_resturn_UniId")
        End Sub

        ''' <summary>
        ''' The column order is the order nu3b2cParser's Rows.Add(New Object() {id, name, turn}) fills.
        ''' </summary>
        Private Sub InitClass()
            ' Every column uses MappingType.Element, so WriteXml writes each value as a child
            ' element of the row's element rather than as an attribute.
            Me.columnaccom_UniId = New Global.System.Data.DataColumn("accom_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnaccom_UniId)
            Me.columnaccom_Name = New Global.System.Data.DataColumn("accom_Name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnaccom_Name)
            Me.columnaccom_resturn_UniId = New Global.System.Data.DataColumn("accom_resturn_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnaccom_resturn_UniId)
            ' These three settings together make accom_UniId a key the table fills itself.
            ' AutoIncrement assigns values from seed 0 upward in steps of 1. AllowDBNull = False
            ' refuses a row without a value, and ReadOnly makes DataRow reject later edits to the
            ' column.
            Me.columnaccom_UniId.AutoIncrement = True
            Me.columnaccom_UniId.AllowDBNull = False
            Me.columnaccom_UniId.ReadOnly = True
        End Sub

        ''' <summary>
        ''' The row comes back detached and joins the table only when it is passed to Rows.Add.
        ''' Until then no row events fire for it.
        ''' </summary>
        Public Function NewistAccomodationRow() As istAccomodationRow
            Return CType(Me.NewRow, istAccomodationRow)
        End Function

        ''' <summary>
        ''' NewRow calls this method to create the row object, and Rows.Add with an object array and
        ''' ReadXml both go through NewRow. Every row of this table is therefore an
        ''' istAccomodationRow, which the casts in the On... overrides and in AddistAccomodationRow
        ''' rely on.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New istAccomodationRow(builder)
        End Function

        ''' <summary>
        ''' DataTable uses GetRowType to create typed row arrays, for example the array returned by
        ''' Select. It must name the same type that NewRowFromBuilder creates.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(istAccomodationRow)
        End Function

        ''' <summary>
        ''' The base call runs first, so handlers of the plain RowChanged event see the change
        ''' before the typed istAccomodationRowChanged handlers do.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent istAccomodationRowChanged(Me, New istAccomodationRowChangeEvent(CType(e.Row, istAccomodationRow), e.Action))
        End Sub

        ''' <summary>
        ''' An exception thrown by a RowChanging handler, plain or typed, propagates out of the edit
        ''' or the Rows.Add call, and the change does not take effect.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent istAccomodationRowChanging(Me, New istAccomodationRowChangeEvent(CType(e.Row, istAccomodationRow), e.Action))
        End Sub

        ''' <summary>
        ''' The typed RowDeleted handlers run after the row is marked deleted, so the row's current
        ''' values can no longer be read, only its DataRowVersion.Original values.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent istAccomodationRowDeleted(Me, New istAccomodationRowChangeEvent(CType(e.Row, istAccomodationRow), e.Action))
        End Sub

        ''' <summary>
        ''' RowDeleting fires before the delete takes effect, so a typed handler here can still read
        ''' the row's values.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent istAccomodationRowDeleting(Me, New istAccomodationRowChangeEvent(CType(e.Row, istAccomodationRow), e.Action))
        End Sub

        ''' <summary>
        ''' Rows.Remove raises the deleting and deleted events and takes the row out of Rows at
        ''' once. DataRow.Delete would instead leave the row in Rows, marked Deleted, until
        ''' AcceptChanges.
        ''' </summary>
        Public Sub RemoveistAccomodationRow(ByVal row As istAccomodationRow)
            Me.Rows.Remove(row)
        End Sub
    End Class

    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over this class's members instead of into them,
    ''' so a breakpoint set inside one of them is not hit when stepping.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istAccomodationRow
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' The owning table is kept here already typed, so each property can reach the table's
        ''' Friend column accessors without casting Me.Table on every call.
        ''' </summary>
        Private tableistAccomodation As istAccomodationDataTable

        ''' <summary>
        ''' Rows of this class are created only through NewRowFromBuilder of
        ''' istAccomodationDataTable, so the CType of Me.Table always finds that type.
        ''' </summary>
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableistAccomodation = CType(Me.Table, istAccomodationDataTable)
        End Sub

        ''' <summary>
        ''' This getter has no DBNull guard because the column is AutoIncrement and AllowDBNull =
        ''' False, so an attached row carries a value.
        ''' </summary>
        Public Property accom_UniId() As Integer
            Get
                Return CType(Me(Me.tableistAccomodation.accom_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistAccomodation.accom_UniIdColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' If the cell holds DBNull, CType raises InvalidCastException. That exception is rethrown
        ''' as StrongTypingException with the original kept as its inner exception. For example,
        ''' AddistAccomodationRow(Nothing, 5) leaves accom_Name as DBNull, because a Nothing in
        ''' ItemArray takes the column default, so this getter throws while Isaccom_NameNull returns
        ''' True.
        ''' </summary>
        Public Property accom_Name() As String
            Get
                Try
                    Return CType(Me(Me.tableistAccomodation.accom_NameColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableistAccomodation.accom_NameColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' This getter uses the same DBNull-to-StrongTypingException wrapping as accom_Name. It
        ''' throws for any row whose accom_resturn_UniId was never given a value, so test
        ''' Isaccom_resturn_UniIdNull first.
        ''' </summary>
        Public Property accom_resturn_UniId() As Integer
            Get
                Try
                    Return CType(Me(Me.tableistAccomodation.accom_resturn_UniIdColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistAccomodation.accom_resturn_UniIdColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' IsNull is the only way to probe the column without risking the getter's
        ''' StrongTypingException.
        ''' </summary>
        Public Function Isaccom_NameNull() As Boolean
            Return Me.IsNull(Me.tableistAccomodation.accom_NameColumn)
        End Function

        ''' <summary>
        ''' Storing DBNull.Value clears the column, and accom_Name then throws until a string is
        ''' assigned again. The assignment raises the row's change events with DataRowAction.Change.
        ''' </summary>
        Public Sub Setaccom_NameNull()
            Me(Me.tableistAccomodation.accom_NameColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Isaccom_resturn_UniIdNull() As Boolean
            Return Me.IsNull(Me.tableistAccomodation.accom_resturn_UniIdColumn)
        End Function

        ''' <summary>
        ''' After this call, accom_resturn_UniId throws StrongTypingException on read until an
        ''' Integer is stored again.
        ''' </summary>
        Public Sub Setaccom_resturn_UniIdNull()
            Me(Me.tableistAccomodation.accom_resturn_UniIdColumn) = Global.System.Convert.DBNull
        End Sub
    End Class

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istAccomodationRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As istAccomodationRow

        Private eventAction As Global.System.Data.DataRowAction

        ''' <summary>
        ''' The row and action are stored as raised, and Row and Action below return them unchanged
        ''' for the handler's use.
        ''' </summary>
        Public Sub New(ByVal row As istAccomodationRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As istAccomodationRow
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

    ''' <summary>
    ''' This is the handler signature for the isvReservationService_B2C row events. A method taking
    ''' (sender As Object, e As isvReservationService_B2CRowChangeEvent) can be attached with
    ''' AddHandler.
    ''' </summary>
    Public Delegate Sub isvReservationService_B2CRowChangeEventHandler(ByVal sender As Object, ByVal e As isvReservationService_B2CRowChangeEvent)

    ''' <summary>
    ''' This delegate types the istAccomodationRow... events, so handlers get e.Row as
    ''' istAccomodationRow without casting.
    ''' </summary>
    Public Delegate Sub istAccomodationRowChangeEventHandler(ByVal sender As Object, ByVal e As istAccomodationRowChangeEvent)

    ''' <summary>
    ''' This is the handler signature for istAccomodationRoomType's typed row events.
    ''' </summary>
    Public Delegate Sub istAccomodationRoomTypeRowChangeEventHandler(ByVal sender As Object, ByVal e As istAccomodationRoomTypeRowChangeEvent)

    ''' <summary>
    ''' This is the handler signature for istAccomodationSupplyType's typed row events.
    ''' </summary>
    Public Delegate Sub istAccomodationSupplyTypeRowChangeEventHandler(ByVal sender As Object, ByVal e As istAccomodationSupplyTypeRowChangeEvent)

    ''' <summary>
    ''' The order: who ordered (B2C web shop or a logged-in agency, loggedtrag_UniId), when, for how
    ''' many, the price with the cancellation insurance's part (res_CancInsPrice) and the client's data.
    ''' Prices left empty in the XML stay 0.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istReservationDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable

        ''' <summary>
        ''' Each column field is created once in InitClass and exposed through its Friend ...Column
        ''' property, and istReservationRow indexes cells by these objects.
        ''' </summary>
        Private columnres_B2C As Global.System.Data.DataColumn

        Private columnloggedtrag_UniId As Global.System.Data.DataColumn

        Private columnres_ta_UniId As Global.System.Data.DataColumn

        Private columnres_DateFrom As Global.System.Data.DataColumn

        Private columnres_DateTo As Global.System.Data.DataColumn

        Private columnres_BookingDate As Global.System.Data.DataColumn

        Private columnres_Adult As Global.System.Data.DataColumn

        Private columnres_Child As Global.System.Data.DataColumn

        Private columnres_Infant As Global.System.Data.DataColumn

        ''' <summary>
        ''' res_Price and res_CancInsPrice are the only columns of this table given a DefaultValue,
        ''' set at the end of InitClass. Every other column of a new row starts as DBNull.
        ''' </summary>
        Private columnres_Price As Global.System.Data.DataColumn

        Private columnres_CancInsPrice As Global.System.Data.DataColumn

        Private columnres_PaymentMode As Global.System.Data.DataColumn

        Private columnres_ClientComment As Global.System.Data.DataColumn

        Private columnres_ClientName As Global.System.Data.DataColumn

        Private columnres_ClientPostCode As Global.System.Data.DataColumn

        Private columnres_ClientCity As Global.System.Data.DataColumn

        Private columnres_ClientAddress As Global.System.Data.DataColumn

        Private columnres_ClientCountry_UniId As Global.System.Data.DataColumn

        Private columnres_ClientPhone As Global.System.Data.DataColumn

        Private columnres_ClientMobile As Global.System.Data.DataColumn

        Private columnres_ClientFax As Global.System.Data.DataColumn

        Private columnres_ClientMail As Global.System.Data.DataColumn

        ''' <summary>
        ''' "istReservation" is the table's key in Tables and its element name in XML. InitClass
        ''' adds the columns before any row can be made.
        ''' </summary>
        Friend Sub New()
            MyBase.New("istReservation")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' Count equals Rows.Count, so it also counts rows marked Deleted that have not yet been
        ''' accepted.
        ''' </summary>
        <Global.System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The column accessors are Friend, so only code in this assembly, such as
        ''' istReservationRow's properties, uses the DataColumn objects directly.
        ''' </summary>
        Friend ReadOnly Property res_B2CColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_B2C
            End Get
        End Property

        Friend ReadOnly Property loggedtrag_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnloggedtrag_UniId
            End Get
        End Property

        Friend ReadOnly Property res_ta_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_ta_UniId
            End Get
        End Property

        Friend ReadOnly Property res_DateFromColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_DateFrom
            End Get
        End Property

        Friend ReadOnly Property res_DateToColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_DateTo
            End Get
        End Property

        Friend ReadOnly Property res_BookingDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_BookingDate
            End Get
        End Property

        Friend ReadOnly Property res_AdultColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_Adult
            End Get
        End Property

        Friend ReadOnly Property res_ChildColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_Child
            End Get
        End Property

        Friend ReadOnly Property res_InfantColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_Infant
            End Get
        End Property

        Friend ReadOnly Property res_PriceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_Price
            End Get
        End Property

        Friend ReadOnly Property res_CancInsPriceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_CancInsPrice
            End Get
        End Property

        Friend ReadOnly Property res_PaymentModeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_PaymentMode
            End Get
        End Property

        Friend ReadOnly Property res_ClientCommentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_ClientComment
            End Get
        End Property

        Friend ReadOnly Property res_ClientNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_ClientName
            End Get
        End Property

        Friend ReadOnly Property res_ClientPostCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_ClientPostCode
            End Get
        End Property

        Friend ReadOnly Property res_ClientCityColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_ClientCity
            End Get
        End Property

        Friend ReadOnly Property res_ClientAddressColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_ClientAddress
            End Get
        End Property

        Friend ReadOnly Property res_ClientCountry_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_ClientCountry_UniId
            End Get
        End Property

        Friend ReadOnly Property res_ClientPhoneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_ClientPhone
            End Get
        End Property

        Friend ReadOnly Property res_ClientMobileColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_ClientMobile
            End Get
        End Property

        Friend ReadOnly Property res_ClientFaxColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_ClientFax
            End Get
        End Property

        Friend ReadOnly Property res_ClientMailColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_ClientMail
            End Get
        End Property

        ''' <summary>
        ''' The default property lets callers write table(0) and get an istReservationRow. An index
        ''' outside 0 to Count - 1 raises IndexOutOfRangeException from Rows, so reading table(0) on
        ''' an empty table throws.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As istReservationRow
            Get
                Return CType(Me.Rows(index), istReservationRow)
            End Get
        End Property

        ''' <summary>
        ''' The row must come from NewistReservationRow of this same table. Rows.Add throws
        ''' ArgumentException for a row that belongs to another table or is already attached.
        ''' </summary>
        Public Sub AddistReservationRow(ByVal row As istReservationRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The new row is detached, with res_Price and res_CancInsPrice already 0 and every other
        ''' column DBNull. Fill it and then pass it to AddistReservationRow.
        ''' </summary>
        Public Function NewistReservationRow() As istReservationRow
            Return CType(Me.NewRow, istReservationRow)
        End Function

        ''' <summary>
        ''' Enumerating walks Rows, so For Each r As istReservationRow In table works, because every
        ''' row here is an istReservationRow.
        ''' </summary>
        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        Private Sub InitClass()
            ' Every column uses MappingType.Element, so WriteXml writes each value as a child
            ' element of an istReservation element.
            Me.columnres_B2C = New Global.System.Data.DataColumn("res_B2C", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_B2C)
            Me.columnloggedtrag_UniId = New Global.System.Data.DataColumn("loggedtrag_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnloggedtrag_UniId)
            Me.columnres_ta_UniId = New Global.System.Data.DataColumn("res_ta_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_ta_UniId)
            Me.columnres_DateFrom = New Global.System.Data.DataColumn("res_DateFrom", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_DateFrom)
            Me.columnres_DateTo = New Global.System.Data.DataColumn("res_DateTo", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_DateTo)
            Me.columnres_BookingDate = New Global.System.Data.DataColumn("res_BookingDate", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_BookingDate)
            Me.columnres_Adult = New Global.System.Data.DataColumn("res_Adult", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_Adult)
            Me.columnres_Child = New Global.System.Data.DataColumn("res_Child", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_Child)
            Me.columnres_Infant = New Global.System.Data.DataColumn("res_Infant", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_Infant)
            ' Both money columns are Decimal, so amounts keep their decimal digits exactly. With
            ' the set's invariant Locale, a value such as 120.50 is read with a decimal point.
            Me.columnres_Price = New Global.System.Data.DataColumn("res_Price", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_Price)
            Me.columnres_CancInsPrice = New Global.System.Data.DataColumn("res_CancInsPrice", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_CancInsPrice)
            Me.columnres_PaymentMode = New Global.System.Data.DataColumn("res_PaymentMode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_PaymentMode)
            Me.columnres_ClientComment = New Global.System.Data.DataColumn("res_ClientComment", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_ClientComment)
            Me.columnres_ClientName = New Global.System.Data.DataColumn("res_ClientName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_ClientName)
            Me.columnres_ClientPostCode = New Global.System.Data.DataColumn("res_ClientPostCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_ClientPostCode)
            Me.columnres_ClientCity = New Global.System.Data.DataColumn("res_ClientCity", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_ClientCity)
            Me.columnres_ClientAddress = New Global.System.Data.DataColumn("res_ClientAddress", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_ClientAddress)
            Me.columnres_ClientCountry_UniId = New Global.System.Data.DataColumn("res_ClientCountry_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_ClientCountry_UniId)
            Me.columnres_ClientPhone = New Global.System.Data.DataColumn("res_ClientPhone", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_ClientPhone)
            Me.columnres_ClientMobile = New Global.System.Data.DataColumn("res_ClientMobile", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_ClientMobile)
            Me.columnres_ClientFax = New Global.System.Data.DataColumn("res_ClientFax", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_ClientFax)
            Me.columnres_ClientMail = New Global.System.Data.DataColumn("res_ClientMail", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_ClientMail)
            ' NewRow copies these defaults into each new row, so Field's DBNull check does not
            ' fire for the two prices unless DBNull is stored on purpose. For example, a row with
            ' only res_Price set to 120.50 reads res_CancInsPrice as 0.
            Me.columnres_Price.DefaultValue = 0D
            Me.columnres_CancInsPrice.DefaultValue = 0D
        End Sub

        ''' <summary>
        ''' NewRow calls this method, so every row of istReservation is an istReservationRow and the
        ''' casts in Item and in the row class hold.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New istReservationRow(builder)
        End Function

        ''' <summary>
        ''' DataTable uses this type when it builds typed row arrays, such as the result of Select.
        ''' It matches NewRowFromBuilder.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(istReservationRow)
        End Function
    End Class

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istReservationRow
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' The owning table is kept already typed, so the getters and setters can reach its Friend
        ''' column accessors directly.
        ''' </summary>
        Private tableistReservation As istReservationDataTable

        ''' <summary>
        ''' Rows are created only by NewRowFromBuilder of istReservationDataTable, so Me.Table is
        ''' always that type here.
        ''' </summary>
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableistReservation = CType(Me.Table, istReservationDataTable)
        End Sub

        ' The value of a column; DBNull is reported as StrongTypingException, as typed rows do.
        Private Function Field(ByVal column As Global.System.Data.DataColumn) As Object
            ' Checking IsNull before any cast turns DBNull into StrongTypingException instead of
            ' the InvalidCastException that CType would raise. Unlike istAccomodationRow's
            ' getters, no inner exception is attached.
            If Me.IsNull(column) Then Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", Nothing)
            ' The boxed cell value is returned as it is, and each getter's CType converts it to
            ' the column's type.
            Return Me(column)
        End Function

        ''' <summary>
        ''' The setters take non-nullable values, so putting DBNull back into a column needs
        ''' row(column) = DBNull.Value. This class has no Set...Null helpers.
        ''' </summary>
        Public Property res_B2C() As Boolean
            Get
                Return CType(Me.Field(Me.tableistReservation.res_B2CColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableistReservation.res_B2CColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' There is no Is...Null helper for this table, so test with row.IsNull("loggedtrag_UniId")
        ''' before reading when the value may be missing. Otherwise this getter throws
        ''' StrongTypingException.
        ''' </summary>
        Public Property loggedtrag_UniId() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservation.loggedtrag_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservation.loggedtrag_UniIdColumn) = Value
            End Set
        End Property

        Public Property res_ta_UniId() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservation.res_ta_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservation.res_ta_UniIdColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' res_DateFrom and res_DateTo are stored independently, and nothing in this class ties one
        ''' to the other.
        ''' </summary>
        Public Property res_DateFrom() As Date
            Get
                Return CType(Me.Field(Me.tableistReservation.res_DateFromColumn), Date)
            End Get
            Set(ByVal Value As Date)
                Me(Me.tableistReservation.res_DateFromColumn) = Value
            End Set
        End Property

        Public Property res_DateTo() As Date
            Get
                Return CType(Me.Field(Me.tableistReservation.res_DateToColumn), Date)
            End Get
            Set(ByVal Value As Date)
                Me(Me.tableistReservation.res_DateToColumn) = Value
            End Set
        End Property

        Public Property res_BookingDate() As Date
            Get
                Return CType(Me.Field(Me.tableistReservation.res_BookingDateColumn), Date)
            End Get
            Set(ByVal Value As Date)
                Me(Me.tableistReservation.res_BookingDateColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' The three guest counts are plain Integers with no range rule on the column. Any value
        ''' that is stored is kept, and an unset count throws on read.
        ''' </summary>
        Public Property res_Adult() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservation.res_AdultColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservation.res_AdultColumn) = Value
            End Set
        End Property

        Public Property res_Child() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservation.res_ChildColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservation.res_ChildColumn) = Value
            End Set
        End Property

        Public Property res_Infant() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservation.res_InfantColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservation.res_InfantColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Because of the column default, this getter returns 0 on a row that was never priced. It
        ''' throws only if DBNull was stored explicitly.
        ''' </summary>
        Public Property res_Price() As Decimal
            Get
                Return CType(Me.Field(Me.tableistReservation.res_PriceColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableistReservation.res_PriceColumn) = Value
            End Set
        End Property

        Public Property res_CancInsPrice() As Decimal
            Get
                Return CType(Me.Field(Me.tableistReservation.res_CancInsPriceColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableistReservation.res_CancInsPriceColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' For the String columns, an empty string is a value and reads back as "". Only DBNull
        ''' makes the getter throw.
        ''' </summary>
        Public Property res_PaymentMode() As String
            Get
                Return CType(Me.Field(Me.tableistReservation.res_PaymentModeColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.tableistReservation.res_PaymentModeColumn) = Value
            End Set
        End Property

        Public Property res_ClientComment() As String
            Get
                Return CType(Me.Field(Me.tableistReservation.res_ClientCommentColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.tableistReservation.res_ClientCommentColumn) = Value
            End Set
        End Property

        Public Property res_ClientName() As String
            Get
                Return CType(Me.Field(Me.tableistReservation.res_ClientNameColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.tableistReservation.res_ClientNameColumn) = Value
            End Set
        End Property

        Public Property res_ClientPostCode() As String
            Get
                Return CType(Me.Field(Me.tableistReservation.res_ClientPostCodeColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.tableistReservation.res_ClientPostCodeColumn) = Value
            End Set
        End Property

        Public Property res_ClientCity() As String
            Get
                Return CType(Me.Field(Me.tableistReservation.res_ClientCityColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.tableistReservation.res_ClientCityColumn) = Value
            End Set
        End Property

        Public Property res_ClientAddress() As String
            Get
                Return CType(Me.Field(Me.tableistReservation.res_ClientAddressColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.tableistReservation.res_ClientAddressColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' The country is kept as an Integer id, unlike the other client fields, which are text. An
        ''' unset id throws on read like any other DBNull cell.
        ''' </summary>
        Public Property res_ClientCountry_UniId() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservation.res_ClientCountry_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservation.res_ClientCountry_UniIdColumn) = Value
            End Set
        End Property

        Public Property res_ClientPhone() As String
            Get
                Return CType(Me.Field(Me.tableistReservation.res_ClientPhoneColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.tableistReservation.res_ClientPhoneColumn) = Value
            End Set
        End Property

        Public Property res_ClientMobile() As String
            Get
                Return CType(Me.Field(Me.tableistReservation.res_ClientMobileColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.tableistReservation.res_ClientMobileColumn) = Value
            End Set
        End Property

        Public Property res_ClientFax() As String
            Get
                Return CType(Me.Field(Me.tableistReservation.res_ClientFaxColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.tableistReservation.res_ClientFaxColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' res_ClientMail is the last column added in InitClass, so it is the last position in an
        ''' ItemArray for this table.
        ''' </summary>
        Public Property res_ClientMail() As String
            Get
                Return CType(Me.Field(Me.tableistReservation.res_ClientMailColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.tableistReservation.res_ClientMailColumn) = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' The ordered services (by price row, resdet_servprice_UniId), with rooms and the transport
    ''' there and back. servrule_UniId is not in the XML: the parser sets it from the service.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istReservationDetailDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable

        ''' <summary>
        ''' Each field is created once in InitClass and reached through its Friend ...Column
        ''' property, and istReservationDetailRow indexes cells by these objects.
        ''' </summary>
        Private columnresdet_progserv_UniId As Global.System.Data.DataColumn

        Private columnresdet_servprice_UniId As Global.System.Data.DataColumn

        Private columnresdet_DateFrom As Global.System.Data.DataColumn

        Private columnresdet_DateTo As Global.System.Data.DataColumn

        Private columnresdet_Person As Global.System.Data.DataColumn

        Private columnresdet_Amount As Global.System.Data.DataColumn

        ''' <summary>
        ''' resdet_PriceSum is the only column of this table with a default, 0D, set at the end of
        ''' InitClass. All the other columns start DBNull.
        ''' </summary>
        Private columnresdet_PriceSum As Global.System.Data.DataColumn

        Private columnresdet_Room As Global.System.Data.DataColumn

        Private columnresdet_transcont_UniId As Global.System.Data.DataColumn

        Private columnresdet_transcontback_UniId As Global.System.Data.DataColumn

        ''' <summary>
        ''' servrule_UniId has no default, so reading it through the typed property before a value
        ''' is stored raises StrongTypingException.
        ''' </summary>
        Private columnservrule_UniId As Global.System.Data.DataColumn

        ''' <summary>
        ''' "istReservationDetail" is the table's key in Tables. InitClass builds the eleven columns
        ''' before any row is created.
        ''' </summary>
        Friend Sub New()
            MyBase.New("istReservationDetail")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' Count is Rows.Count, including rows still marked Deleted.
        ''' </summary>
        <Global.System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Friend ReadOnly Property resdet_progserv_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_progserv_UniId
            End Get
        End Property

        Friend ReadOnly Property resdet_servprice_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_servprice_UniId
            End Get
        End Property

        Friend ReadOnly Property resdet_DateFromColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_DateFrom
            End Get
        End Property

        Friend ReadOnly Property resdet_DateToColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_DateTo
            End Get
        End Property

        Friend ReadOnly Property resdet_PersonColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_Person
            End Get
        End Property

        Friend ReadOnly Property resdet_AmountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_Amount
            End Get
        End Property

        Friend ReadOnly Property resdet_PriceSumColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_PriceSum
            End Get
        End Property

        Friend ReadOnly Property resdet_RoomColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_Room
            End Get
        End Property

        Friend ReadOnly Property resdet_transcont_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_transcont_UniId
            End Get
        End Property

        Friend ReadOnly Property resdet_transcontback_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_transcontback_UniId
            End Get
        End Property

        Friend ReadOnly Property servrule_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnservrule_UniId
            End Get
        End Property

        ''' <summary>
        ''' The default property returns a typed detail row. Indexes outside 0 to Count - 1 throw
        ''' IndexOutOfRangeException.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As istReservationDetailRow
            Get
                Return CType(Me.Rows(index), istReservationDetailRow)
            End Get
        End Property

        ''' <summary>
        ''' The row must have been made by NewistReservationDetailRow on this table and not yet
        ''' added. Otherwise Rows.Add throws ArgumentException.
        ''' </summary>
        Public Sub AddistReservationDetailRow(ByVal row As istReservationDetailRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The row comes back detached, with resdet_PriceSum at 0 and every other column DBNull,
        ''' until it is filled and added.
        ''' </summary>
        Public Function NewistReservationDetailRow() As istReservationDetailRow
            Return CType(Me.NewRow, istReservationDetailRow)
        End Function

        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' Column order here is the position order for ItemArray and for Rows.Add with an object
        ''' array, with servrule_UniId last at position 10.
        ''' </summary>
        Private Sub InitClass()
            Me.columnresdet_progserv_UniId = New Global.System.Data.DataColumn("resdet_progserv_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_progserv_UniId)
            Me.columnresdet_servprice_UniId = New Global.System.Data.DataColumn("resdet_servprice_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_servprice_UniId)
            Me.columnresdet_DateFrom = New Global.System.Data.DataColumn("resdet_DateFrom", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_DateFrom)
            Me.columnresdet_DateTo = New Global.System.Data.DataColumn("resdet_DateTo", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_DateTo)
            Me.columnresdet_Person = New Global.System.Data.DataColumn("resdet_Person", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_Person)
            Me.columnresdet_Amount = New Global.System.Data.DataColumn("resdet_Amount", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_Amount)
            Me.columnresdet_PriceSum = New Global.System.Data.DataColumn("resdet_PriceSum", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_PriceSum)
            Me.columnresdet_Room = New Global.System.Data.DataColumn("resdet_Room", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_Room)
            Me.columnresdet_transcont_UniId = New Global.System.Data.DataColumn("resdet_transcont_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_transcont_UniId)
            Me.columnresdet_transcontback_UniId = New Global.System.Data.DataColumn("resdet_transcontback_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_transcontback_UniId)
            Me.columnservrule_UniId = New Global.System.Data.DataColumn("servrule_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnservrule_UniId)
            ' With this default, a detail row whose sum was never stored reads 0 instead of
            ' throwing.
            Me.columnresdet_PriceSum.DefaultValue = 0D
        End Sub

        ''' <summary>
        ''' NewRow goes through this method, so every detail row is an istReservationDetailRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New istReservationDetailRow(builder)
        End Function

        ''' <summary>
        ''' GetRowType must name the same type NewRowFromBuilder creates, for typed row arrays such
        ''' as Select's result.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(istReservationDetailRow)
        End Function
    End Class

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istReservationDetailRow
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' The owning table is kept typed, for direct use of its Friend column accessors.
        ''' </summary>
        Private tableistReservationDetail As istReservationDetailDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableistReservationDetail = CType(Me.Table, istReservationDetailDataTable)
        End Sub

        ' The value of a column; DBNull is reported as StrongTypingException, as typed rows do.
        Private Function Field(ByVal column As Global.System.Data.DataColumn) As Object
            ' DBNull becomes StrongTypingException here, before the caller's CType, so a missing
            ' value never surfaces as InvalidCastException.
            If Me.IsNull(column) Then Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", Nothing)
            Return Me(column)
        End Function

        ''' <summary>
        ''' Like all typed getters in this class, this one goes through Field and throws for a
        ''' DBNull cell. Setters store the value directly.
        ''' </summary>
        Public Property resdet_progserv_UniId() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_progserv_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationDetail.resdet_progserv_UniIdColumn) = Value
            End Set
        End Property

        Public Property resdet_servprice_UniId() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_servprice_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationDetail.resdet_servprice_UniIdColumn) = Value
            End Set
        End Property

        Public Property resdet_DateFrom() As Date
            Get
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_DateFromColumn), Date)
            End Get
            Set(ByVal Value As Date)
                Me(Me.tableistReservationDetail.resdet_DateFromColumn) = Value
            End Set
        End Property

        Public Property resdet_DateTo() As Date
            Get
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_DateToColumn), Date)
            End Get
            Set(ByVal Value As Date)
                Me(Me.tableistReservationDetail.resdet_DateToColumn) = Value
            End Set
        End Property

        Public Property resdet_Person() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_PersonColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationDetail.resdet_PersonColumn) = Value
            End Set
        End Property

        Public Property resdet_Amount() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_AmountColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationDetail.resdet_AmountColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Because of the column default, this getter returns 0 for a detail whose sum was never
        ''' stored.
        ''' </summary>
        Public Property resdet_PriceSum() As Decimal
            Get
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_PriceSumColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableistReservationDetail.resdet_PriceSumColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' resdet_Room has no default, so a detail without a room throws on read. Test
        ''' row.IsNull("resdet_Room") first.
        ''' </summary>
        Public Property resdet_Room() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_RoomColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationDetail.resdet_RoomColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' The outbound and return transport ids are separate columns, and either can stay DBNull.
        ''' For example, a detail with no return transport throws on reading
        ''' resdet_transcontback_UniId, so check row.IsNull("resdet_transcontback_UniId") first.
        ''' </summary>
        Public Property resdet_transcont_UniId() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_transcont_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationDetail.resdet_transcont_UniIdColumn) = Value
            End Set
        End Property

        Public Property resdet_transcontback_UniId() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_transcontback_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationDetail.resdet_transcontback_UniIdColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' This getter throws until a value has been stored, because the column has no default.
        ''' </summary>
        Public Property servrule_UniId() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservationDetail.servrule_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationDetail.servrule_UniIdColumn) = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' The travellers; the first is the main one.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istGuestDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable

        ''' <summary>
        ''' The guest table has only two columns: a String name and a Date of birth.
        ''' </summary>
        Private columnistguest_Name As Global.System.Data.DataColumn

        Private columnistguest_Birth As Global.System.Data.DataColumn

        ''' <summary>
        ''' "istGuest" is the table's key in Tables. InitClass adds the name and birth columns.
        ''' </summary>
        Friend Sub New()
            MyBase.New("istGuest")
            Me.InitClass()
        End Sub

        <Global.System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' table(0) is the first row in Rows, normally the first one added. On an empty table it
        ''' throws IndexOutOfRangeException.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As istGuestRow
            Get
                Return CType(Me.Rows(index), istGuestRow)
            End Get
        End Property

        ''' <summary>
        ''' The row must come from NewistGuestRow on this table. A row already attached, or one from
        ''' another table, makes Rows.Add throw ArgumentException.
        ''' </summary>
        Public Sub AddistGuestRow(ByVal row As istGuestRow)
            Me.Rows.Add(row)
        End Sub

        Public Function NewistGuestRow() As istGuestRow
            Return CType(Me.NewRow, istGuestRow)
        End Function

        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' Column order here gives the ItemArray positions: istguest_Name at 0 and istguest_Birth
        ''' at 1.
        ''' </summary>
        Private Sub InitClass()
            Me.columnistguest_Name = New Global.System.Data.DataColumn("istguest_Name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnistguest_Name)
            Me.columnistguest_Birth = New Global.System.Data.DataColumn("istguest_Birth", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnistguest_Birth)
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New istGuestRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(istGuestRow)
        End Function
    End Class

    ''' <summary>
    ''' This row class declares no typed properties, so values are read and written through the
    ''' DataRow indexer, for example r("istguest_Name") or r("istguest_Birth").
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istGuestRow
        Inherits Global.System.Data.DataRow

        Private tableistGuest As istGuestDataTable

        ''' <summary>
        ''' Guest rows are created only through istGuestDataTable.NewRowFromBuilder, so Me.Table is
        ''' always that type.
        ''' </summary>
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableistGuest = CType(Me.Table, istGuestDataTable)
        End Sub
    End Class

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istPositionNumberOptionDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable

        ''' <summary>
        ''' The option table holds an Integer id, a String name and a Boolean value per row, in that
        ''' column order.
        ''' </summary>
        Private columnposnumop_UniId As Global.System.Data.DataColumn

        Private columnposnumop_Name As Global.System.Data.DataColumn

        Private columnposnumop_Value As Global.System.Data.DataColumn

        ''' <summary>
        ''' "istPositionNumberOption" is the key in Tables. InitClass adds the three columns before
        ''' any row can be made.
        ''' </summary>
        Friend Sub New()
            MyBase.New("istPositionNumberOption")
            Me.InitClass()
        End Sub

        <Global.System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The typed indexer throws IndexOutOfRangeException outside 0 to Count - 1.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As istPositionNumberOptionRow
            Get
                Return CType(Me.Rows(index), istPositionNumberOptionRow)
            End Get
        End Property

        ''' <summary>
        ''' The row must come from NewistPositionNumberOptionRow on this table and must not already
        ''' be attached.
        ''' </summary>
        Public Sub AddistPositionNumberOptionRow(ByVal row As istPositionNumberOptionRow)
            Me.Rows.Add(row)
        End Sub

        Public Function NewistPositionNumberOptionRow() As istPositionNumberOptionRow
            Return CType(Me.NewRow, istPositionNumberOptionRow)
        End Function

        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        Private Sub InitClass()
            Me.columnposnumop_UniId = New Global.System.Data.DataColumn("posnumop_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnposnumop_UniId)
            Me.columnposnumop_Name = New Global.System.Data.DataColumn("posnumop_Name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnposnumop_Name)
            ' posnumop_Value is Boolean and has no default, so a new option row holds DBNull there
            ' until the value is set.
            Me.columnposnumop_Value = New Global.System.Data.DataColumn("posnumop_Value", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnposnumop_Value)
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New istPositionNumberOptionRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(istPositionNumberOptionRow)
        End Function
    End Class

    ''' <summary>
    ''' This row class has no typed properties, so values are reached by name through the indexer,
    ''' for example r("posnumop_Value").
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istPositionNumberOptionRow
        Inherits Global.System.Data.DataRow

        Private tableistPositionNumberOption As istPositionNumberOptionDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableistPositionNumberOption = CType(Me.Table, istPositionNumberOptionDataTable)
        End Sub
    End Class

    ''' <summary>
    ''' The transport types that each turn's transport contingents offer, filled by the parser.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istTransportTypeDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable

        ''' <summary>
        ''' The three fields hold the transport type's id, its name and the turn id it belongs to,
        ''' in ItemArray order 0, 1 and 2.
        ''' </summary>
        Private columntranstype_UniId As Global.System.Data.DataColumn

        Private columntranstype_Name As Global.System.Data.DataColumn

        Private columntranstype_resturn_UniId As Global.System.Data.DataColumn

        ''' <summary>
        ''' "istTransportType" is the table's key in Tables. InitClass builds its three columns.
        ''' </summary>
        Friend Sub New()
            MyBase.New("istTransportType")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' Count is Rows.Count and includes rows marked Deleted.
        ''' </summary>
        <Global.System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Friend ReadOnly Property transtype_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columntranstype_UniId
            End Get
        End Property

        Friend ReadOnly Property transtype_NameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columntranstype_Name
            End Get
        End Property

        Friend ReadOnly Property transtype_resturn_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columntranstype_resturn_UniId
            End Get
        End Property

        ''' <summary>
        ''' The typed indexer throws IndexOutOfRangeException outside 0 to Count - 1.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As istTransportTypeRow
            Get
                Return CType(Me.Rows(index), istTransportTypeRow)
            End Get
        End Property

        ''' <summary>
        ''' The row must come from NewistTransportTypeRow on this table. Rows.Add rejects a row that
        ''' is already attached.
        ''' </summary>
        Public Sub AddistTransportTypeRow(ByVal row As istTransportTypeRow)
            Me.Rows.Add(row)
        End Sub

        Public Function NewistTransportTypeRow() As istTransportTypeRow
            Return CType(Me.NewRow, istTransportTypeRow)
        End Function

        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' No column here has a default or a null rule, so a row added with only some values leaves
        ''' the others as DBNull.
        ''' </summary>
        Private Sub InitClass()
            Me.columntranstype_UniId = New Global.System.Data.DataColumn("transtype_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntranstype_UniId)
            Me.columntranstype_Name = New Global.System.Data.DataColumn("transtype_Name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntranstype_Name)
            Me.columntranstype_resturn_UniId = New Global.System.Data.DataColumn("transtype_resturn_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntranstype_resturn_UniId)
        End Sub

        ''' <summary>
        ''' NewRow builds every row of this table as an istTransportTypeRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New istTransportTypeRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(istTransportTypeRow)
        End Function
    End Class

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istTransportTypeRow
        Inherits Global.System.Data.DataRow

        Private tableistTransportType As istTransportTypeDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableistTransportType = CType(Me.Table, istTransportTypeDataTable)
        End Sub

        ' The value of a column; DBNull is reported as StrongTypingException, as typed rows do.
        Private Function Field(ByVal column As Global.System.Data.DataColumn) As Object
            ' Field throws StrongTypingException for DBNull before any CType, with no inner
            ' exception.
            If Me.IsNull(column) Then Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", Nothing)
            Return Me(column)
        End Function

        ''' <summary>
        ''' The transport type's id throws on read if it was never stored.
        ''' </summary>
        Public Property transtype_UniId() As Integer
            Get
                Return CType(Me.Field(Me.tableistTransportType.transtype_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistTransportType.transtype_UniIdColumn) = Value
            End Set
        End Property

        Public Property transtype_Name() As String
            Get
                Return CType(Me.Field(Me.tableistTransportType.transtype_NameColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.tableistTransportType.transtype_NameColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' transtype_resturn_UniId ties the type to a turn. It throws on read if no turn was
        ''' stored, so rows filtered by turn need it set.
        ''' </summary>
        Public Property transtype_resturn_UniId() As Integer
            Get
                Return CType(Me.Field(Me.tableistTransportType.transtype_resturn_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistTransportType.transtype_resturn_UniIdColumn) = Value
            End Set
        End Property
    End Class

End Class
