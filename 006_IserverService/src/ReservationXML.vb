''' <summary>
''' One reservation on its way into the database: the B2B parser reads it from the partner's XML
''' (ReadXml), the B2C parser builds it from the web shop's order, and b2xReservationImport saves it
''' row by row. Ids are negative until saved; the *_RowState columns carry the DataRowState to save
''' (only Added rows are saved), res_XML the XML the reservation came in, servrule_UniId the price
''' rule of a detail row, istCenter the storno and insurance settings of the centre.
''' </summary>
Public Class ReservationXML
    Inherits Global.System.Data.DataSet

    ''' <summary>
    ''' The head table of the set. Other tables carry their own Integer *_res_TechId columns, but no
    ''' DataRelation or ForeignKeyConstraint is declared in this set. Nothing here checks those
    ''' values against a row of this table, and removing a reservation row leaves the other rows in
    ''' place.
    ''' </summary>
    Private tableistReservation As istReservationDataTable

    ''' <summary>
    ''' Passenger rows. istReservationPassengerTurn holds respassturn_respass_UniId, an Integer
    ''' column of the same type as respass_UniId, and no relation checks the values it holds.
    ''' </summary>
    Private tableistReservationPassenger As istReservationPassengerDataTable

    ''' <summary>
    ''' Turn rows. Both istReservationPassengerTurn (respassturn_resturn_UniId) and
    ''' istReservationDetail (resdet_resturn_UniId) hold Integer columns of the same type as
    ''' resturn_UniId, and no relation ties them to this table.
    ''' </summary>
    Private tableistReservationTurn As istReservationTurnDataTable

    ''' <summary>
    ''' Each row holds one passenger id and one turn id, plus accommodation, room type, supply and
    ''' transport type ids for that pair. A passenger on two turns therefore takes two rows here.
    ''' </summary>
    Private tableistReservationPassengerTurn As istReservationPassengerTurnDataTable

    ''' <summary>
    ''' Detail lines. Each row stores its own prices, counts and dates, and istReservationDetailCont
    ''' points at a detail line through its Integer resdetcont_resdet_UniId column.
    ''' </summary>
    Private tableistReservationDetail As istReservationDetailDataTable

    ''' <summary>
    ''' Rows below the detail lines. Apart from the ids, many of this table's columns (dates, city
    ''' names, line number, head count name) have no typed accessor and are reached only by column
    ''' name.
    ''' </summary>
    Private tableistReservationDetailCont As istReservationDetailContDataTable

    ''' <summary>
    ''' Each row holds a transcont id, a transstage id, a head count and a reservation TechId.
    ''' </summary>
    Private tableistReservationTransportStageGroup As istReservationTransportStageGroupDataTable

    ''' <summary>
    ''' Unlike the other seven tables, istCenter has no id column, no key and no constraint. It can
    ''' hold any number of rows, identical ones included.
    ''' </summary>
    Private tableistCenter As istCenterDataTable

    ''' <summary>
    ''' All eight tables and their columns are built at once. A new set is empty and ready for
    ''' ReadXml or for rows added through the typed Add methods.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    ''' <summary>
    ''' Each table property returns the single instance made in InitClass. Browsable(False) hides it
    ''' from designer property grids, and Content has the designer serialize the table's contents.
    ''' </summary>
    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property istReservation() As istReservationDataTable
        Get
            Return Me.tableistReservation
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property istReservationPassenger() As istReservationPassengerDataTable
        Get
            Return Me.tableistReservationPassenger
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property istReservationTurn() As istReservationTurnDataTable
        Get
            Return Me.tableistReservationTurn
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property istReservationPassengerTurn() As istReservationPassengerTurnDataTable
        Get
            Return Me.tableistReservationPassengerTurn
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property istReservationDetail() As istReservationDetailDataTable
        Get
            Return Me.tableistReservationDetail
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property istReservationDetailCont() As istReservationDetailContDataTable
        Get
            Return Me.tableistReservationDetailCont
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property istReservationTransportStageGroup() As istReservationTransportStageGroupDataTable
        Get
            Return Me.tableistReservationTransportStageGroup
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property istCenter() As istCenterDataTable
        Get
            Return Me.tableistCenter
        End Get
    End Property

    ''' <summary>
    ''' Tables are added in a fixed order, so by position Tables(0) is istReservation and Tables(7)
    ''' is istCenter, and any code indexing Tables by number depends on it. DataSetName and
    ''' Namespace give the root element name and namespace that WriteXml and GetXml produce.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "ReservationXML"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/ReservationXML.xsd"
        ' With constraints enforced, the UniId primary key of each of the seven keyed tables is
        ' checked whenever a row is added. A second row with an id already present throws
        ' ConstraintException.
        Me.EnforceConstraints = True
        ' Each table builds its columns and key in its own constructor, so the schema is complete
        ' before the table joins the set.
        Me.tableistReservation = New istReservationDataTable
        MyBase.Tables.Add(Me.tableistReservation)
        Me.tableistReservationPassenger = New istReservationPassengerDataTable
        MyBase.Tables.Add(Me.tableistReservationPassenger)
        Me.tableistReservationTurn = New istReservationTurnDataTable
        MyBase.Tables.Add(Me.tableistReservationTurn)
        Me.tableistReservationPassengerTurn = New istReservationPassengerTurnDataTable
        MyBase.Tables.Add(Me.tableistReservationPassengerTurn)
        Me.tableistReservationDetail = New istReservationDetailDataTable
        MyBase.Tables.Add(Me.tableistReservationDetail)
        Me.tableistReservationDetailCont = New istReservationDetailContDataTable
        MyBase.Tables.Add(Me.tableistReservationDetailCont)
        Me.tableistReservationTransportStageGroup = New istReservationTransportStageGroupDataTable
        MyBase.Tables.Add(Me.tableistReservationTransportStageGroup)
        ' istCenter is added last. It brings no constraint for EnforceConstraints to check.
        Me.tableistCenter = New istCenterDataTable
        MyBase.Tables.Add(Me.tableistCenter)
    End Sub

    ''' <summary>
    ''' DebuggerStepThrough on each nested table and row class makes the debugger step over their
    ''' members instead of into them.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istReservationDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable

        ''' <summary>
        ''' The local key, filled by the auto-increment set up in InitClass, so a new row never
        ''' needs it set by hand. It is the only column of the table whose getter reads without the
        ''' DBNull check.
        ''' </summary>
        Private columnres_UniId As Global.System.Data.DataColumn

        ''' <summary>
        ''' res_TechId is a plain Integer with no default, no key and no constraint. It stays DBNull
        ''' on a new row, and its typed getter throws until a value is written.
        ''' </summary>
        Private columnres_TechId As Global.System.Data.DataColumn

        Private columnres_SysActive As Global.System.Data.DataColumn

        ''' <summary>
        ''' The tour-operator, sales and plain client TechId columns are three independent Integers.
        ''' Any of them may be DBNull, and nothing here relates one to another.
        ''' </summary>
        Private columnres_client_TechId_TourOperator As Global.System.Data.DataColumn

        Private columnres_client_TechId_Sales As Global.System.Data.DataColumn

        Private columnres_user_TechId As Global.System.Data.DataColumn

        Private columnres_office_TechId As Global.System.Data.DataColumn

        ''' <summary>
        ''' The currency is stored as an Integer id. This set holds no currency table, so the value
        ''' is not checked against one.
        ''' </summary>
        Private columnres_curr_UniId As Global.System.Data.DataColumn

        Private columnres_client_TechId As Global.System.Data.DataColumn

        Private columnres_resstat_UniId As Global.System.Data.DataColumn

        Private columnres_restype_UniId As Global.System.Data.DataColumn

        Private columnres_program_UniId As Global.System.Data.DataColumn

        Private columnres_catalog_UniId As Global.System.Data.DataColumn

        Private columnres_transtype_UniId As Global.System.Data.DataColumn

        ''' <summary>
        ''' Reservation, sales and position numbers are Strings rather than Integers, so leading
        ''' zeros and letters are kept exactly as written.
        ''' </summary>
        Private columnres_Number As Global.System.Data.DataColumn

        Private columnres_NumberSales As Global.System.Data.DataColumn

        Private columnres_PositionNumber As Global.System.Data.DataColumn

        ''' <summary>
        ''' The dates are DateTime columns. The time part is kept, and WriteXml writes each value in
        ''' XML date-time form.
        ''' </summary>
        Private columnres_DateFrom As Global.System.Data.DataColumn

        Private columnres_DateTo As Global.System.Data.DataColumn

        Private columnres_BookingDate As Global.System.Data.DataColumn

        ''' <summary>
        ''' res_ConditionalDate is built in InitClass but has neither a Column accessor nor a typed
        ''' property. It is reached only through the untyped indexer, for example
        ''' row("res_ConditionalDate"), which returns DBNull when unset instead of throwing.
        ''' </summary>
        Private columnres_ConditionalDate As Global.System.Data.DataColumn

        Private columnres_DeadlineDate As Global.System.Data.DataColumn

        ''' <summary>
        ''' The adult, child and infant counts are Byte, so each holds 0 to 255. Their typed setters
        ''' take a Byte, so a larger count cannot be passed to them.
        ''' </summary>
        Private columnres_Adult As Global.System.Data.DataColumn

        Private columnres_Child As Global.System.Data.DataColumn

        Private columnres_Infant As Global.System.Data.DataColumn

        Private columnres_Comment As Global.System.Data.DataColumn

        ''' <summary>
        ''' Price, margin, brokerage and discount are Decimal with no expression. res_Price is
        ''' stored as given and is not derived from the other three or from the detail lines.
        ''' </summary>
        Private columnres_Price As Global.System.Data.DataColumn

        Private columnres_Margin As Global.System.Data.DataColumn

        Private columnres_Brokerage As Global.System.Data.DataColumn

        Private columnres_Discount As Global.System.Data.DataColumn

        ''' <summary>
        ''' The printed flags are Boolean with no default. A new row holds DBNull in each, and each
        ''' getter throws until its flag is set.
        ''' </summary>
        Private columnres_ContractPrinted As Global.System.Data.DataColumn

        Private columnres_VoucherPrinted As Global.System.Data.DataColumn

        Private columnres_OrderFormPrinted As Global.System.Data.DataColumn

        Private columnres_TravCondPrinted As Global.System.Data.DataColumn

        Private columnres_TravelTicketPrinted As Global.System.Data.DataColumn

        ''' <summary>
        ''' The client's name and contact data are copied into the reservation row as Strings, with
        ''' no length limit in the set.
        ''' </summary>
        Private columnres_ClientName As Global.System.Data.DataColumn

        Private columnres_ClientPostCode As Global.System.Data.DataColumn

        Private columnres_ClientCity As Global.System.Data.DataColumn

        Private columnres_ClientAddress As Global.System.Data.DataColumn

        ''' <summary>
        ''' The client's country is an Integer id, held next to the String address fields.
        ''' </summary>
        Private columnres_ClientCountry_UniId As Global.System.Data.DataColumn

        Private columnres_ClientPhone As Global.System.Data.DataColumn

        Private columnres_ClientMobile As Global.System.Data.DataColumn

        Private columnres_ClientFax As Global.System.Data.DataColumn

        Private columnres_ClientMail As Global.System.Data.DataColumn

        ''' <summary>
        ''' res_Program is a String, kept alongside the Integer res_program_UniId.
        ''' </summary>
        Private columnres_Program As Global.System.Data.DataColumn

        Private columnres_ConfirmationPrinted As Global.System.Data.DataColumn

        Private columnres_SubNumber As Global.System.Data.DataColumn

        Private columnres_admin_TechId As Global.System.Data.DataColumn

        Private columnres_orgstatus_UniId As Global.System.Data.DataColumn

        Private columnres_Several As Global.System.Data.DataColumn

        Private columnres_Accomodation As Global.System.Data.DataColumn

        Private columnres_ResellerAgent As Global.System.Data.DataColumn

        Private columnres_ResellerConsignee As Global.System.Data.DataColumn

        Private columnres_media_UniId As Global.System.Data.DataColumn

        ''' <summary>
        ''' The reservation's own storno insurance flag is Boolean. The storno settings in istCenter
        ''' are separate rows, and nothing in the set relates the two.
        ''' </summary>
        Private columnres_StornoInsurance As Global.System.Data.DataColumn

        Private columnres_OnlyTransport As Global.System.Data.DataColumn

        Private columnres_ta_UniId As Global.System.Data.DataColumn

        ''' <summary>
        ''' Holds a DataRowState as an Integer, for example 4 for DataRowState.Added. It is an
        ''' ordinary column, so it does not follow the row's real RowState and holds only what was
        ''' written to it.
        ''' </summary>
        Private columnres_RowState As Global.System.Data.DataColumn

        ''' <summary>
        ''' The incoming XML is kept as the text of a String column of the same row, so WriteXml
        ''' escapes it as element content rather than nesting it.
        ''' </summary>
        Private columnres_XML As Global.System.Data.DataColumn

        ''' <summary>
        ''' The name istReservation is the element name of each row in WriteXml output and the name
        ''' ReadXml matches rows by.
        ''' </summary>
        Public Sub New()
            MyBase.New("istReservation")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' Count is Rows.Count, so rows marked Deleted are still counted until AcceptChanges
        ''' removes them.
        ''' </summary>
        <Global.System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The Friend column accessors let the row properties index by DataColumn object rather
        ''' than by name. They are visible only inside this assembly.
        ''' </summary>
        Friend ReadOnly Property res_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_UniId
            End Get
        End Property

        Friend ReadOnly Property res_TechIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_TechId
            End Get
        End Property

        Friend ReadOnly Property res_SysActiveColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_SysActive
            End Get
        End Property

        Friend ReadOnly Property res_client_TechId_TourOperatorColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_client_TechId_TourOperator
            End Get
        End Property

        Friend ReadOnly Property res_client_TechId_SalesColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_client_TechId_Sales
            End Get
        End Property

        Friend ReadOnly Property res_user_TechIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_user_TechId
            End Get
        End Property

        Friend ReadOnly Property res_office_TechIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_office_TechId
            End Get
        End Property

        Friend ReadOnly Property res_curr_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_curr_UniId
            End Get
        End Property

        Friend ReadOnly Property res_client_TechIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_client_TechId
            End Get
        End Property

        Friend ReadOnly Property res_resstat_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_resstat_UniId
            End Get
        End Property

        Friend ReadOnly Property res_restype_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_restype_UniId
            End Get
        End Property

        Friend ReadOnly Property res_program_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_program_UniId
            End Get
        End Property

        Friend ReadOnly Property res_catalog_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_catalog_UniId
            End Get
        End Property

        Friend ReadOnly Property res_transtype_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_transtype_UniId
            End Get
        End Property

        Friend ReadOnly Property res_NumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_Number
            End Get
        End Property

        Friend ReadOnly Property res_NumberSalesColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_NumberSales
            End Get
        End Property

        Friend ReadOnly Property res_PositionNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_PositionNumber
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

        ''' <summary>
        ''' The deadline date has an accessor and a typed property. The conditional date column,
        ''' added just before it in InitClass, has neither.
        ''' </summary>
        Friend ReadOnly Property res_DeadlineDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_DeadlineDate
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

        Friend ReadOnly Property res_CommentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_Comment
            End Get
        End Property

        Friend ReadOnly Property res_PriceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_Price
            End Get
        End Property

        Friend ReadOnly Property res_MarginColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_Margin
            End Get
        End Property

        Friend ReadOnly Property res_BrokerageColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_Brokerage
            End Get
        End Property

        Friend ReadOnly Property res_DiscountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_Discount
            End Get
        End Property

        Friend ReadOnly Property res_ContractPrintedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_ContractPrinted
            End Get
        End Property

        Friend ReadOnly Property res_VoucherPrintedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_VoucherPrinted
            End Get
        End Property

        Friend ReadOnly Property res_OrderFormPrintedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_OrderFormPrinted
            End Get
        End Property

        Friend ReadOnly Property res_TravCondPrintedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_TravCondPrinted
            End Get
        End Property

        Friend ReadOnly Property res_TravelTicketPrintedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_TravelTicketPrinted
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

        Friend ReadOnly Property res_ProgramColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_Program
            End Get
        End Property

        Friend ReadOnly Property res_ConfirmationPrintedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_ConfirmationPrinted
            End Get
        End Property

        Friend ReadOnly Property res_SubNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_SubNumber
            End Get
        End Property

        Friend ReadOnly Property res_admin_TechIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_admin_TechId
            End Get
        End Property

        Friend ReadOnly Property res_orgstatus_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_orgstatus_UniId
            End Get
        End Property

        Friend ReadOnly Property res_SeveralColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_Several
            End Get
        End Property

        Friend ReadOnly Property res_AccomodationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_Accomodation
            End Get
        End Property

        Friend ReadOnly Property res_ResellerAgentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_ResellerAgent
            End Get
        End Property

        Friend ReadOnly Property res_ResellerConsigneeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_ResellerConsignee
            End Get
        End Property

        Friend ReadOnly Property res_media_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_media_UniId
            End Get
        End Property

        Friend ReadOnly Property res_StornoInsuranceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_StornoInsurance
            End Get
        End Property

        Friend ReadOnly Property res_OnlyTransportColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_OnlyTransport
            End Get
        End Property

        Friend ReadOnly Property res_ta_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_ta_UniId
            End Get
        End Property

        ''' <summary>
        ''' Used by res_RowState. The column's value is whatever was written to it, not the row's
        ''' own state.
        ''' </summary>
        Friend ReadOnly Property res_RowStateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_RowState
            End Get
        End Property

        Friend ReadOnly Property res_XMLColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnres_XML
            End Get
        End Property

        ''' <summary>
        ''' Indexes run from 0 to Count-1, and any other index fails in Rows before the cast. The
        ''' cast holds because NewRowFromBuilder makes every row here an istReservationRow.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As istReservationRow
            Get
                Return CType(Me.Rows(index), istReservationRow)
            End Get
        End Property

        ''' <summary>
        ''' Attaches the row and checks the res_UniId key. A row already in a table, or one whose id
        ''' duplicates another row's, makes Rows.Add throw.
        ''' </summary>
        Public Sub AddistReservationRow(ByVal row As istReservationRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The row is detached: it follows this table's schema but is not in Rows, and not counted,
        ''' until AddistReservationRow is called.
        ''' </summary>
        Public Function NewistReservationRow() As istReservationRow
            Return CType(Me.NewRow, istReservationRow)
        End Function

        ''' <summary>
        ''' For Each over the table yields istReservationRow objects in Rows order. A Deleted row is
        ''' yielded too, and reading its current values throws.
        ''' </summary>
        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' Columns are added in this order, which fixes their ordinals: ItemArray(0) is res_UniId,
        ''' ItemArray(1) res_TechId, and res_XML is last at 58 of 59 columns. Every column passes
        ''' Nothing as its expression, so all of them store values instead of computing them.
        ''' </summary>
        Private Sub InitClass()
            Me.columnres_UniId = New Global.System.Data.DataColumn("res_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_UniId)
            Me.columnres_TechId = New Global.System.Data.DataColumn("res_TechId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_TechId)
            Me.columnres_SysActive = New Global.System.Data.DataColumn("res_SysActive", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_SysActive)
            Me.columnres_client_TechId_TourOperator = New Global.System.Data.DataColumn("res_client_TechId_TourOperator", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_client_TechId_TourOperator)
            Me.columnres_client_TechId_Sales = New Global.System.Data.DataColumn("res_client_TechId_Sales", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_client_TechId_Sales)
            Me.columnres_user_TechId = New Global.System.Data.DataColumn("res_user_TechId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_user_TechId)
            Me.columnres_office_TechId = New Global.System.Data.DataColumn("res_office_TechId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_office_TechId)
            Me.columnres_curr_UniId = New Global.System.Data.DataColumn("res_curr_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_curr_UniId)
            Me.columnres_client_TechId = New Global.System.Data.DataColumn("res_client_TechId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_client_TechId)
            Me.columnres_resstat_UniId = New Global.System.Data.DataColumn("res_resstat_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_resstat_UniId)
            Me.columnres_restype_UniId = New Global.System.Data.DataColumn("res_restype_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_restype_UniId)
            Me.columnres_program_UniId = New Global.System.Data.DataColumn("res_program_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_program_UniId)
            Me.columnres_catalog_UniId = New Global.System.Data.DataColumn("res_catalog_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_catalog_UniId)
            Me.columnres_transtype_UniId = New Global.System.Data.DataColumn("res_transtype_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_transtype_UniId)
            Me.columnres_Number = New Global.System.Data.DataColumn("res_Number", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_Number)
            Me.columnres_NumberSales = New Global.System.Data.DataColumn("res_NumberSales", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_NumberSales)
            Me.columnres_PositionNumber = New Global.System.Data.DataColumn("res_PositionNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_PositionNumber)
            Me.columnres_DateFrom = New Global.System.Data.DataColumn("res_DateFrom", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_DateFrom)
            Me.columnres_DateTo = New Global.System.Data.DataColumn("res_DateTo", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_DateTo)
            Me.columnres_BookingDate = New Global.System.Data.DataColumn("res_BookingDate", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_BookingDate)
            Me.columnres_ConditionalDate = New Global.System.Data.DataColumn("res_ConditionalDate", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_ConditionalDate)
            Me.columnres_DeadlineDate = New Global.System.Data.DataColumn("res_DeadlineDate", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_DeadlineDate)
            ' Through the untyped indexer, a value outside 0..255 is refused when stored; for
            ' example, 300 for res_Adult throws an ArgumentException.
            Me.columnres_Adult = New Global.System.Data.DataColumn("res_Adult", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_Adult)
            Me.columnres_Child = New Global.System.Data.DataColumn("res_Child", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_Child)
            Me.columnres_Infant = New Global.System.Data.DataColumn("res_Infant", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_Infant)
            Me.columnres_Comment = New Global.System.Data.DataColumn("res_Comment", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_Comment)
            Me.columnres_Price = New Global.System.Data.DataColumn("res_Price", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_Price)
            Me.columnres_Margin = New Global.System.Data.DataColumn("res_Margin", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_Margin)
            Me.columnres_Brokerage = New Global.System.Data.DataColumn("res_Brokerage", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_Brokerage)
            Me.columnres_Discount = New Global.System.Data.DataColumn("res_Discount", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_Discount)
            Me.columnres_ContractPrinted = New Global.System.Data.DataColumn("res_ContractPrinted", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_ContractPrinted)
            Me.columnres_VoucherPrinted = New Global.System.Data.DataColumn("res_VoucherPrinted", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_VoucherPrinted)
            Me.columnres_OrderFormPrinted = New Global.System.Data.DataColumn("res_OrderFormPrinted", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_OrderFormPrinted)
            Me.columnres_TravCondPrinted = New Global.System.Data.DataColumn("res_TravCondPrinted", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_TravCondPrinted)
            Me.columnres_TravelTicketPrinted = New Global.System.Data.DataColumn("res_TravelTicketPrinted", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_TravelTicketPrinted)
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
            Me.columnres_Program = New Global.System.Data.DataColumn("res_Program", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_Program)
            Me.columnres_ConfirmationPrinted = New Global.System.Data.DataColumn("res_ConfirmationPrinted", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_ConfirmationPrinted)
            Me.columnres_SubNumber = New Global.System.Data.DataColumn("res_SubNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_SubNumber)
            Me.columnres_admin_TechId = New Global.System.Data.DataColumn("res_admin_TechId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_admin_TechId)
            Me.columnres_orgstatus_UniId = New Global.System.Data.DataColumn("res_orgstatus_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_orgstatus_UniId)
            Me.columnres_Several = New Global.System.Data.DataColumn("res_Several", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_Several)
            Me.columnres_Accomodation = New Global.System.Data.DataColumn("res_Accomodation", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_Accomodation)
            Me.columnres_ResellerAgent = New Global.System.Data.DataColumn("res_ResellerAgent", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_ResellerAgent)
            Me.columnres_ResellerConsignee = New Global.System.Data.DataColumn("res_ResellerConsignee", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_ResellerConsignee)
            Me.columnres_media_UniId = New Global.System.Data.DataColumn("res_media_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_media_UniId)
            Me.columnres_StornoInsurance = New Global.System.Data.DataColumn("res_StornoInsurance", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_StornoInsurance)
            Me.columnres_OnlyTransport = New Global.System.Data.DataColumn("res_OnlyTransport", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_OnlyTransport)
            Me.columnres_ta_UniId = New Global.System.Data.DataColumn("res_ta_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_ta_UniId)
            ' An Integer column, so a DataRowState written here is kept as its number. For
            ' example, Added is stored as 4.
            Me.columnres_RowState = New Global.System.Data.DataColumn("res_RowState", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_RowState)
            Me.columnres_XML = New Global.System.Data.DataColumn("res_XML", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnres_XML)
            ' The id is the database's identity: new rows count down from -1, and the ids the
            ' rows refer to each other by stay apart from the ones the database gives on insert.
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnres_UniId}, True))
            ' Worked ids: three reservation rows created in turn get res_UniId -1, -2 and -3.
            Me.columnres_UniId.AutoIncrement = True
            Me.columnres_UniId.AutoIncrementSeed = -1
            Me.columnres_UniId.AutoIncrementStep = -1
            ' A primary-key column may not be null. This is what lets the res_UniId getter cast
            ' its value directly.
            Me.columnres_UniId.AllowDBNull = False
            Me.columnres_UniId.Unique = True
        End Sub

        ''' <summary>
        ''' DataTable calls this whenever it creates a row, ReadXml included, so every row in the
        ''' table is typed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New istReservationRow(builder)
        End Function

        ''' <summary>
        ''' DataTable uses this type to build typed arrays, so Select on this table returns
        ''' istReservationRow elements.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(istReservationRow)
        End Function
    End Class

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istReservationRow
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' The owning table is cached once in the constructor, so each property reaches its column
        ''' without casting Me.Table again.
        ''' </summary>
        Private tableistReservation As istReservationDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' The builder has set Me.Table before this line, and only this table's
            ' NewRowFromBuilder creates the row, so the cast holds.
            Me.tableistReservation = CType(Me.Table, istReservationDataTable)
        End Sub

        ' The value of a column; DBNull is reported as StrongTypingException, as typed rows do.
        Private Function Field(ByVal column As Global.System.Data.DataColumn) As Object
            ' Worked case: on a fresh row, res_Comment is DBNull, so reading it throws
            ' StrongTypingException. After res_Comment = "", it returns "". Callers who expect
            ' gaps test IsNull first.
            If Me.IsNull(column) Then Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", Nothing)
            Return Me(column)
        End Function

        Public Property res_UniId() As Integer
            Get
                ' There is no Field call here. The column disallows DBNull, so an attached row
                ' always has an id; a cast of DBNull would fail with InvalidCastException instead.
                Return CType(Me(Me.tableistReservation.res_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                ' The id may be overwritten by hand. A value equal to another row's res_UniId
                ' makes the key check throw.
                Me(Me.tableistReservation.res_UniIdColumn) = Value
            End Set
        End Property

        Public Property res_TechId() As Integer
            Get
                ' Read through Field, so an unset TechId throws rather than returning 0.
                Return CType(Me.Field(Me.tableistReservation.res_TechIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservation.res_TechIdColumn) = Value
            End Set
        End Property

        Public Property res_SysActive() As Boolean
            Get
                ' No default is set for this flag, so a new row throws here until a value is
                ' written.
                Return CType(Me.Field(Me.tableistReservation.res_SysActiveColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableistReservation.res_SysActiveColumn) = Value
            End Set
        End Property

        Public Property res_client_TechId_TourOperator() As Integer
            Get
                ' Each of the three client ids is read through Field separately, so one may be set
                ' while the others still throw.
                Return CType(Me.Field(Me.tableistReservation.res_client_TechId_TourOperatorColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservation.res_client_TechId_TourOperatorColumn) = Value
            End Set
        End Property

        Public Property res_client_TechId_Sales() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservation.res_client_TechId_SalesColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservation.res_client_TechId_SalesColumn) = Value
            End Set
        End Property

        Public Property res_user_TechId() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservation.res_user_TechIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservation.res_user_TechIdColumn) = Value
            End Set
        End Property

        Public Property res_office_TechId() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservation.res_office_TechIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservation.res_office_TechIdColumn) = Value
            End Set
        End Property

        Public Property res_curr_UniId() As Integer
            Get
                ' The currency id is returned as stored; no lookup is done here.
                Return CType(Me.Field(Me.tableistReservation.res_curr_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservation.res_curr_UniIdColumn) = Value
            End Set
        End Property

        Public Property res_client_TechId() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservation.res_client_TechIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservation.res_client_TechIdColumn) = Value
            End Set
        End Property

        Public Property res_resstat_UniId() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservation.res_resstat_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservation.res_resstat_UniIdColumn) = Value
            End Set
        End Property

        Public Property res_restype_UniId() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservation.res_restype_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservation.res_restype_UniIdColumn) = Value
            End Set
        End Property

        Public Property res_program_UniId() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservation.res_program_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservation.res_program_UniIdColumn) = Value
            End Set
        End Property

        Public Property res_catalog_UniId() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservation.res_catalog_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservation.res_catalog_UniIdColumn) = Value
            End Set
        End Property

        Public Property res_transtype_UniId() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservation.res_transtype_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservation.res_transtype_UniIdColumn) = Value
            End Set
        End Property

        Public Property res_Number() As String
            Get
                ' The String setter stores Value as given. An empty string is a value of its own,
                ' distinct from DBNull, and does not make the getter throw.
                Return CType(Me.Field(Me.tableistReservation.res_NumberColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.tableistReservation.res_NumberColumn) = Value
            End Set
        End Property

        Public Property res_NumberSales() As String
            Get
                Return CType(Me.Field(Me.tableistReservation.res_NumberSalesColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.tableistReservation.res_NumberSalesColumn) = Value
            End Set
        End Property

        Public Property res_PositionNumber() As String
            Get
                Return CType(Me.Field(Me.tableistReservation.res_PositionNumberColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.tableistReservation.res_PositionNumberColumn) = Value
            End Set
        End Property

        Public Property res_DateFrom() As Date
            Get
                ' The stored DateTime is returned as is, time of day included. No comparison with
                ' res_DateTo is made here.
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

        Public Property res_DeadlineDate() As Date
            Get
                Return CType(Me.Field(Me.tableistReservation.res_DeadlineDateColumn), Date)
            End Get
            Set(ByVal Value As Date)
                Me(Me.tableistReservation.res_DeadlineDateColumn) = Value
            End Set
        End Property

        Public Property res_Adult() As Byte
            Get
                ' The three counts come back as Byte. VB adds Bytes as Byte, so a sum such as 200
                ' + 100 overflows unless widened first.
                Return CType(Me.Field(Me.tableistReservation.res_AdultColumn), Byte)
            End Get
            Set(ByVal Value As Byte)
                Me(Me.tableistReservation.res_AdultColumn) = Value
            End Set
        End Property

        Public Property res_Child() As Byte
            Get
                Return CType(Me.Field(Me.tableistReservation.res_ChildColumn), Byte)
            End Get
            Set(ByVal Value As Byte)
                Me(Me.tableistReservation.res_ChildColumn) = Value
            End Set
        End Property

        Public Property res_Infant() As Byte
            Get
                Return CType(Me.Field(Me.tableistReservation.res_InfantColumn), Byte)
            End Get
            Set(ByVal Value As Byte)
                Me(Me.tableistReservation.res_InfantColumn) = Value
            End Set
        End Property

        Public Property res_Comment() As String
            Get
                Return CType(Me.Field(Me.tableistReservation.res_CommentColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.tableistReservation.res_CommentColumn) = Value
            End Set
        End Property

        Public Property res_Price() As Decimal
            Get
                ' Decimal is returned exactly as stored, with no rounding or scale applied.
                Return CType(Me.Field(Me.tableistReservation.res_PriceColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableistReservation.res_PriceColumn) = Value
            End Set
        End Property

        Public Property res_Margin() As Decimal
            Get
                Return CType(Me.Field(Me.tableistReservation.res_MarginColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableistReservation.res_MarginColumn) = Value
            End Set
        End Property

        Public Property res_Brokerage() As Decimal
            Get
                Return CType(Me.Field(Me.tableistReservation.res_BrokerageColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableistReservation.res_BrokerageColumn) = Value
            End Set
        End Property

        Public Property res_Discount() As Decimal
            Get
                Return CType(Me.Field(Me.tableistReservation.res_DiscountColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableistReservation.res_DiscountColumn) = Value
            End Set
        End Property

        Public Property res_ContractPrinted() As Boolean
            Get
                ' Each printed flag is read through Field, so an unset flag throws rather than
                ' reading False.
                Return CType(Me.Field(Me.tableistReservation.res_ContractPrintedColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableistReservation.res_ContractPrintedColumn) = Value
            End Set
        End Property

        Public Property res_VoucherPrinted() As Boolean
            Get
                Return CType(Me.Field(Me.tableistReservation.res_VoucherPrintedColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableistReservation.res_VoucherPrintedColumn) = Value
            End Set
        End Property

        Public Property res_OrderFormPrinted() As Boolean
            Get
                Return CType(Me.Field(Me.tableistReservation.res_OrderFormPrintedColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableistReservation.res_OrderFormPrintedColumn) = Value
            End Set
        End Property

        Public Property res_TravCondPrinted() As Boolean
            Get
                Return CType(Me.Field(Me.tableistReservation.res_TravCondPrintedColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableistReservation.res_TravCondPrintedColumn) = Value
            End Set
        End Property

        Public Property res_TravelTicketPrinted() As Boolean
            Get
                Return CType(Me.Field(Me.tableistReservation.res_TravelTicketPrintedColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableistReservation.res_TravelTicketPrintedColumn) = Value
            End Set
        End Property

        Public Property res_ClientName() As String
            Get
                ' An unset client name throws StrongTypingException rather than returning an empty
                ' string.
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

        Public Property res_ClientCountry_UniId() As Integer
            Get
                ' Returned as the stored Integer id; no country table is held in this set.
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

        Public Property res_ClientMail() As String
            Get
                Return CType(Me.Field(Me.tableistReservation.res_ClientMailColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.tableistReservation.res_ClientMailColumn) = Value
            End Set
        End Property

        Public Property res_Program() As String
            Get
                ' The program name is independent of res_program_UniId; setting one does not
                ' change the other.
                Return CType(Me.Field(Me.tableistReservation.res_ProgramColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.tableistReservation.res_ProgramColumn) = Value
            End Set
        End Property

        Public Property res_ConfirmationPrinted() As Boolean
            Get
                Return CType(Me.Field(Me.tableistReservation.res_ConfirmationPrintedColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableistReservation.res_ConfirmationPrintedColumn) = Value
            End Set
        End Property

        Public Property res_SubNumber() As String
            Get
                Return CType(Me.Field(Me.tableistReservation.res_SubNumberColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.tableistReservation.res_SubNumberColumn) = Value
            End Set
        End Property

        Public Property res_admin_TechId() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservation.res_admin_TechIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservation.res_admin_TechIdColumn) = Value
            End Set
        End Property

        Public Property res_orgstatus_UniId() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservation.res_orgstatus_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservation.res_orgstatus_UniIdColumn) = Value
            End Set
        End Property

        Public Property res_Several() As Boolean
            Get
                Return CType(Me.Field(Me.tableistReservation.res_SeveralColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableistReservation.res_SeveralColumn) = Value
            End Set
        End Property

        Public Property res_Accomodation() As String
            Get
                Return CType(Me.Field(Me.tableistReservation.res_AccomodationColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.tableistReservation.res_AccomodationColumn) = Value
            End Set
        End Property

        Public Property res_ResellerAgent() As Boolean
            Get
                Return CType(Me.Field(Me.tableistReservation.res_ResellerAgentColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableistReservation.res_ResellerAgentColumn) = Value
            End Set
        End Property

        Public Property res_ResellerConsignee() As Boolean
            Get
                Return CType(Me.Field(Me.tableistReservation.res_ResellerConsigneeColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableistReservation.res_ResellerConsigneeColumn) = Value
            End Set
        End Property

        Public Property res_media_UniId() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservation.res_media_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservation.res_media_UniIdColumn) = Value
            End Set
        End Property

        Public Property res_StornoInsurance() As Boolean
            Get
                ' Read through Field like the other flags, so it throws on a row that never had
                ' storno insurance set.
                Return CType(Me.Field(Me.tableistReservation.res_StornoInsuranceColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableistReservation.res_StornoInsuranceColumn) = Value
            End Set
        End Property

        Public Property res_OnlyTransport() As Boolean
            Get
                Return CType(Me.Field(Me.tableistReservation.res_OnlyTransportColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableistReservation.res_OnlyTransportColumn) = Value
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

        Public Property res_RowState() As Integer
            Get
                ' Worked case: CType(row.res_RowState, DataRowState) turns 4 back into Added. An
                ' unset value throws instead of reading 0.
                Return CType(Me.Field(Me.tableistReservation.res_RowStateColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservation.res_RowStateColumn) = Value
            End Set
        End Property

        Public Property res_XML() As String
            Get
                ' Returns the stored XML text unchanged. An unset value throws
                ' StrongTypingException.
                Return CType(Me.Field(Me.tableistReservation.res_XMLColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.tableistReservation.res_XMLColumn) = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Built like istReservationDataTable: an Integer key counting down from -1, a
    ''' StrongTypingException on unset reads, and no relation to the other tables.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istReservationPassengerDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable

        ''' <summary>
        ''' The passenger key. istReservationPassengerTurn rows hold it in
        ''' respassturn_respass_UniId, so before saving those references are negative values such as
        ''' -1 or -2.
        ''' </summary>
        Private columnrespass_UniId As Global.System.Data.DataColumn

        Private columnrespass_SysActive As Global.System.Data.DataColumn

        ''' <summary>
        ''' The passenger and reservation TechIds are plain Integers with no key or constraint, so
        ''' any value, repeats included, is accepted.
        ''' </summary>
        Private columnrespass_pass_TechId As Global.System.Data.DataColumn

        Private columnrespass_res_TechId As Global.System.Data.DataColumn

        Private columnrespass_Name As Global.System.Data.DataColumn

        ''' <summary>
        ''' Birth date and the child flag are stored separately. respass_Child has no expression, so
        ''' it is not computed from respass_DateOfBirth.
        ''' </summary>
        Private columnrespass_DateOfBirth As Global.System.Data.DataColumn

        Private columnrespass_Child As Global.System.Data.DataColumn

        ''' <summary>
        ''' respass_Main is a plain Boolean. Nothing in the set limits how many passengers of a
        ''' reservation carry True.
        ''' </summary>
        Private columnrespass_Main As Global.System.Data.DataColumn

        ''' <summary>
        ''' These three ids are Integers that no relation or constraint ties to a table in this set.
        ''' </summary>
        Private columnrespass_mister_UniId As Global.System.Data.DataColumn

        Private columnrespass_accom_UniId As Global.System.Data.DataColumn

        Private columnrespass_insdet_UniId As Global.System.Data.DataColumn

        ''' <summary>
        ''' Like res_RowState, it holds a DataRowState number written by hand, for example 4 for
        ''' Added.
        ''' </summary>
        Private columnrespass_RowState As Global.System.Data.DataColumn

        ''' <summary>
        ''' The name istReservationPassenger is the element name of each passenger row in the set's
        ''' XML.
        ''' </summary>
        Public Sub New()
            MyBase.New("istReservationPassenger")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' Rows.Count, which counts Deleted rows until AcceptChanges.
        ''' </summary>
        <Global.System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The Friend accessors give the row properties direct DataColumn references for this
        ''' table.
        ''' </summary>
        Friend ReadOnly Property respass_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnrespass_UniId
            End Get
        End Property

        Friend ReadOnly Property respass_SysActiveColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnrespass_SysActive
            End Get
        End Property

        Friend ReadOnly Property respass_pass_TechIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnrespass_pass_TechId
            End Get
        End Property

        Friend ReadOnly Property respass_res_TechIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnrespass_res_TechId
            End Get
        End Property

        Friend ReadOnly Property respass_NameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnrespass_Name
            End Get
        End Property

        Friend ReadOnly Property respass_DateOfBirthColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnrespass_DateOfBirth
            End Get
        End Property

        Friend ReadOnly Property respass_ChildColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnrespass_Child
            End Get
        End Property

        Friend ReadOnly Property respass_MainColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnrespass_Main
            End Get
        End Property

        Friend ReadOnly Property respass_mister_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnrespass_mister_UniId
            End Get
        End Property

        Friend ReadOnly Property respass_accom_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnrespass_accom_UniId
            End Get
        End Property

        Friend ReadOnly Property respass_insdet_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnrespass_insdet_UniId
            End Get
        End Property

        Friend ReadOnly Property respass_RowStateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnrespass_RowState
            End Get
        End Property

        ''' <summary>
        ''' Indexes run from 0 to Count-1, and the cast holds because every row here is built by
        ''' NewRowFromBuilder.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As istReservationPassengerRow
            Get
                Return CType(Me.Rows(index), istReservationPassengerRow)
            End Get
        End Property

        ''' <summary>
        ''' Checks the respass_UniId key on attach. A duplicate id or a row already in a table makes
        ''' Rows.Add throw.
        ''' </summary>
        Public Sub AddistReservationPassengerRow(ByVal row As istReservationPassengerRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The row stays detached and uncounted until AddistReservationPassengerRow.
        ''' </summary>
        Public Function NewistReservationPassengerRow() As istReservationPassengerRow
            Return CType(Me.NewRow, istReservationPassengerRow)
        End Function

        ''' <summary>
        ''' Yields typed rows in Rows order, Deleted ones included.
        ''' </summary>
        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' Twelve columns with ordinals in this order, from respass_UniId at 0 to respass_RowState
        ''' at 11. None has a default or expression.
        ''' </summary>
        Private Sub InitClass()
            Me.columnrespass_UniId = New Global.System.Data.DataColumn("respass_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnrespass_UniId)
            Me.columnrespass_SysActive = New Global.System.Data.DataColumn("respass_SysActive", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnrespass_SysActive)
            Me.columnrespass_pass_TechId = New Global.System.Data.DataColumn("respass_pass_TechId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnrespass_pass_TechId)
            Me.columnrespass_res_TechId = New Global.System.Data.DataColumn("respass_res_TechId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnrespass_res_TechId)
            Me.columnrespass_Name = New Global.System.Data.DataColumn("respass_Name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnrespass_Name)
            Me.columnrespass_DateOfBirth = New Global.System.Data.DataColumn("respass_DateOfBirth", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnrespass_DateOfBirth)
            Me.columnrespass_Child = New Global.System.Data.DataColumn("respass_Child", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnrespass_Child)
            Me.columnrespass_Main = New Global.System.Data.DataColumn("respass_Main", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnrespass_Main)
            Me.columnrespass_mister_UniId = New Global.System.Data.DataColumn("respass_mister_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnrespass_mister_UniId)
            Me.columnrespass_accom_UniId = New Global.System.Data.DataColumn("respass_accom_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnrespass_accom_UniId)
            Me.columnrespass_insdet_UniId = New Global.System.Data.DataColumn("respass_insdet_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnrespass_insdet_UniId)
            Me.columnrespass_RowState = New Global.System.Data.DataColumn("respass_RowState", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnrespass_RowState)
            ' The id is the database's identity: new rows count down from -1, and the ids the
            ' rows refer to each other by stay apart from the ones the database gives on insert.
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnrespass_UniId}, True))
            ' Passenger rows created in turn get respass_UniId -1, -2 and -3, independently of the
            ' ids counted in the other tables.
            Me.columnrespass_UniId.AutoIncrement = True
            Me.columnrespass_UniId.AutoIncrementSeed = -1
            Me.columnrespass_UniId.AutoIncrementStep = -1
            Me.columnrespass_UniId.AllowDBNull = False
            Me.columnrespass_UniId.Unique = True
        End Sub

        ''' <summary>
        ''' Every row of this table, including those ReadXml creates, becomes an
        ''' istReservationPassengerRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New istReservationPassengerRow(builder)
        End Function

        ''' <summary>
        ''' Lets Select on this table return istReservationPassengerRow elements.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(istReservationPassengerRow)
        End Function
    End Class

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istReservationPassengerRow
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' Cached once in the constructor so properties skip recasting Me.Table.
        ''' </summary>
        Private tableistReservationPassenger As istReservationPassengerDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' Only this table's NewRowFromBuilder builds the row, so the cast holds.
            Me.tableistReservationPassenger = CType(Me.Table, istReservationPassengerDataTable)
        End Sub

        ' The value of a column; DBNull is reported as StrongTypingException, as typed rows do.
        Private Function Field(ByVal column As Global.System.Data.DataColumn) As Object
            ' Worked case: a passenger row with no birth date throws here when respass_DateOfBirth
            ' is read.
            If Me.IsNull(column) Then Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", Nothing)
            Return Me(column)
        End Function

        Public Property respass_UniId() As Integer
            Get
                ' Read without Field, since the key column cannot hold DBNull in an attached row.
                Return CType(Me(Me.tableistReservationPassenger.respass_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationPassenger.respass_UniIdColumn) = Value
            End Set
        End Property

        Public Property respass_SysActive() As Boolean
            Get
                Return CType(Me.Field(Me.tableistReservationPassenger.respass_SysActiveColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableistReservationPassenger.respass_SysActiveColumn) = Value
            End Set
        End Property

        Public Property respass_pass_TechId() As Integer
            Get
                ' An unset passenger TechId throws rather than reading 0.
                Return CType(Me.Field(Me.tableistReservationPassenger.respass_pass_TechIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationPassenger.respass_pass_TechIdColumn) = Value
            End Set
        End Property

        Public Property respass_res_TechId() As Integer
            Get
                ' Returns the stored reservation TechId. It is not compared with any
                ' istReservation row.
                Return CType(Me.Field(Me.tableistReservationPassenger.respass_res_TechIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationPassenger.respass_res_TechIdColumn) = Value
            End Set
        End Property

        Public Property respass_Name() As String
            Get
                ' An unset name throws, while an empty string is returned as is.
                Return CType(Me.Field(Me.tableistReservationPassenger.respass_NameColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.tableistReservationPassenger.respass_NameColumn) = Value
            End Set
        End Property

        Public Property respass_DateOfBirth() As Date
            Get
                ' Returned with its time part. An unset birth date throws.
                Return CType(Me.Field(Me.tableistReservationPassenger.respass_DateOfBirthColumn), Date)
            End Get
            Set(ByVal Value As Date)
                Me(Me.tableistReservationPassenger.respass_DateOfBirthColumn) = Value
            End Set
        End Property

        Public Property respass_Child() As Boolean
            Get
                ' Read through Field, so a passenger whose child flag was never set throws instead
                ' of reading False.
                Return CType(Me.Field(Me.tableistReservationPassenger.respass_ChildColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableistReservationPassenger.respass_ChildColumn) = Value
            End Set
        End Property

        Public Property respass_Main() As Boolean
            Get
                ' Any number of rows may return True here. The table does not enforce a single
                ' main passenger.
                Return CType(Me.Field(Me.tableistReservationPassenger.respass_MainColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableistReservationPassenger.respass_MainColumn) = Value
            End Set
        End Property

        Public Property respass_mister_UniId() As Integer
            Get
                ' Returned as the stored Integer, unchecked against any table in this set.
                Return CType(Me.Field(Me.tableistReservationPassenger.respass_mister_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationPassenger.respass_mister_UniIdColumn) = Value
            End Set
        End Property

        Public Property respass_accom_UniId() As Integer
            Get
                ' An unset accommodation id throws StrongTypingException.
                Return CType(Me.Field(Me.tableistReservationPassenger.respass_accom_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationPassenger.respass_accom_UniIdColumn) = Value
            End Set
        End Property

        Public Property respass_insdet_UniId() As Integer
            Get
                ' Stored as an Integer id; an unset value throws.
                Return CType(Me.Field(Me.tableistReservationPassenger.respass_insdet_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationPassenger.respass_insdet_UniIdColumn) = Value
            End Set
        End Property

        Public Property respass_RowState() As Integer
            Get
                ' Worked case: 4 reads back as DataRowState.Added after CType, and an unset state
                ' throws.
                Return CType(Me.Field(Me.tableistReservationPassenger.respass_RowStateColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationPassenger.respass_RowStateColumn) = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Built like the other reservation tables: an Integer key counting down from -1, no relation,
    ''' and throwing getters for unset values.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istReservationTurnDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable

        ''' <summary>
        ''' The turn key. Passenger-turn and detail rows hold it in their own resturn_UniId columns,
        ''' negative until saved.
        ''' </summary>
        Private columnresturn_UniId As Global.System.Data.DataColumn

        Private columnresturn_SysActive As Global.System.Data.DataColumn

        ''' <summary>
        ''' The reservation TechId is a plain Integer, unchecked against istReservation.
        ''' </summary>
        Private columnresturn_res_TechId As Global.System.Data.DataColumn

        Private columnresturn_Name As Global.System.Data.DataColumn

        ''' <summary>
        ''' Turn dates are DateTime columns with no check of one against the other or against the
        ''' reservation's dates.
        ''' </summary>
        Private columnresturn_DateFrom As Global.System.Data.DataColumn

        Private columnresturn_DateTo As Global.System.Data.DataColumn

        ''' <summary>
        ''' The turn head count is an Integer, unlike the Byte passenger counts of the reservation
        ''' row, so it is not limited to 255.
        ''' </summary>
        Private columnresturn_HeadCount As Global.System.Data.DataColumn

        ''' <summary>
        ''' Holds a DataRowState as a number written by hand.
        ''' </summary>
        Private columnresturn_RowState As Global.System.Data.DataColumn

        ''' <summary>
        ''' The name istReservationTurn is the element name of each turn row in the set's XML.
        ''' </summary>
        Public Sub New()
            MyBase.New("istReservationTurn")
            Me.InitClass()
        End Sub

        <Global.System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Friend ReadOnly Property resturn_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresturn_UniId
            End Get
        End Property

        Friend ReadOnly Property resturn_SysActiveColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresturn_SysActive
            End Get
        End Property

        Friend ReadOnly Property resturn_res_TechIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresturn_res_TechId
            End Get
        End Property

        Friend ReadOnly Property resturn_NameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresturn_Name
            End Get
        End Property

        Friend ReadOnly Property resturn_DateFromColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresturn_DateFrom
            End Get
        End Property

        Friend ReadOnly Property resturn_DateToColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresturn_DateTo
            End Get
        End Property

        Friend ReadOnly Property resturn_HeadCountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresturn_HeadCount
            End Get
        End Property

        Friend ReadOnly Property resturn_RowStateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresturn_RowState
            End Get
        End Property

        ''' <summary>
        ''' Indexes run from 0 to Count-1, and every row here is an istReservationTurnRow.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As istReservationTurnRow
            Get
                Return CType(Me.Rows(index), istReservationTurnRow)
            End Get
        End Property

        ''' <summary>
        ''' A duplicate resturn_UniId makes Rows.Add throw ConstraintException.
        ''' </summary>
        Public Sub AddistReservationTurnRow(ByVal row As istReservationTurnRow)
            Me.Rows.Add(row)
        End Sub

        Public Function NewistReservationTurnRow() As istReservationTurnRow
            Return CType(Me.NewRow, istReservationTurnRow)
        End Function

        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' Eight columns with ordinals in this order, from resturn_UniId at 0 to resturn_RowState
        ''' at 7, all stored values with no defaults.
        ''' </summary>
        Private Sub InitClass()
            Me.columnresturn_UniId = New Global.System.Data.DataColumn("resturn_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresturn_UniId)
            Me.columnresturn_SysActive = New Global.System.Data.DataColumn("resturn_SysActive", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresturn_SysActive)
            Me.columnresturn_res_TechId = New Global.System.Data.DataColumn("resturn_res_TechId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresturn_res_TechId)
            Me.columnresturn_Name = New Global.System.Data.DataColumn("resturn_Name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresturn_Name)
            Me.columnresturn_DateFrom = New Global.System.Data.DataColumn("resturn_DateFrom", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresturn_DateFrom)
            Me.columnresturn_DateTo = New Global.System.Data.DataColumn("resturn_DateTo", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresturn_DateTo)
            Me.columnresturn_HeadCount = New Global.System.Data.DataColumn("resturn_HeadCount", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresturn_HeadCount)
            Me.columnresturn_RowState = New Global.System.Data.DataColumn("resturn_RowState", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresturn_RowState)
            ' The id is the database's identity: new rows count down from -1, and the ids the
            ' rows refer to each other by stay apart from the ones the database gives on insert.
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnresturn_UniId}, True))
            ' Turn rows created in turn get resturn_UniId -1, -2 and -3.
            Me.columnresturn_UniId.AutoIncrement = True
            Me.columnresturn_UniId.AutoIncrementSeed = -1
            Me.columnresturn_UniId.AutoIncrementStep = -1
            Me.columnresturn_UniId.AllowDBNull = False
            Me.columnresturn_UniId.Unique = True
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New istReservationTurnRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(istReservationTurnRow)
        End Function
    End Class

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istReservationTurnRow
        Inherits Global.System.Data.DataRow

        Private tableistReservationTurn As istReservationTurnDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableistReservationTurn = CType(Me.Table, istReservationTurnDataTable)
        End Sub

        ' The value of a column; DBNull is reported as StrongTypingException, as typed rows do.
        Private Function Field(ByVal column As Global.System.Data.DataColumn) As Object
            If Me.IsNull(column) Then Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", Nothing)
            Return Me(column)
        End Function

        Public Property resturn_UniId() As Integer
            Get
                ' No DBNull check is needed, since the key column disallows null.
                Return CType(Me(Me.tableistReservationTurn.resturn_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationTurn.resturn_UniIdColumn) = Value
            End Set
        End Property

        Public Property resturn_SysActive() As Boolean
            Get
                Return CType(Me.Field(Me.tableistReservationTurn.resturn_SysActiveColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableistReservationTurn.resturn_SysActiveColumn) = Value
            End Set
        End Property

        Public Property resturn_res_TechId() As Integer
            Get
                ' An unset reservation TechId throws rather than reading 0.
                Return CType(Me.Field(Me.tableistReservationTurn.resturn_res_TechIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationTurn.resturn_res_TechIdColumn) = Value
            End Set
        End Property

        Public Property resturn_Name() As String
            Get
                Return CType(Me.Field(Me.tableistReservationTurn.resturn_NameColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.tableistReservationTurn.resturn_NameColumn) = Value
            End Set
        End Property

        Public Property resturn_DateFrom() As Date
            Get
                ' Returned with its time part; an unset date throws.
                Return CType(Me.Field(Me.tableistReservationTurn.resturn_DateFromColumn), Date)
            End Get
            Set(ByVal Value As Date)
                Me(Me.tableistReservationTurn.resturn_DateFromColumn) = Value
            End Set
        End Property

        Public Property resturn_DateTo() As Date
            Get
                Return CType(Me.Field(Me.tableistReservationTurn.resturn_DateToColumn), Date)
            End Get
            Set(ByVal Value As Date)
                Me(Me.tableistReservationTurn.resturn_DateToColumn) = Value
            End Set
        End Property

        Public Property resturn_HeadCount() As Integer
            Get
                ' An Integer head count; an unset value throws rather than reading 0.
                Return CType(Me.Field(Me.tableistReservationTurn.resturn_HeadCountColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationTurn.resturn_HeadCountColumn) = Value
            End Set
        End Property

        Public Property resturn_RowState() As Integer
            Get
                ' Worked case: CType of 4 gives DataRowState.Added; unset throws.
                Return CType(Me.Field(Me.tableistReservationTurn.resturn_RowStateColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationTurn.resturn_RowStateColumn) = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Built like the other keyed tables, but its key column has no accessor or typed property.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istReservationPassengerTurnDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable

        ''' <summary>
        ''' respassturn_UniId is the table's key and is filled by the auto-increment below, but it
        ''' has no Column accessor and no property. It is read only by name, for example
        ''' row("respassturn_UniId").
        ''' </summary>
        Private columnrespassturn_UniId As Global.System.Data.DataColumn

        Private columnrespassturn_SysActive As Global.System.Data.DataColumn

        ''' <summary>
        ''' The reservation TechId is repeated on each link row as a plain Integer.
        ''' </summary>
        Private columnrespassturn_res_TechId As Global.System.Data.DataColumn

        ''' <summary>
        ''' Holds a respass_UniId value as a plain Integer. Nothing in the set checks that the
        ''' passenger row exists.
        ''' </summary>
        Private columnrespassturn_respass_UniId As Global.System.Data.DataColumn

        ''' <summary>
        ''' Holds a resturn_UniId value, likewise unchecked against istReservationTurn.
        ''' </summary>
        Private columnrespassturn_resturn_UniId As Global.System.Data.DataColumn

        ''' <summary>
        ''' The accommodation, room type, supply and transport type ids for this passenger on this
        ''' turn are independent Integers, each DBNull until set.
        ''' </summary>
        Private columnrespassturn_accom_UniId As Global.System.Data.DataColumn

        Private columnrespassturn_roomtype_UniId As Global.System.Data.DataColumn

        Private columnrespassturn_supply_UniId As Global.System.Data.DataColumn

        Private columnrespassturn_transtype_UniId As Global.System.Data.DataColumn

        ''' <summary>
        ''' Holds a DataRowState number written by hand.
        ''' </summary>
        Private columnrespassturn_RowState As Global.System.Data.DataColumn

        ''' <summary>
        ''' The name istReservationPassengerTurn is the element name of each link row in the set's
        ''' XML.
        ''' </summary>
        Public Sub New()
            MyBase.New("istReservationPassengerTurn")
            Me.InitClass()
        End Sub

        <Global.System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The accessors start at respassturn_SysActive; the key column has none.
        ''' </summary>
        Friend ReadOnly Property respassturn_SysActiveColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnrespassturn_SysActive
            End Get
        End Property

        Friend ReadOnly Property respassturn_res_TechIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnrespassturn_res_TechId
            End Get
        End Property

        Friend ReadOnly Property respassturn_respass_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnrespassturn_respass_UniId
            End Get
        End Property

        Friend ReadOnly Property respassturn_resturn_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnrespassturn_resturn_UniId
            End Get
        End Property

        Friend ReadOnly Property respassturn_accom_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnrespassturn_accom_UniId
            End Get
        End Property

        Friend ReadOnly Property respassturn_roomtype_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnrespassturn_roomtype_UniId
            End Get
        End Property

        Friend ReadOnly Property respassturn_supply_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnrespassturn_supply_UniId
            End Get
        End Property

        Friend ReadOnly Property respassturn_transtype_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnrespassturn_transtype_UniId
            End Get
        End Property

        Friend ReadOnly Property respassturn_RowStateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnrespassturn_RowState
            End Get
        End Property

        ''' <summary>
        ''' Indexes run from 0 to Count-1, and every row here is an istReservationPassengerTurnRow.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As istReservationPassengerTurnRow
            Get
                Return CType(Me.Rows(index), istReservationPassengerTurnRow)
            End Get
        End Property

        ''' <summary>
        ''' The hidden key is still checked, so a duplicate respassturn_UniId makes Rows.Add throw.
        ''' </summary>
        Public Sub AddistReservationPassengerTurnRow(ByVal row As istReservationPassengerTurnRow)
            Me.Rows.Add(row)
        End Sub

        Public Function NewistReservationPassengerTurnRow() As istReservationPassengerTurnRow
            Return CType(Me.NewRow, istReservationPassengerTurnRow)
        End Function

        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' Ten columns with ordinals in this order, from respassturn_UniId at 0 to
        ''' respassturn_RowState at 9.
        ''' </summary>
        Private Sub InitClass()
            Me.columnrespassturn_UniId = New Global.System.Data.DataColumn("respassturn_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnrespassturn_UniId)
            Me.columnrespassturn_SysActive = New Global.System.Data.DataColumn("respassturn_SysActive", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnrespassturn_SysActive)
            Me.columnrespassturn_res_TechId = New Global.System.Data.DataColumn("respassturn_res_TechId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnrespassturn_res_TechId)
            Me.columnrespassturn_respass_UniId = New Global.System.Data.DataColumn("respassturn_respass_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnrespassturn_respass_UniId)
            Me.columnrespassturn_resturn_UniId = New Global.System.Data.DataColumn("respassturn_resturn_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnrespassturn_resturn_UniId)
            Me.columnrespassturn_accom_UniId = New Global.System.Data.DataColumn("respassturn_accom_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnrespassturn_accom_UniId)
            Me.columnrespassturn_roomtype_UniId = New Global.System.Data.DataColumn("respassturn_roomtype_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnrespassturn_roomtype_UniId)
            Me.columnrespassturn_supply_UniId = New Global.System.Data.DataColumn("respassturn_supply_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnrespassturn_supply_UniId)
            Me.columnrespassturn_transtype_UniId = New Global.System.Data.DataColumn("respassturn_transtype_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnrespassturn_transtype_UniId)
            Me.columnrespassturn_RowState = New Global.System.Data.DataColumn("respassturn_RowState", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnrespassturn_RowState)
            ' The id is the database's identity: new rows count down from -1, and the ids the
            ' rows refer to each other by stay apart from the ones the database gives on insert.
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnrespassturn_UniId}, True))
            ' Link rows created in turn get respassturn_UniId -1, -2 and -3.
            Me.columnrespassturn_UniId.AutoIncrement = True
            Me.columnrespassturn_UniId.AutoIncrementSeed = -1
            Me.columnrespassturn_UniId.AutoIncrementStep = -1
            Me.columnrespassturn_UniId.AllowDBNull = False
            Me.columnrespassturn_UniId.Unique = True
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New istReservationPassengerTurnRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(istReservationPassengerTurnRow)
        End Function
    End Class

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istReservationPassengerTurnRow
        Inherits Global.System.Data.DataRow

        Private tableistReservationPassengerTurn As istReservationPassengerTurnDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableistReservationPassengerTurn = CType(Me.Table, istReservationPassengerTurnDataTable)
        End Sub

        ' The value of a column; DBNull is reported as StrongTypingException, as typed rows do.
        Private Function Field(ByVal column As Global.System.Data.DataColumn) As Object
            If Me.IsNull(column) Then Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", Nothing)
            Return Me(column)
        End Function

        ''' <summary>
        ''' The first typed property; none exists for the key column.
        ''' </summary>
        Public Property respassturn_SysActive() As Boolean
            Get
                Return CType(Me.Field(Me.tableistReservationPassengerTurn.respassturn_SysActiveColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableistReservationPassengerTurn.respassturn_SysActiveColumn) = Value
            End Set
        End Property

        Public Property respassturn_res_TechId() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservationPassengerTurn.respassturn_res_TechIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationPassengerTurn.respassturn_res_TechIdColumn) = Value
            End Set
        End Property

        Public Property respassturn_respass_UniId() As Integer
            Get
                ' Worked case: a link for the second passenger row created holds -2 here until the
                ' passenger is saved. An unset value throws.
                Return CType(Me.Field(Me.tableistReservationPassengerTurn.respassturn_respass_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationPassengerTurn.respassturn_respass_UniIdColumn) = Value
            End Set
        End Property

        Public Property respassturn_resturn_UniId() As Integer
            Get
                ' Returns the stored turn id; an unset value throws rather than reading 0.
                Return CType(Me.Field(Me.tableistReservationPassengerTurn.respassturn_resturn_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationPassengerTurn.respassturn_resturn_UniIdColumn) = Value
            End Set
        End Property

        Public Property respassturn_accom_UniId() As Integer
            Get
                ' An unset accommodation id throws StrongTypingException.
                Return CType(Me.Field(Me.tableistReservationPassengerTurn.respassturn_accom_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationPassengerTurn.respassturn_accom_UniIdColumn) = Value
            End Set
        End Property

        Public Property respassturn_roomtype_UniId() As Integer
            Get
                ' Returned as the stored Integer; an unset room type throws.
                Return CType(Me.Field(Me.tableistReservationPassengerTurn.respassturn_roomtype_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationPassengerTurn.respassturn_roomtype_UniIdColumn) = Value
            End Set
        End Property

        Public Property respassturn_supply_UniId() As Integer
            Get
                ' Read through Field, so an unset supply id throws.
                Return CType(Me.Field(Me.tableistReservationPassengerTurn.respassturn_supply_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationPassengerTurn.respassturn_supply_UniIdColumn) = Value
            End Set
        End Property

        Public Property respassturn_transtype_UniId() As Integer
            Get
                ' This transport type is per passenger and turn, separate from res_transtype_UniId
                ' on the reservation.
                Return CType(Me.Field(Me.tableistReservationPassengerTurn.respassturn_transtype_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationPassengerTurn.respassturn_transtype_UniIdColumn) = Value
            End Set
        End Property

        Public Property respassturn_RowState() As Integer
            Get
                ' Worked case: 4 reads back as Added after CType; unset throws.
                Return CType(Me.Field(Me.tableistReservationPassengerTurn.respassturn_RowStateColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationPassengerTurn.respassturn_RowStateColumn) = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Built like the other keyed tables, with one column, servrule_UniId, outside the resdet_
    ''' naming.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istReservationDetailDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable

        ''' <summary>
        ''' The detail key. istReservationDetailCont rows hold it in resdetcont_resdet_UniId,
        ''' negative until saved.
        ''' </summary>
        Private columnresdet_UniId As Global.System.Data.DataColumn

        Private columnresdet_SysActive As Global.System.Data.DataColumn

        Private columnresdet_res_TechId As Global.System.Data.DataColumn

        ''' <summary>
        ''' The program service id is stored as a plain Integer, not checked against any table here.
        ''' </summary>
        Private columnresdet_progserv_UniId As Global.System.Data.DataColumn

        ''' <summary>
        ''' The detail name is a String kept independently of resdet_ForeignName; neither is derived
        ''' from the other.
        ''' </summary>
        Private columnresdet_Name As Global.System.Data.DataColumn

        ''' <summary>
        ''' The money columns of a line are Decimal with no expression, so gross price, margin and
        ''' brokerage are stored as given.
        ''' </summary>
        Private columnresdet_PriceGross As Global.System.Data.DataColumn

        Private columnresdet_Margin As Global.System.Data.DataColumn

        Private columnresdet_Brokerage As Global.System.Data.DataColumn

        ''' <summary>
        ''' The person and amount counts are Integers stored independently of the price columns.
        ''' </summary>
        Private columnresdet_Person As Global.System.Data.DataColumn

        Private columnresdet_Amount As Global.System.Data.DataColumn

        ''' <summary>
        ''' PriceSum is a stored Decimal, not computed from PriceGross, Person or Amount. Whatever
        ''' was written is what is read back.
        ''' </summary>
        Private columnresdet_PriceSum As Global.System.Data.DataColumn

        Private columnresdet_Discount As Global.System.Data.DataColumn

        ''' <summary>
        ''' The VAT price is stored alongside the other prices with no expression linking them.
        ''' </summary>
        Private columnresdet_PriceVAT As Global.System.Data.DataColumn

        ''' <summary>
        ''' The unit type is an Integer id, unchecked here.
        ''' </summary>
        Private columnresdet_unittype_UniId As Global.System.Data.DataColumn

        ''' <summary>
        ''' The line's own DateTime range, not compared with the reservation's or the turn's dates.
        ''' </summary>
        Private columnresdet_DateFrom As Global.System.Data.DataColumn

        Private columnresdet_DateTo As Global.System.Data.DataColumn

        ''' <summary>
        ''' The accommodation, transport group, supply and realize-service ids are independent
        ''' Integers.
        ''' </summary>
        Private columnresdet_accom_UniId As Global.System.Data.DataColumn

        Private columnresdet_transgroup_UniId As Global.System.Data.DataColumn

        Private columnresdet_supply_UniId As Global.System.Data.DataColumn

        Private columnresdet_realizeservice_TechId As Global.System.Data.DataColumn

        Private columnresdet_client_TechId As Global.System.Data.DataColumn

        ''' <summary>
        ''' The discount percentage is a Decimal stored beside the Boolean
        ''' resdet_DiscountPercentBit. Nothing here ties the flag to which of resdet_Discount or
        ''' resdet_DiscountPercent is filled.
        ''' </summary>
        Private columnresdet_DiscountPercent As Global.System.Data.DataColumn

        Private columnresdet_DiscountPercentBit As Global.System.Data.DataColumn

        ''' <summary>
        ''' The brokerage percentage and its Boolean flag follow the same pattern as the discount
        ''' pair, with no link enforced between them.
        ''' </summary>
        Private columnresdet_BrokeragePercent As Global.System.Data.DataColumn

        Private columnresdet_BrokeragePercentBit As Global.System.Data.DataColumn

        ''' <summary>
        ''' The supply price is a Decimal, with its currency held separately in
        ''' resdet_supplycurr_UniId.
        ''' </summary>
        Private columnresdet_SupplyPrice As Global.System.Data.DataColumn

        Private columnresdet_servprice_UniId As Global.System.Data.DataColumn

        ''' <summary>
        ''' The invoiceable, insured and generated flags are Booleans with no default, each DBNull
        ''' until set.
        ''' </summary>
        Private columnresdet_Invoiceable As Global.System.Data.DataColumn

        Private columnresdet_Insured As Global.System.Data.DataColumn

        Private columnresdet_Generated As Global.System.Data.DataColumn

        ''' <summary>
        ''' Holds a resturn_UniId value as a plain Integer, unchecked against istReservationTurn.
        ''' </summary>
        Private columnresdet_resturn_UniId As Global.System.Data.DataColumn

        Private columnresdet_accomroomtype_UniId As Global.System.Data.DataColumn

        Private columnresdet_supplycurr_UniId As Global.System.Data.DataColumn

        Private columnresdet_ForeignName As Global.System.Data.DataColumn

        ''' <summary>
        ''' Holds a DataRowState number written by hand.
        ''' </summary>
        Private columnresdet_RowState As Global.System.Data.DataColumn

        ''' <summary>
        ''' The only column of this table without the resdet_ prefix. Its Integer is stored per line
        ''' like the others.
        ''' </summary>
        Private columnservrule_UniId As Global.System.Data.DataColumn

        ''' <summary>
        ''' The name istReservationDetail is the element name of each detail row in the set's XML.
        ''' </summary>
        Public Sub New()
            MyBase.New("istReservationDetail")
            Me.InitClass()
        End Sub

        <Global.System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Friend ReadOnly Property resdet_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_UniId
            End Get
        End Property

        Friend ReadOnly Property resdet_SysActiveColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_SysActive
            End Get
        End Property

        Friend ReadOnly Property resdet_res_TechIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_res_TechId
            End Get
        End Property

        Friend ReadOnly Property resdet_progserv_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_progserv_UniId
            End Get
        End Property

        Friend ReadOnly Property resdet_NameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_Name
            End Get
        End Property

        Friend ReadOnly Property resdet_PriceGrossColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_PriceGross
            End Get
        End Property

        Friend ReadOnly Property resdet_MarginColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_Margin
            End Get
        End Property

        Friend ReadOnly Property resdet_BrokerageColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_Brokerage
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

        Friend ReadOnly Property resdet_DiscountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_Discount
            End Get
        End Property

        Friend ReadOnly Property resdet_PriceVATColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_PriceVAT
            End Get
        End Property

        Friend ReadOnly Property resdet_unittype_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_unittype_UniId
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

        Friend ReadOnly Property resdet_accom_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_accom_UniId
            End Get
        End Property

        Friend ReadOnly Property resdet_transgroup_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_transgroup_UniId
            End Get
        End Property

        Friend ReadOnly Property resdet_supply_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_supply_UniId
            End Get
        End Property

        Friend ReadOnly Property resdet_realizeservice_TechIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_realizeservice_TechId
            End Get
        End Property

        Friend ReadOnly Property resdet_client_TechIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_client_TechId
            End Get
        End Property

        Friend ReadOnly Property resdet_DiscountPercentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_DiscountPercent
            End Get
        End Property

        Friend ReadOnly Property resdet_DiscountPercentBitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_DiscountPercentBit
            End Get
        End Property

        Friend ReadOnly Property resdet_BrokeragePercentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_BrokeragePercent
            End Get
        End Property

        Friend ReadOnly Property resdet_BrokeragePercentBitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_BrokeragePercentBit
            End Get
        End Property

        Friend ReadOnly Property resdet_SupplyPriceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_SupplyPrice
            End Get
        End Property

        Friend ReadOnly Property resdet_servprice_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_servprice_UniId
            End Get
        End Property

        Friend ReadOnly Property resdet_InvoiceableColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_Invoiceable
            End Get
        End Property

        Friend ReadOnly Property resdet_InsuredColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_Insured
            End Get
        End Property

        Friend ReadOnly Property resdet_GeneratedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_Generated
            End Get
        End Property

        Friend ReadOnly Property resdet_resturn_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_resturn_UniId
            End Get
        End Property

        Friend ReadOnly Property resdet_accomroomtype_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_accomroomtype_UniId
            End Get
        End Property

        Friend ReadOnly Property resdet_supplycurr_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_supplycurr_UniId
            End Get
        End Property

        Friend ReadOnly Property resdet_ForeignNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_ForeignName
            End Get
        End Property

        Friend ReadOnly Property resdet_RowStateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_RowState
            End Get
        End Property

        Friend ReadOnly Property servrule_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnservrule_UniId
            End Get
        End Property

        ''' <summary>
        ''' Indexes run from 0 to Count-1, and every row here is an istReservationDetailRow.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As istReservationDetailRow
            Get
                Return CType(Me.Rows(index), istReservationDetailRow)
            End Get
        End Property

        ''' <summary>
        ''' A duplicate resdet_UniId makes Rows.Add throw ConstraintException.
        ''' </summary>
        Public Sub AddistReservationDetailRow(ByVal row As istReservationDetailRow)
            Me.Rows.Add(row)
        End Sub

        Public Function NewistReservationDetailRow() As istReservationDetailRow
            Return CType(Me.NewRow, istReservationDetailRow)
        End Function

        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' Thirty-six columns with ordinals in this order, from resdet_UniId at 0 to servrule_UniId
        ''' at 35. None has a default or an expression, so no price is derived inside the table.
        ''' </summary>
        Private Sub InitClass()
            Me.columnresdet_UniId = New Global.System.Data.DataColumn("resdet_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_UniId)
            Me.columnresdet_SysActive = New Global.System.Data.DataColumn("resdet_SysActive", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_SysActive)
            Me.columnresdet_res_TechId = New Global.System.Data.DataColumn("resdet_res_TechId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_res_TechId)
            Me.columnresdet_progserv_UniId = New Global.System.Data.DataColumn("resdet_progserv_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_progserv_UniId)
            Me.columnresdet_Name = New Global.System.Data.DataColumn("resdet_Name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_Name)
            Me.columnresdet_PriceGross = New Global.System.Data.DataColumn("resdet_PriceGross", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_PriceGross)
            Me.columnresdet_Margin = New Global.System.Data.DataColumn("resdet_Margin", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_Margin)
            Me.columnresdet_Brokerage = New Global.System.Data.DataColumn("resdet_Brokerage", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_Brokerage)
            Me.columnresdet_Person = New Global.System.Data.DataColumn("resdet_Person", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_Person)
            Me.columnresdet_Amount = New Global.System.Data.DataColumn("resdet_Amount", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_Amount)
            Me.columnresdet_PriceSum = New Global.System.Data.DataColumn("resdet_PriceSum", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_PriceSum)
            Me.columnresdet_Discount = New Global.System.Data.DataColumn("resdet_Discount", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_Discount)
            Me.columnresdet_PriceVAT = New Global.System.Data.DataColumn("resdet_PriceVAT", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_PriceVAT)
            Me.columnresdet_unittype_UniId = New Global.System.Data.DataColumn("resdet_unittype_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_unittype_UniId)
            Me.columnresdet_DateFrom = New Global.System.Data.DataColumn("resdet_DateFrom", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_DateFrom)
            Me.columnresdet_DateTo = New Global.System.Data.DataColumn("resdet_DateTo", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_DateTo)
            Me.columnresdet_accom_UniId = New Global.System.Data.DataColumn("resdet_accom_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_accom_UniId)
            Me.columnresdet_transgroup_UniId = New Global.System.Data.DataColumn("resdet_transgroup_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_transgroup_UniId)
            Me.columnresdet_supply_UniId = New Global.System.Data.DataColumn("resdet_supply_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_supply_UniId)
            Me.columnresdet_realizeservice_TechId = New Global.System.Data.DataColumn("resdet_realizeservice_TechId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_realizeservice_TechId)
            Me.columnresdet_client_TechId = New Global.System.Data.DataColumn("resdet_client_TechId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_client_TechId)
            Me.columnresdet_DiscountPercent = New Global.System.Data.DataColumn("resdet_DiscountPercent", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_DiscountPercent)
            Me.columnresdet_DiscountPercentBit = New Global.System.Data.DataColumn("resdet_DiscountPercentBit", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_DiscountPercentBit)
            Me.columnresdet_BrokeragePercent = New Global.System.Data.DataColumn("resdet_BrokeragePercent", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_BrokeragePercent)
            Me.columnresdet_BrokeragePercentBit = New Global.System.Data.DataColumn("resdet_BrokeragePercentBit", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_BrokeragePercentBit)
            Me.columnresdet_SupplyPrice = New Global.System.Data.DataColumn("resdet_SupplyPrice", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_SupplyPrice)
            Me.columnresdet_servprice_UniId = New Global.System.Data.DataColumn("resdet_servprice_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_servprice_UniId)
            Me.columnresdet_Invoiceable = New Global.System.Data.DataColumn("resdet_Invoiceable", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_Invoiceable)
            Me.columnresdet_Insured = New Global.System.Data.DataColumn("resdet_Insured", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_Insured)
            Me.columnresdet_Generated = New Global.System.Data.DataColumn("resdet_Generated", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_Generated)
            Me.columnresdet_resturn_UniId = New Global.System.Data.DataColumn("resdet_resturn_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_resturn_UniId)
            Me.columnresdet_accomroomtype_UniId = New Global.System.Data.DataColumn("resdet_accomroomtype_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_accomroomtype_UniId)
            Me.columnresdet_supplycurr_UniId = New Global.System.Data.DataColumn("resdet_supplycurr_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_supplycurr_UniId)
            Me.columnresdet_ForeignName = New Global.System.Data.DataColumn("resdet_ForeignName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_ForeignName)
            Me.columnresdet_RowState = New Global.System.Data.DataColumn("resdet_RowState", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_RowState)
            Me.columnservrule_UniId = New Global.System.Data.DataColumn("servrule_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnservrule_UniId)
            ' The id is the database's identity: new rows count down from -1, and the ids the
            ' rows refer to each other by stay apart from the ones the database gives on insert.
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnresdet_UniId}, True))
            ' Detail rows created in turn get resdet_UniId -1, -2 and -3.
            Me.columnresdet_UniId.AutoIncrement = True
            Me.columnresdet_UniId.AutoIncrementSeed = -1
            Me.columnresdet_UniId.AutoIncrementStep = -1
            Me.columnresdet_UniId.AllowDBNull = False
            Me.columnresdet_UniId.Unique = True
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New istReservationDetailRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(istReservationDetailRow)
        End Function
    End Class

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istReservationDetailRow
        Inherits Global.System.Data.DataRow

        Private tableistReservationDetail As istReservationDetailDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableistReservationDetail = CType(Me.Table, istReservationDetailDataTable)
        End Sub

        ' The value of a column; DBNull is reported as StrongTypingException, as typed rows do.
        Private Function Field(ByVal column As Global.System.Data.DataColumn) As Object
            If Me.IsNull(column) Then Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", Nothing)
            Return Me(column)
        End Function

        Public Property resdet_UniId() As Integer
            Get
                ' Read without Field, since the key column cannot hold DBNull in an attached row.
                Return CType(Me(Me.tableistReservationDetail.resdet_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationDetail.resdet_UniIdColumn) = Value
            End Set
        End Property

        Public Property resdet_SysActive() As Boolean
            Get
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_SysActiveColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableistReservationDetail.resdet_SysActiveColumn) = Value
            End Set
        End Property

        Public Property resdet_res_TechId() As Integer
            Get
                ' An unset reservation TechId throws rather than reading 0.
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_res_TechIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationDetail.resdet_res_TechIdColumn) = Value
            End Set
        End Property

        Public Property resdet_progserv_UniId() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_progserv_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationDetail.resdet_progserv_UniIdColumn) = Value
            End Set
        End Property

        Public Property resdet_Name() As String
            Get
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_NameColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.tableistReservationDetail.resdet_NameColumn) = Value
            End Set
        End Property

        Public Property resdet_PriceGross() As Decimal
            Get
                ' Returned exactly as stored, with no rounding.
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_PriceGrossColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableistReservationDetail.resdet_PriceGrossColumn) = Value
            End Set
        End Property

        Public Property resdet_Margin() As Decimal
            Get
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_MarginColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableistReservationDetail.resdet_MarginColumn) = Value
            End Set
        End Property

        Public Property resdet_Brokerage() As Decimal
            Get
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_BrokerageColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableistReservationDetail.resdet_BrokerageColumn) = Value
            End Set
        End Property

        Public Property resdet_Person() As Integer
            Get
                ' An unset person count throws rather than reading 0.
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_PersonColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationDetail.resdet_PersonColumn) = Value
            End Set
        End Property

        Public Property resdet_Amount() As Integer
            Get
                ' Read through Field, so an unset amount throws.
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_AmountColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationDetail.resdet_AmountColumn) = Value
            End Set
        End Property

        Public Property resdet_PriceSum() As Decimal
            Get
                ' Returns the stored sum, which may differ from PriceGross times Amount, since
                ' nothing recomputes it.
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_PriceSumColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableistReservationDetail.resdet_PriceSumColumn) = Value
            End Set
        End Property

        Public Property resdet_Discount() As Decimal
            Get
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_DiscountColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableistReservationDetail.resdet_DiscountColumn) = Value
            End Set
        End Property

        Public Property resdet_PriceVAT() As Decimal
            Get
                ' An unset VAT price throws StrongTypingException.
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_PriceVATColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableistReservationDetail.resdet_PriceVATColumn) = Value
            End Set
        End Property

        Public Property resdet_unittype_UniId() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_unittype_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationDetail.resdet_unittype_UniIdColumn) = Value
            End Set
        End Property

        Public Property resdet_DateFrom() As Date
            Get
                ' Returned with its time part; unset throws.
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

        Public Property resdet_accom_UniId() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_accom_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationDetail.resdet_accom_UniIdColumn) = Value
            End Set
        End Property

        Public Property resdet_transgroup_UniId() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_transgroup_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationDetail.resdet_transgroup_UniIdColumn) = Value
            End Set
        End Property

        Public Property resdet_supply_UniId() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_supply_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationDetail.resdet_supply_UniIdColumn) = Value
            End Set
        End Property

        Public Property resdet_realizeservice_TechId() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_realizeservice_TechIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationDetail.resdet_realizeservice_TechIdColumn) = Value
            End Set
        End Property

        Public Property resdet_client_TechId() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_client_TechIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationDetail.resdet_client_TechIdColumn) = Value
            End Set
        End Property

        Public Property resdet_DiscountPercent() As Decimal
            Get
                ' An unset percentage throws rather than reading 0.
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_DiscountPercentColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableistReservationDetail.resdet_DiscountPercentColumn) = Value
            End Set
        End Property

        Public Property resdet_DiscountPercentBit() As Boolean
            Get
                ' Read through Field, so a never-set flag throws instead of reading False.
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_DiscountPercentBitColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableistReservationDetail.resdet_DiscountPercentBitColumn) = Value
            End Set
        End Property

        Public Property resdet_BrokeragePercent() As Decimal
            Get
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_BrokeragePercentColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableistReservationDetail.resdet_BrokeragePercentColumn) = Value
            End Set
        End Property

        Public Property resdet_BrokeragePercentBit() As Boolean
            Get
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_BrokeragePercentBitColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableistReservationDetail.resdet_BrokeragePercentBitColumn) = Value
            End Set
        End Property

        Public Property resdet_SupplyPrice() As Decimal
            Get
                ' Returned exactly as stored; unset throws.
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_SupplyPriceColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableistReservationDetail.resdet_SupplyPriceColumn) = Value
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

        Public Property resdet_Invoiceable() As Boolean
            Get
                ' An unset invoiceable flag throws rather than reading False.
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_InvoiceableColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableistReservationDetail.resdet_InvoiceableColumn) = Value
            End Set
        End Property

        Public Property resdet_Insured() As Boolean
            Get
                ' Read through Field; a line never marked either way throws.
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_InsuredColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableistReservationDetail.resdet_InsuredColumn) = Value
            End Set
        End Property

        Public Property resdet_Generated() As Boolean
            Get
                ' An unset generated flag throws StrongTypingException.
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_GeneratedColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableistReservationDetail.resdet_GeneratedColumn) = Value
            End Set
        End Property

        Public Property resdet_resturn_UniId() As Integer
            Get
                ' Returns the stored turn id; unset throws.
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_resturn_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationDetail.resdet_resturn_UniIdColumn) = Value
            End Set
        End Property

        Public Property resdet_accomroomtype_UniId() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_accomroomtype_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationDetail.resdet_accomroomtype_UniIdColumn) = Value
            End Set
        End Property

        Public Property resdet_supplycurr_UniId() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_supplycurr_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                ' The supply currency id is returned as stored; unset throws.
                Me(Me.tableistReservationDetail.resdet_supplycurr_UniIdColumn) = Value
            End Set
        End Property

        Public Property resdet_ForeignName() As String
            Get
                ' An empty string comes back as is, while DBNull throws.
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_ForeignNameColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.tableistReservationDetail.resdet_ForeignNameColumn) = Value
            End Set
        End Property

        Public Property resdet_RowState() As Integer
            Get
                ' Worked case: 4 reads back as DataRowState.Added after CType.
                Return CType(Me.Field(Me.tableistReservationDetail.resdet_RowStateColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationDetail.resdet_RowStateColumn) = Value
            End Set
        End Property

        Public Property servrule_UniId() As Integer
            Get
                ' An unset value throws, like every other Field-based getter.
                Return CType(Me.Field(Me.tableistReservationDetail.servrule_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationDetail.servrule_UniIdColumn) = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Built like the other keyed tables, but its key and eleven other columns have no accessor or
    ''' property.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istReservationDetailContDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable

        ''' <summary>
        ''' resdetcont_UniId is the key, filled by the auto-increment below, but has no accessor or
        ''' property. It is read only by name.
        ''' </summary>
        Private columnresdetcont_UniId As Global.System.Data.DataColumn

        Private columnresdetcont_SysActive As Global.System.Data.DataColumn

        ''' <summary>
        ''' Holds a resdet_UniId value as a plain Integer, unchecked against istReservationDetail.
        ''' </summary>
        Private columnresdetcont_resdet_UniId As Global.System.Data.DataColumn

        ''' <summary>
        ''' The transport container and stage ids are independent Integers.
        ''' </summary>
        Private columnresdetcont_transcont_UniId As Global.System.Data.DataColumn

        Private columnresdetcont_transstage_UniId As Global.System.Data.DataColumn

        ''' <summary>
        ''' The head count is an Integer, not limited to 255.
        ''' </summary>
        Private columnresdetcont_HeadCount As Global.System.Data.DataColumn

        ''' <summary>
        ''' The accommodation container id and the amount are plain Integers.
        ''' </summary>
        Private columnresdetcont_accomcont_UniId As Global.System.Data.DataColumn

        Private columnresdetcont_Amount As Global.System.Data.DataColumn

        Private columnresdetcont_headcont_UniId As Global.System.Data.DataColumn

        ''' <summary>
        ''' Request and Requested are Integers, while Status is a String. No rule here links the
        ''' three.
        ''' </summary>
        Private columnresdetcont_Request As Global.System.Data.DataColumn

        Private columnresdetcont_Requested As Global.System.Data.DataColumn

        Private columnresdetcont_Status As Global.System.Data.DataColumn

        ''' <summary>
        ''' This column shares its name, resdet_res_TechId, with the detail table's reservation
        ''' column, but it is a separate column owned by this table.
        ''' </summary>
        Private columnresdet_res_TechId As Global.System.Data.DataColumn

        ''' <summary>
        ''' accomcont_Date, accomcont_Deleted and accomroomtype_accom_UniId have no accessors, so
        ''' they are read by name only.
        ''' </summary>
        Private columnaccomcont_Date As Global.System.Data.DataColumn

        Private columnaccomcont_Deleted As Global.System.Data.DataColumn

        Private columnaccomroomtype_accom_UniId As Global.System.Data.DataColumn

        ''' <summary>
        ''' The transport times, departure and arrival city names, line number and head count name
        ''' likewise have no accessor and are read by name.
        ''' </summary>
        Private columntranscont_DateTimeFrom As Global.System.Data.DataColumn

        Private columntranscont_DateTimeTo As Global.System.Data.DataColumn

        Private columncity_Name_StageDeparture As Global.System.Data.DataColumn

        Private columncity_Name_StageArrival As Global.System.Data.DataColumn

        Private columntransline_Number As Global.System.Data.DataColumn

        Private columnheadcount_Name As Global.System.Data.DataColumn

        ''' <summary>
        ''' accomroomtype_UniId has an accessor and a typed property, unlike
        ''' accomroomtype_accom_UniId above it.
        ''' </summary>
        Private columnaccomroomtype_UniId As Global.System.Data.DataColumn

        ''' <summary>
        ''' resdetcont_Deleted is an Integer, while accomcont_Deleted is a Boolean; the two are
        ''' typed differently.
        ''' </summary>
        Private columnresdetcont_Deleted As Global.System.Data.DataColumn

        ''' <summary>
        ''' Holds a DataRowState number written by hand.
        ''' </summary>
        Private columnresdetcont_RowState As Global.System.Data.DataColumn

        ''' <summary>
        ''' The name istReservationDetailCont is the element name of each row in the set's XML.
        ''' </summary>
        Public Sub New()
            MyBase.New("istReservationDetailCont")
            Me.InitClass()
        End Sub

        <Global.System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The accessors start at resdetcont_SysActive and skip the key and the by-name-only
        ''' columns.
        ''' </summary>
        Friend ReadOnly Property resdetcont_SysActiveColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdetcont_SysActive
            End Get
        End Property

        Friend ReadOnly Property resdetcont_resdet_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdetcont_resdet_UniId
            End Get
        End Property

        Friend ReadOnly Property resdetcont_transcont_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdetcont_transcont_UniId
            End Get
        End Property

        Friend ReadOnly Property resdetcont_transstage_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdetcont_transstage_UniId
            End Get
        End Property

        Friend ReadOnly Property resdetcont_HeadCountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdetcont_HeadCount
            End Get
        End Property

        Friend ReadOnly Property resdetcont_accomcont_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdetcont_accomcont_UniId
            End Get
        End Property

        Friend ReadOnly Property resdetcont_AmountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdetcont_Amount
            End Get
        End Property

        Friend ReadOnly Property resdetcont_headcont_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdetcont_headcont_UniId
            End Get
        End Property

        Friend ReadOnly Property resdetcont_RequestColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdetcont_Request
            End Get
        End Property

        Friend ReadOnly Property resdetcont_RequestedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdetcont_Requested
            End Get
        End Property

        Friend ReadOnly Property resdetcont_StatusColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdetcont_Status
            End Get
        End Property

        Friend ReadOnly Property resdet_res_TechIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdet_res_TechId
            End Get
        End Property

        Friend ReadOnly Property accomroomtype_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnaccomroomtype_UniId
            End Get
        End Property

        Friend ReadOnly Property resdetcont_RowStateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnresdetcont_RowState
            End Get
        End Property

        ''' <summary>
        ''' Indexes run from 0 to Count-1, and every row here is an istReservationDetailContRow.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As istReservationDetailContRow
            Get
                Return CType(Me.Rows(index), istReservationDetailContRow)
            End Get
        End Property

        ''' <summary>
        ''' The hidden key is still checked, so a duplicate resdetcont_UniId makes Rows.Add throw.
        ''' </summary>
        Public Sub AddistReservationDetailContRow(ByVal row As istReservationDetailContRow)
            Me.Rows.Add(row)
        End Sub

        Public Function NewistReservationDetailContRow() As istReservationDetailContRow
            Return CType(Me.NewRow, istReservationDetailContRow)
        End Function

        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' Twenty-five columns with ordinals in this order, from resdetcont_UniId at 0 to
        ''' resdetcont_RowState at 24.
        ''' </summary>
        Private Sub InitClass()
            Me.columnresdetcont_UniId = New Global.System.Data.DataColumn("resdetcont_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdetcont_UniId)
            Me.columnresdetcont_SysActive = New Global.System.Data.DataColumn("resdetcont_SysActive", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdetcont_SysActive)
            Me.columnresdetcont_resdet_UniId = New Global.System.Data.DataColumn("resdetcont_resdet_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdetcont_resdet_UniId)
            Me.columnresdetcont_transcont_UniId = New Global.System.Data.DataColumn("resdetcont_transcont_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdetcont_transcont_UniId)
            Me.columnresdetcont_transstage_UniId = New Global.System.Data.DataColumn("resdetcont_transstage_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdetcont_transstage_UniId)
            Me.columnresdetcont_HeadCount = New Global.System.Data.DataColumn("resdetcont_HeadCount", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdetcont_HeadCount)
            Me.columnresdetcont_accomcont_UniId = New Global.System.Data.DataColumn("resdetcont_accomcont_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdetcont_accomcont_UniId)
            Me.columnresdetcont_Amount = New Global.System.Data.DataColumn("resdetcont_Amount", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdetcont_Amount)
            Me.columnresdetcont_headcont_UniId = New Global.System.Data.DataColumn("resdetcont_headcont_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdetcont_headcont_UniId)
            Me.columnresdetcont_Request = New Global.System.Data.DataColumn("resdetcont_Request", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdetcont_Request)
            Me.columnresdetcont_Requested = New Global.System.Data.DataColumn("resdetcont_Requested", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdetcont_Requested)
            Me.columnresdetcont_Status = New Global.System.Data.DataColumn("resdetcont_Status", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdetcont_Status)
            Me.columnresdet_res_TechId = New Global.System.Data.DataColumn("resdet_res_TechId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdet_res_TechId)
            Me.columnaccomcont_Date = New Global.System.Data.DataColumn("accomcont_Date", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnaccomcont_Date)
            Me.columnaccomcont_Deleted = New Global.System.Data.DataColumn("accomcont_Deleted", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnaccomcont_Deleted)
            Me.columnaccomroomtype_accom_UniId = New Global.System.Data.DataColumn("accomroomtype_accom_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnaccomroomtype_accom_UniId)
            Me.columntranscont_DateTimeFrom = New Global.System.Data.DataColumn("transcont_DateTimeFrom", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntranscont_DateTimeFrom)
            Me.columntranscont_DateTimeTo = New Global.System.Data.DataColumn("transcont_DateTimeTo", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntranscont_DateTimeTo)
            Me.columncity_Name_StageDeparture = New Global.System.Data.DataColumn("city_Name_StageDeparture", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncity_Name_StageDeparture)
            Me.columncity_Name_StageArrival = New Global.System.Data.DataColumn("city_Name_StageArrival", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncity_Name_StageArrival)
            Me.columntransline_Number = New Global.System.Data.DataColumn("transline_Number", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntransline_Number)
            Me.columnheadcount_Name = New Global.System.Data.DataColumn("headcount_Name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnheadcount_Name)
            Me.columnaccomroomtype_UniId = New Global.System.Data.DataColumn("accomroomtype_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnaccomroomtype_UniId)
            Me.columnresdetcont_Deleted = New Global.System.Data.DataColumn("resdetcont_Deleted", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdetcont_Deleted)
            Me.columnresdetcont_RowState = New Global.System.Data.DataColumn("resdetcont_RowState", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnresdetcont_RowState)
            ' The id is the database's identity: new rows count down from -1, and the ids the
            ' rows refer to each other by stay apart from the ones the database gives on insert.
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnresdetcont_UniId}, True))
            ' Rows created in turn get resdetcont_UniId -1, -2 and -3.
            Me.columnresdetcont_UniId.AutoIncrement = True
            Me.columnresdetcont_UniId.AutoIncrementSeed = -1
            Me.columnresdetcont_UniId.AutoIncrementStep = -1
            Me.columnresdetcont_UniId.AllowDBNull = False
            Me.columnresdetcont_UniId.Unique = True
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New istReservationDetailContRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(istReservationDetailContRow)
        End Function
    End Class

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istReservationDetailContRow
        Inherits Global.System.Data.DataRow

        Private tableistReservationDetailCont As istReservationDetailContDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableistReservationDetailCont = CType(Me.Table, istReservationDetailContDataTable)
        End Sub

        ' The value of a column; DBNull is reported as StrongTypingException, as typed rows do.
        Private Function Field(ByVal column As Global.System.Data.DataColumn) As Object
            If Me.IsNull(column) Then Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", Nothing)
            Return Me(column)
        End Function

        Public Property resdetcont_SysActive() As Boolean
            Get
                ' Read through Field, so a row with no SysActive set throws.
                Return CType(Me.Field(Me.tableistReservationDetailCont.resdetcont_SysActiveColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableistReservationDetailCont.resdetcont_SysActiveColumn) = Value
            End Set
        End Property

        Public Property resdetcont_resdet_UniId() As Integer
            Get
                ' Worked case: a row below the first detail line created holds -1 here until that
                ' line is saved. Unset throws.
                Return CType(Me.Field(Me.tableistReservationDetailCont.resdetcont_resdet_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationDetailCont.resdetcont_resdet_UniIdColumn) = Value
            End Set
        End Property

        Public Property resdetcont_transcont_UniId() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservationDetailCont.resdetcont_transcont_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationDetailCont.resdetcont_transcont_UniIdColumn) = Value
            End Set
        End Property

        Public Property resdetcont_transstage_UniId() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservationDetailCont.resdetcont_transstage_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationDetailCont.resdetcont_transstage_UniIdColumn) = Value
            End Set
        End Property

        Public Property resdetcont_HeadCount() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservationDetailCont.resdetcont_HeadCountColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationDetailCont.resdetcont_HeadCountColumn) = Value
            End Set
        End Property

        Public Property resdetcont_accomcont_UniId() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservationDetailCont.resdetcont_accomcont_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationDetailCont.resdetcont_accomcont_UniIdColumn) = Value
            End Set
        End Property

        Public Property resdetcont_Amount() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservationDetailCont.resdetcont_AmountColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationDetailCont.resdetcont_AmountColumn) = Value
            End Set
        End Property

        Public Property resdetcont_headcont_UniId() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservationDetailCont.resdetcont_headcont_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationDetailCont.resdetcont_headcont_UniIdColumn) = Value
            End Set
        End Property

        Public Property resdetcont_Request() As Integer
            Get
                ' An unset request value throws rather than reading 0.
                Return CType(Me.Field(Me.tableistReservationDetailCont.resdetcont_RequestColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationDetailCont.resdetcont_RequestColumn) = Value
            End Set
        End Property

        Public Property resdetcont_Requested() As Integer
            Get
                ' Read through Field; unset throws.
                Return CType(Me.Field(Me.tableistReservationDetailCont.resdetcont_RequestedColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationDetailCont.resdetcont_RequestedColumn) = Value
            End Set
        End Property

        Public Property resdetcont_Status() As String
            Get
                ' An empty status string is returned as is, while DBNull throws.
                Return CType(Me.Field(Me.tableistReservationDetailCont.resdetcont_StatusColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.tableistReservationDetailCont.resdetcont_StatusColumn) = Value
            End Set
        End Property

        Public Property resdet_res_TechId() As Integer
            Get
                ' Reads this table's own resdet_res_TechId column, not the detail table's.
                Return CType(Me.Field(Me.tableistReservationDetailCont.resdet_res_TechIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationDetailCont.resdet_res_TechIdColumn) = Value
            End Set
        End Property

        Public Property accomroomtype_UniId() As Integer
            Get
                ' Returned as the stored Integer; unset throws.
                Return CType(Me.Field(Me.tableistReservationDetailCont.accomroomtype_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationDetailCont.accomroomtype_UniIdColumn) = Value
            End Set
        End Property

        Public Property resdetcont_RowState() As Integer
            Get
                ' Worked case: CType of 4 gives DataRowState.Added; unset throws.
                Return CType(Me.Field(Me.tableistReservationDetailCont.resdetcont_RowStateColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationDetailCont.resdetcont_RowStateColumn) = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Built like the other keyed tables, with its key column reachable only by name.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istReservationTransportStageGroupDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable

        ''' <summary>
        ''' restransstagegroup_UniId is the key, filled by the auto-increment below, but has no
        ''' accessor or property.
        ''' </summary>
        Private columnrestransstagegroup_UniId As Global.System.Data.DataColumn

        ''' <summary>
        ''' The transport container and stage ids are independent Integers, unchecked against any
        ''' table here.
        ''' </summary>
        Private columnrestransstagegroup_transcont_UniId As Global.System.Data.DataColumn

        Private columnrestransstagegroup_transstage_UniId As Global.System.Data.DataColumn

        ''' <summary>
        ''' The head count is an Integer, stored as given.
        ''' </summary>
        Private columnrestransstagegroup_HeadCount As Global.System.Data.DataColumn

        ''' <summary>
        ''' The reservation TechId is a plain Integer, unchecked against istReservation.
        ''' </summary>
        Private columnrestransstagegroup_res_TechId As Global.System.Data.DataColumn

        ''' <summary>
        ''' Holds a DataRowState number written by hand.
        ''' </summary>
        Private columnrestransstagegroup_RowState As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New("istReservationTransportStageGroup")
            Me.InitClass()
        End Sub

        <Global.System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Friend ReadOnly Property restransstagegroup_transcont_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnrestransstagegroup_transcont_UniId
            End Get
        End Property

        Friend ReadOnly Property restransstagegroup_transstage_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnrestransstagegroup_transstage_UniId
            End Get
        End Property

        Friend ReadOnly Property restransstagegroup_HeadCountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnrestransstagegroup_HeadCount
            End Get
        End Property

        Friend ReadOnly Property restransstagegroup_res_TechIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnrestransstagegroup_res_TechId
            End Get
        End Property

        Friend ReadOnly Property restransstagegroup_RowStateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnrestransstagegroup_RowState
            End Get
        End Property

        Public Default ReadOnly Property Item(ByVal index As Integer) As istReservationTransportStageGroupRow
            Get
                Return CType(Me.Rows(index), istReservationTransportStageGroupRow)
            End Get
        End Property

        Public Sub AddistReservationTransportStageGroupRow(ByVal row As istReservationTransportStageGroupRow)
            Me.Rows.Add(row)
        End Sub

        Public Function NewistReservationTransportStageGroupRow() As istReservationTransportStageGroupRow
            Return CType(Me.NewRow, istReservationTransportStageGroupRow)
        End Function

        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' Six columns with ordinals in this order, from restransstagegroup_UniId at 0 to
        ''' restransstagegroup_RowState at 5.
        ''' </summary>
        Private Sub InitClass()
            Me.columnrestransstagegroup_UniId = New Global.System.Data.DataColumn("restransstagegroup_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnrestransstagegroup_UniId)
            Me.columnrestransstagegroup_transcont_UniId = New Global.System.Data.DataColumn("restransstagegroup_transcont_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnrestransstagegroup_transcont_UniId)
            Me.columnrestransstagegroup_transstage_UniId = New Global.System.Data.DataColumn("restransstagegroup_transstage_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnrestransstagegroup_transstage_UniId)
            Me.columnrestransstagegroup_HeadCount = New Global.System.Data.DataColumn("restransstagegroup_HeadCount", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnrestransstagegroup_HeadCount)
            Me.columnrestransstagegroup_res_TechId = New Global.System.Data.DataColumn("restransstagegroup_res_TechId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnrestransstagegroup_res_TechId)
            Me.columnrestransstagegroup_RowState = New Global.System.Data.DataColumn("restransstagegroup_RowState", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnrestransstagegroup_RowState)
            ' The id is the database's identity: new rows count down from -1, and the ids the
            ' rows refer to each other by stay apart from the ones the database gives on insert.
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnrestransstagegroup_UniId}, True))
            ' Group rows created in turn get restransstagegroup_UniId -1, -2 and -3.
            Me.columnrestransstagegroup_UniId.AutoIncrement = True
            Me.columnrestransstagegroup_UniId.AutoIncrementSeed = -1
            Me.columnrestransstagegroup_UniId.AutoIncrementStep = -1
            Me.columnrestransstagegroup_UniId.AllowDBNull = False
            Me.columnrestransstagegroup_UniId.Unique = True
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New istReservationTransportStageGroupRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(istReservationTransportStageGroupRow)
        End Function
    End Class

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istReservationTransportStageGroupRow
        Inherits Global.System.Data.DataRow

        Private tableistReservationTransportStageGroup As istReservationTransportStageGroupDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableistReservationTransportStageGroup = CType(Me.Table, istReservationTransportStageGroupDataTable)
        End Sub

        ' The value of a column; DBNull is reported as StrongTypingException, as typed rows do.
        Private Function Field(ByVal column As Global.System.Data.DataColumn) As Object
            If Me.IsNull(column) Then Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", Nothing)
            Return Me(column)
        End Function

        Public Property restransstagegroup_transcont_UniId() As Integer
            Get
                ' An unset container id throws rather than reading 0.
                Return CType(Me.Field(Me.tableistReservationTransportStageGroup.restransstagegroup_transcont_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationTransportStageGroup.restransstagegroup_transcont_UniIdColumn) = Value
            End Set
        End Property

        Public Property restransstagegroup_transstage_UniId() As Integer
            Get
                Return CType(Me.Field(Me.tableistReservationTransportStageGroup.restransstagegroup_transstage_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationTransportStageGroup.restransstagegroup_transstage_UniIdColumn) = Value
            End Set
        End Property

        Public Property restransstagegroup_HeadCount() As Integer
            Get
                ' Read through Field; unset throws.
                Return CType(Me.Field(Me.tableistReservationTransportStageGroup.restransstagegroup_HeadCountColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationTransportStageGroup.restransstagegroup_HeadCountColumn) = Value
            End Set
        End Property

        Public Property restransstagegroup_res_TechId() As Integer
            Get
                ' Returns the stored reservation TechId; unset throws.
                Return CType(Me.Field(Me.tableistReservationTransportStageGroup.restransstagegroup_res_TechIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationTransportStageGroup.restransstagegroup_res_TechIdColumn) = Value
            End Set
        End Property

        Public Property restransstagegroup_RowState() As Integer
            Get
                ' Worked case: 4 reads back as Added after CType; unset throws.
                Return CType(Me.Field(Me.tableistReservationTransportStageGroup.restransstagegroup_RowStateColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistReservationTransportStageGroup.restransstagegroup_RowStateColumn) = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A table with no key, no auto-increment and no constraint. Its rows are reached only by
    ''' position or by column name.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istCenterDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable

        ''' <summary>
        ''' center_StornoNone is a Boolean flag with no default.
        ''' </summary>
        Private columncenter_StornoNone As Global.System.Data.DataColumn

        ''' <summary>
        ''' The storno start date is a DateTime, kept with its time part.
        ''' </summary>
        Private columncenter_StornoDateFrom As Global.System.Data.DataColumn

        ''' <summary>
        ''' center_StornoAddReq and center_StornoAdd are separate Booleans; nothing here ties one to
        ''' the other.
        ''' </summary>
        Private columncenter_StornoAddReq As Global.System.Data.DataColumn

        Private columncenter_StornoAdd As Global.System.Data.DataColumn

        ''' <summary>
        ''' The invoice-without-insurance flag is a Boolean with no default.
        ''' </summary>
        Private columncenter_InvoiceWithoutInsurance As Global.System.Data.DataColumn

        ''' <summary>
        ''' The storno fee is a Decimal, stored exactly as given.
        ''' </summary>
        Private columncenter_StornoFee As Global.System.Data.DataColumn

        ''' <summary>
        ''' The name istCenter is the element name of each centre row in the set's XML.
        ''' </summary>
        Public Sub New()
            MyBase.New("istCenter")
            Me.InitClass()
        End Sub

        <Global.System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Indexes run from 0 to Count-1, and every row here is an istCenterRow.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As istCenterRow
            Get
                Return CType(Me.Rows(index), istCenterRow)
            End Get
        End Property

        ''' <summary>
        ''' No key means Rows.Add accepts any number of rows, identical ones included, without a
        ''' ConstraintException.
        ''' </summary>
        Public Sub AddistCenterRow(ByVal row As istCenterRow)
            Me.Rows.Add(row)
        End Sub

        Public Function NewistCenterRow() As istCenterRow
            Return CType(Me.NewRow, istCenterRow)
        End Function

        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' Six columns with ordinals 0 to 5, none with a default. A new row holds DBNull in each.
        ''' </summary>
        Private Sub InitClass()
            Me.columncenter_StornoNone = New Global.System.Data.DataColumn("center_StornoNone", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncenter_StornoNone)
            Me.columncenter_StornoDateFrom = New Global.System.Data.DataColumn("center_StornoDateFrom", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncenter_StornoDateFrom)
            Me.columncenter_StornoAddReq = New Global.System.Data.DataColumn("center_StornoAddReq", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncenter_StornoAddReq)
            Me.columncenter_StornoAdd = New Global.System.Data.DataColumn("center_StornoAdd", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncenter_StornoAdd)
            Me.columncenter_InvoiceWithoutInsurance = New Global.System.Data.DataColumn("center_InvoiceWithoutInsurance", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncenter_InvoiceWithoutInsurance)
            Me.columncenter_StornoFee = New Global.System.Data.DataColumn("center_StornoFee", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncenter_StornoFee)
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New istCenterRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(istCenterRow)
        End Function
    End Class

    ''' <summary>
    ''' The row class has no typed properties. Values are read through the untyped indexer, for
    ''' example row("center_StornoFee"), which returns DBNull for an unset column instead of
    ''' throwing.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istCenterRow
        Inherits Global.System.Data.DataRow

        Private tableistCenter As istCenterDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' Only this table's NewRowFromBuilder builds the row, so the cast of Me.Table holds.
            Me.tableistCenter = CType(Me.Table, istCenterDataTable)
        End Sub
    End Class

End Class
