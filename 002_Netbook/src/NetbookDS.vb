''' <summary>
''' The typed DataSet of a Netbook booking, written by hand for the designer file the project lacks:
''' the four istFapadTicket tables with the columns of the database and of NetbookSQL's
''' SourceColumns, typed rows for the columns the parser and NetbookSQL use, and the defaults the
''' code relies on: 0 for the amounts and counts the parser adds up and for the airport ids Utak2Str
''' reads back, "" for fp_LCC (the service reads it), fp_SysActive 1 and fp_NotInvoice 0. Each key
''' counts down from -1 until the insert procedure returns the saved row.
''' </summary>
Public Class NetbookDS
    Inherits DataSet

    Public ReadOnly istFapadTicket As New istFapadTicketDataTable
    Public ReadOnly istFapadTicketPassenger As New istFapadTicketPassengerDataTable
    Public ReadOnly istFapadTicketFare As New istFapadTicketFareDataTable
    Public ReadOnly istFapadTicketSegment As New istFapadTicketSegmentDataTable

    ''' <summary>
    ''' Each NetbookDS builds its own four tables as it is constructed. The fields are ReadOnly, so
    ''' the instances added to Tables here are the ones these fields return for the life of the
    ''' dataset.
    ''' </summary>
    Public Sub New()
        DataSetName = "NetbookDS"
        ' AddRange keeps the order ticket, passenger, fare, segment, so Tables(0) through
        ' Tables(3) are those four. No DataRelation or foreign key constraint is added between
        ' them. Passenger, fare and segment rows point at their ticket only by the value in their
        ' own *_fp_UniId column, so nothing cascades on delete or key change, and a child may hold
        ' a ticket key that no row has.
        Tables.AddRange(New DataTable() {istFapadTicket, istFapadTicketPassenger, istFapadTicketFare, istFapadTicketSegment})
    End Sub

    ''' <summary>
    ''' A table keyed by an Integer column counting down from -1; For Each walks its rows.
    ''' </summary>
    Public MustInherit Class FapadTable
        Inherits DataTable
        Implements IEnumerable

        ''' <summary>
        ''' The key column is added before any AddColumns call, so it sits at ordinal 0 in each of
        ''' the four tables. Any later column added through AddColumns follows it.
        ''' </summary>
        Protected Sub New(ByVal name As String, ByVal key As String)
            MyBase.New(name)
            Dim k As DataColumn = Columns.Add(key, GetType(Integer))
            k.AutoIncrement = True
            ' Seed -1 with step -1 gives -1 to the first row added, -2 to the second and -3 to the
            ' third. The keys a table generates are therefore negative and do not repeat within
            ' that table.
            k.AutoIncrementSeed = -1
            k.AutoIncrementStep = -1
            ' Making the column the primary key marks it unique and not nullable. Adding a row
            ' whose key already exists throws ConstraintException, and Rows.Find looks rows up by
            ' this value.
            PrimaryKey = New DataColumn() {k}
        End Sub

        ''' <summary>Adds the columns named in a space-separated list, all of one type and default.</summary>
        Protected Sub AddColumns(ByVal type As Type, ByVal names As String, Optional ByVal defaultValue As Object = Nothing)
            ' Split keeps empty entries, so each list must separate names by exactly one space. A
            ' doubled or trailing space would reach Columns.Add as an empty name, and a name
            ' already in the table throws DuplicateNameException.
            For Each name As String In names.Split(" "c)
                ' If() keeps defaultValue whenever it is not Nothing, so a boxed 0D, 0, CByte(0),
                ' "" or even False becomes the default. Only an omitted argument gives DBNull; for
                ' example, the fp_NotInvoice call passes False and its column starts at False, not
                ' DBNull.
                Columns.Add(name, type).DefaultValue = If(defaultValue, DBNull.Value)
            Next
        End Sub

        ''' <summary>
        ''' For Each over a FapadTable yields the entries of Rows as Object, so callers cast each
        ''' one to the typed row. Rows marked Deleted stay in Rows until AcceptChanges and throw
        ''' DeletedRowInaccessibleException when a field is read.
        ''' </summary>
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Rows.GetEnumerator()
        End Function
    End Class

    Public Class istFapadTicketDataTable
        Inherits FapadTable

        ''' <summary>
        ''' Columns take their ordinals in call order: fp_UniId at 0, then the Integer list, then
        ''' the String lists and so on. Code that reads these columns by position depends on this
        ''' order.
        ''' </summary>
        Public Sub New()
            MyBase.New("istFapadTicket", "fp_UniId")
            ' No default is passed here, so a new row starts with DBNull in each of these six
            ' columns, unlike the Decimal amounts a few calls below.
            AddColumns(GetType(Integer), "fp_paymode_UniId fp_airline_UniId fp_curr_UniId fp_curr_UniId_Foreign fp_Segments fp_office_TechId")
            AddColumns(GetType(String), "fp_TrId fp_Auth fp_Approve fp_Route fp_Comment fp_RecordLocator fp_Reference")
            AddColumns(GetType(String), "fp_BookerName fp_BookerZip fp_BookerCity fp_BookerAddress fp_BookerPhone fp_BookerCell fp_BookerFax fp_BookerEmail")
            AddColumns(GetType(String), "fp_InvoiceName fp_InvoiceZip fp_InvoiceCity fp_InvoiceAddress fp_InvoicePhone fp_InvoiceCell fp_InvoiceFax")
            ' The "" default makes fp_LCC the one String column of a fresh row whose typed getter
            ' returns a value before anything is assigned.
            AddColumns(GetType(String), "fp_LCC", "")
            AddColumns(GetType(DateTime), "fp_BookDate fp_ImportDate fp_LTkDay")
            ' A zero default lets code add to these four totals on a fresh row. For example,
            ' fp_GTotal = fp_GTotal + 12.5D leaves 12.5 instead of failing on DBNull.
            ' fp_ForeignGTotal on the next line gets no such default.
            AddColumns(GetType(Decimal), "fp_GTotal fp_TAX fp_ServiceFee fp_ExtraFare", 0D)
            AddColumns(GetType(Decimal), "fp_ForeignGTotal")
            AddColumns(GetType(Boolean), "fp_Way fp_ElectronicTicket fp_InvoiceBill")
            ' fp_SysActive and fp_NotInvoice have no typed property on istFapadTicketRow, so they
            ' are read and written by column name. A new row starts with True and False in them.
            AddColumns(GetType(Boolean), "fp_SysActive", True)
            AddColumns(GetType(Boolean), "fp_NotInvoice", False)
        End Sub

        ''' <summary>
        ''' DataTable builds its rows through this override, both for NewRow and for rows added from
        ''' an array of values. DirectCast(NewRow(), istFapadTicketRow) therefore succeeds for this
        ''' table.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New istFapadTicketRow(builder)
        End Function
    End Class

    Public Class istFapadTicketPassengerDataTable
        Inherits FapadTable

        Public Sub New()
            ' fppass_UniId counts down independently of the ticket table's keys, so a passenger
            ' row -1 and a ticket row -1 can exist side by side.
            MyBase.New("istFapadTicketPassenger", "fppass_UniId")
            ' fppass_fp_UniId holds the fp_UniId of the owning ticket row. With no default, it
            ' stays DBNull until the caller sets it.
            AddColumns(GetType(Integer), "fppass_fp_UniId fppass_mister_UniId")
            AddColumns(GetType(String), "fppass_Type fppass_Name fppass_PasspNum fppass_PasspType fppass_PasspCountry fppass_PasspNation")
            AddColumns(GetType(DateTime), "fppass_BirthDate fppass_PasspValid")
        End Sub

        ''' <summary>
        ''' The override makes rows created by this table istFapadTicketPassengerRow, so the typed
        ''' properties below are reachable by a cast.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New istFapadTicketPassengerRow(builder)
        End Function
    End Class

    Public Class istFapadTicketFareDataTable
        Inherits FapadTable

        Public Sub New()
            MyBase.New("istFapadTicketFare", "fpfare_UniId")
            AddColumns(GetType(Integer), "fpfare_fp_UniId")
            AddColumns(GetType(String), "fpfare_Type")
            ' Byte limits fpfare_Num to 0 through 255. The default is passed as CByte(0) so that
            ' its type matches the column.
            AddColumns(GetType(Byte), "fpfare_Num", CByte(0))
            AddColumns(GetType(Decimal), "fpfare_Tax fpfare_Total fpfare_ServiceFee fpfare_ExtraFare", 0D)
            ' fpfare_BaseFare and fpfare_DFare start as DBNull, while the four amounts on the line
            ' above start at 0. Summing the four amounts over fresh fare rows works, but reading
            ' these two does not until they are set.
            AddColumns(GetType(Decimal), "fpfare_BaseFare fpfare_DFare")
        End Sub

        ''' <summary>
        ''' As in the other tables, this makes NewRow on the fare table return
        ''' istFapadTicketFareRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New istFapadTicketFareRow(builder)
        End Function
    End Class

    Public Class istFapadTicketSegmentDataTable
        Inherits FapadTable

        Public Sub New()
            MyBase.New("istFapadTicketSegment", "fpseg_UniId")
            ' fpseg_airline_UniId gets no default and starts as DBNull, unlike the two airport ids
            ' on the next line.
            AddColumns(GetType(Integer), "fpseg_fp_UniId fpseg_airline_UniId")
            ' The airport ids start at the Integer 0 rather than DBNull, so a new segment row
            ' reads 0 from both before any airport is assigned.
            AddColumns(GetType(Integer), "fpseg_departureairport_UniId fpseg_arrivalairport_UniId", 0)
            AddColumns(GetType(String), "fpseg_Class fpseg_Plane fpseg_DepartureTerminal fpseg_ArrivalTerminal")
            ' fpseg_DepartureDate and fpseg_ArrivalDate have columns but no typed property on
            ' istFapadTicketSegmentRow, so they are reached by column name. The same holds for
            ' each table's key column.
            AddColumns(GetType(DateTime), "fpseg_Date fpseg_DepartureDate fpseg_ArrivalDate")
            AddColumns(GetType(Short), "fpseg_Stops")
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            ' Segment rows the table creates are istFapadTicketSegmentRow through this override.
            Return New istFapadTicketSegmentRow(builder)
        End Function
    End Class

    ''' <summary>A row of istFapadTicket; a column left DBNull throws when read.</summary>
    Public Class istFapadTicketRow
        Inherits DataRow

        ''' <summary>
        ''' Friend keeps construction inside this assembly. Rows come from the table's NewRow, which
        ''' passes the builder that ties the row to its table.
        ''' </summary>
        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        ''' <summary>
        ''' Each getter reads the current value through the DataRow indexer and converts it with
        ''' CType. Each setter goes through the same indexer, so the value is checked against the
        ''' column type, ColumnChanging and ColumnChanged fire, and an Unchanged row becomes
        ''' Modified.
        ''' </summary>
        Public Property fp_paymode_UniId() As Integer
            Get
                Return CType(Me("fp_paymode_UniId"), Integer)
            End Get
            Set
                Me("fp_paymode_UniId") = value
            End Set
        End Property
        Public Property fp_airline_UniId() As Integer
            Get
                Return CType(Me("fp_airline_UniId"), Integer)
            End Get
            Set
                Me("fp_airline_UniId") = value
            End Set
        End Property
        Public Property fp_curr_UniId() As Integer
            Get
                Return CType(Me("fp_curr_UniId"), Integer)
            End Get
            Set
                Me("fp_curr_UniId") = value
            End Set
        End Property
        Public Property fp_curr_UniId_Foreign() As Integer
            Get
                Return CType(Me("fp_curr_UniId_Foreign"), Integer)
            End Get
            Set
                Me("fp_curr_UniId_Foreign") = value
            End Set
        End Property
        Public Property fp_Segments() As Integer
            Get
                Return CType(Me("fp_Segments"), Integer)
            End Get
            Set
                Me("fp_Segments") = value
            End Set
        End Property
        Public Property fp_office_TechId() As Integer
            Get
                Return CType(Me("fp_office_TechId"), Integer)
            End Get
            Set
                Me("fp_office_TechId") = value
            End Set
        End Property
        ''' <summary>
        ''' No MaxLength is set on the String columns, so the DataTable accepts a value of any
        ''' length here.
        ''' </summary>
        Public Property fp_TrId() As String
            Get
                Return CType(Me("fp_TrId"), String)
            End Get
            Set
                Me("fp_TrId") = value
            End Set
        End Property
        Public Property fp_Auth() As String
            Get
                Return CType(Me("fp_Auth"), String)
            End Get
            Set
                Me("fp_Auth") = value
            End Set
        End Property
        Public Property fp_Approve() As String
            Get
                Return CType(Me("fp_Approve"), String)
            End Get
            Set
                Me("fp_Approve") = value
            End Set
        End Property
        Public Property fp_Route() As String
            Get
                Return CType(Me("fp_Route"), String)
            End Get
            Set
                Me("fp_Route") = value
            End Set
        End Property
        Public Property fp_Comment() As String
            Get
                Return CType(Me("fp_Comment"), String)
            End Get
            Set
                Me("fp_Comment") = value
            End Set
        End Property
        Public Property fp_RecordLocator() As String
            Get
                Return CType(Me("fp_RecordLocator"), String)
            End Get
            Set
                Me("fp_RecordLocator") = value
            End Set
        End Property
        Public Property fp_Reference() As String
            Get
                Return CType(Me("fp_Reference"), String)
            End Get
            Set
                Me("fp_Reference") = value
            End Set
        End Property
        ''' <summary>
        ''' On a fresh row this returns "" from the column default rather than failing.
        ''' </summary>
        Public Property fp_LCC() As String
            Get
                Return CType(Me("fp_LCC"), String)
            End Get
            Set
                Me("fp_LCC") = value
            End Set
        End Property
        Public Property fp_BookerName() As String
            Get
                Return CType(Me("fp_BookerName"), String)
            End Get
            Set
                Me("fp_BookerName") = value
            End Set
        End Property
        Public Property fp_BookerZip() As String
            Get
                Return CType(Me("fp_BookerZip"), String)
            End Get
            Set
                Me("fp_BookerZip") = value
            End Set
        End Property
        Public Property fp_BookerCity() As String
            Get
                Return CType(Me("fp_BookerCity"), String)
            End Get
            Set
                Me("fp_BookerCity") = value
            End Set
        End Property
        Public Property fp_BookerAddress() As String
            Get
                Return CType(Me("fp_BookerAddress"), String)
            End Get
            Set
                Me("fp_BookerAddress") = value
            End Set
        End Property
        Public Property fp_BookerPhone() As String
            Get
                Return CType(Me("fp_BookerPhone"), String)
            End Get
            Set
                Me("fp_BookerPhone") = value
            End Set
        End Property
        Public Property fp_BookerCell() As String
            Get
                Return CType(Me("fp_BookerCell"), String)
            End Get
            Set
                Me("fp_BookerCell") = value
            End Set
        End Property
        Public Property fp_BookerFax() As String
            Get
                Return CType(Me("fp_BookerFax"), String)
            End Get
            Set
                Me("fp_BookerFax") = value
            End Set
        End Property
        Public Property fp_BookerEmail() As String
            Get
                Return CType(Me("fp_BookerEmail"), String)
            End Get
            Set
                Me("fp_BookerEmail") = value
            End Set
        End Property
        Public Property fp_InvoiceName() As String
            Get
                Return CType(Me("fp_InvoiceName"), String)
            End Get
            Set
                Me("fp_InvoiceName") = value
            End Set
        End Property
        Public Property fp_InvoiceZip() As String
            Get
                Return CType(Me("fp_InvoiceZip"), String)
            End Get
            Set
                Me("fp_InvoiceZip") = value
            End Set
        End Property
        Public Property fp_InvoiceCity() As String
            Get
                Return CType(Me("fp_InvoiceCity"), String)
            End Get
            Set
                Me("fp_InvoiceCity") = value
            End Set
        End Property
        Public Property fp_InvoiceAddress() As String
            Get
                Return CType(Me("fp_InvoiceAddress"), String)
            End Get
            Set
                Me("fp_InvoiceAddress") = value
            End Set
        End Property
        Public Property fp_InvoicePhone() As String
            Get
                Return CType(Me("fp_InvoicePhone"), String)
            End Get
            Set
                Me("fp_InvoicePhone") = value
            End Set
        End Property
        Public Property fp_InvoiceCell() As String
            Get
                Return CType(Me("fp_InvoiceCell"), String)
            End Get
            Set
                Me("fp_InvoiceCell") = value
            End Set
        End Property
        Public Property fp_InvoiceFax() As String
            Get
                Return CType(Me("fp_InvoiceFax"), String)
            End Get
            Set
                Me("fp_InvoiceFax") = value
            End Set
        End Property
        ''' <summary>
        ''' fp_BookDate, fp_ImportDate and fp_LTkDay start as DBNull. A caller that may meet an
        ''' unset date can test IsNull("fp_BookDate") before using this getter.
        ''' </summary>
        Public Property fp_BookDate() As DateTime
            Get
                Return CType(Me("fp_BookDate"), DateTime)
            End Get
            Set
                Me("fp_BookDate") = value
            End Set
        End Property
        Public Property fp_ImportDate() As DateTime
            Get
                Return CType(Me("fp_ImportDate"), DateTime)
            End Get
            Set
                Me("fp_ImportDate") = value
            End Set
        End Property
        Public Property fp_LTkDay() As DateTime
            Get
                Return CType(Me("fp_LTkDay"), DateTime)
            End Get
            Set
                Me("fp_LTkDay") = value
            End Set
        End Property
        ''' <summary>
        ''' A new row reads 0 here because of the column default, so running totals can start from
        ''' it directly.
        ''' </summary>
        Public Property fp_GTotal() As Decimal
            Get
                Return CType(Me("fp_GTotal"), Decimal)
            End Get
            Set
                Me("fp_GTotal") = value
            End Set
        End Property
        Public Property fp_TAX() As Decimal
            Get
                Return CType(Me("fp_TAX"), Decimal)
            End Get
            Set
                Me("fp_TAX") = value
            End Set
        End Property
        Public Property fp_ServiceFee() As Decimal
            Get
                Return CType(Me("fp_ServiceFee"), Decimal)
            End Get
            Set
                Me("fp_ServiceFee") = value
            End Set
        End Property
        Public Property fp_ExtraFare() As Decimal
            Get
                Return CType(Me("fp_ExtraFare"), Decimal)
            End Get
            Set
                Me("fp_ExtraFare") = value
            End Set
        End Property
        ''' <summary>
        ''' Unlike the four ticket amounts above, fp_ForeignGTotal has no default, so a row keeps
        ''' DBNull here until a value is set.
        ''' </summary>
        Public Property fp_ForeignGTotal() As Decimal
            Get
                Return CType(Me("fp_ForeignGTotal"), Decimal)
            End Get
            Set
                Me("fp_ForeignGTotal") = value
            End Set
        End Property
        ''' <summary>
        ''' fp_Way, fp_ElectronicTicket and fp_InvoiceBill start as DBNull, not False. Telling an
        ''' unset flag from False needs IsNull on the column.
        ''' </summary>
        Public Property fp_Way() As Boolean
            Get
                Return CType(Me("fp_Way"), Boolean)
            End Get
            Set
                Me("fp_Way") = value
            End Set
        End Property
        Public Property fp_ElectronicTicket() As Boolean
            Get
                Return CType(Me("fp_ElectronicTicket"), Boolean)
            End Get
            Set
                Me("fp_ElectronicTicket") = value
            End Set
        End Property
        Public Property fp_InvoiceBill() As Boolean
            Get
                Return CType(Me("fp_InvoiceBill"), Boolean)
            End Get
            Set
                Me("fp_InvoiceBill") = value
            End Set
        End Property
    End Class

    ''' <summary>A row of istFapadTicketPassenger; a column left DBNull throws when read.</summary>
    Public Class istFapadTicketPassengerRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        ''' <summary>
        ''' This links the passenger to a ticket by number alone. With no relation in the dataset, a
        ''' later change of the ticket's fp_UniId is not copied here by the DataSet.
        ''' </summary>
        Public Property fppass_fp_UniId() As Integer
            Get
                Return CType(Me("fppass_fp_UniId"), Integer)
            End Get
            Set
                Me("fppass_fp_UniId") = value
            End Set
        End Property
        ''' <summary>
        ''' fppass_mister_UniId has no default and no constraint, so any Integer is accepted.
        ''' </summary>
        Public Property fppass_mister_UniId() As Integer
            Get
                Return CType(Me("fppass_mister_UniId"), Integer)
            End Get
            Set
                Me("fppass_mister_UniId") = value
            End Set
        End Property
        Public Property fppass_Type() As String
            Get
                Return CType(Me("fppass_Type"), String)
            End Get
            Set
                Me("fppass_Type") = value
            End Set
        End Property
        Public Property fppass_Name() As String
            Get
                Return CType(Me("fppass_Name"), String)
            End Get
            Set
                Me("fppass_Name") = value
            End Set
        End Property
        Public Property fppass_PasspNum() As String
            Get
                Return CType(Me("fppass_PasspNum"), String)
            End Get
            Set
                Me("fppass_PasspNum") = value
            End Set
        End Property
        Public Property fppass_PasspType() As String
            Get
                Return CType(Me("fppass_PasspType"), String)
            End Get
            Set
                Me("fppass_PasspType") = value
            End Set
        End Property
        Public Property fppass_PasspCountry() As String
            Get
                Return CType(Me("fppass_PasspCountry"), String)
            End Get
            Set
                Me("fppass_PasspCountry") = value
            End Set
        End Property
        Public Property fppass_PasspNation() As String
            Get
                Return CType(Me("fppass_PasspNation"), String)
            End Get
            Set
                Me("fppass_PasspNation") = value
            End Set
        End Property
        ''' <summary>
        ''' fppass_BirthDate and fppass_PasspValid start as DBNull. IsNull on the column tells
        ''' whether a date was ever set.
        ''' </summary>
        Public Property fppass_BirthDate() As DateTime
            Get
                Return CType(Me("fppass_BirthDate"), DateTime)
            End Get
            Set
                Me("fppass_BirthDate") = value
            End Set
        End Property
        Public Property fppass_PasspValid() As DateTime
            Get
                Return CType(Me("fppass_PasspValid"), DateTime)
            End Get
            Set
                Me("fppass_PasspValid") = value
            End Set
        End Property
    End Class

    ''' <summary>A row of istFapadTicketFare; a column left DBNull throws when read.</summary>
    Public Class istFapadTicketFareRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        ''' <summary>
        ''' Like fppass_fp_UniId, this ties the fare to its ticket only by value, with no constraint
        ''' checking that the ticket exists.
        ''' </summary>
        Public Property fpfare_fp_UniId() As Integer
            Get
                Return CType(Me("fpfare_fp_UniId"), Integer)
            End Get
            Set
                Me("fpfare_fp_UniId") = value
            End Set
        End Property
        Public Property fpfare_Type() As String
            Get
                Return CType(Me("fpfare_Type"), String)
            End Get
            Set
                Me("fpfare_Type") = value
            End Set
        End Property
        ''' <summary>
        ''' Because the property is Byte, a value outside 0 to 255 cannot be passed through it. A
        ''' fresh row reads 0.
        ''' </summary>
        Public Property fpfare_Num() As Byte
            Get
                Return CType(Me("fpfare_Num"), Byte)
            End Get
            Set
                Me("fpfare_Num") = value
            End Set
        End Property
        ''' <summary>
        ''' fpfare_BaseFare and fpfare_DFare have no default, unlike the Tax, Total, ServiceFee and
        ''' ExtraFare properties below, which read 0 on a new row.
        ''' </summary>
        Public Property fpfare_BaseFare() As Decimal
            Get
                Return CType(Me("fpfare_BaseFare"), Decimal)
            End Get
            Set
                Me("fpfare_BaseFare") = value
            End Set
        End Property
        Public Property fpfare_DFare() As Decimal
            Get
                Return CType(Me("fpfare_DFare"), Decimal)
            End Get
            Set
                Me("fpfare_DFare") = value
            End Set
        End Property
        Public Property fpfare_Tax() As Decimal
            Get
                Return CType(Me("fpfare_Tax"), Decimal)
            End Get
            Set
                Me("fpfare_Tax") = value
            End Set
        End Property
        Public Property fpfare_Total() As Decimal
            Get
                Return CType(Me("fpfare_Total"), Decimal)
            End Get
            Set
                Me("fpfare_Total") = value
            End Set
        End Property
        Public Property fpfare_ServiceFee() As Decimal
            Get
                Return CType(Me("fpfare_ServiceFee"), Decimal)
            End Get
            Set
                Me("fpfare_ServiceFee") = value
            End Set
        End Property
        Public Property fpfare_ExtraFare() As Decimal
            Get
                Return CType(Me("fpfare_ExtraFare"), Decimal)
            End Get
            Set
                Me("fpfare_ExtraFare") = value
            End Set
        End Property
    End Class

    ''' <summary>A row of istFapadTicketSegment; a column left DBNull throws when read.</summary>
    Public Class istFapadTicketSegmentRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        ''' <summary>
        ''' The segment's link to its ticket, held by value like the passenger and fare links.
        ''' </summary>
        Public Property fpseg_fp_UniId() As Integer
            Get
                Return CType(Me("fpseg_fp_UniId"), Integer)
            End Get
            Set
                Me("fpseg_fp_UniId") = value
            End Set
        End Property
        Public Property fpseg_airline_UniId() As Integer
            Get
                Return CType(Me("fpseg_airline_UniId"), Integer)
            End Get
            Set
                Me("fpseg_airline_UniId") = value
            End Set
        End Property
        ''' <summary>
        ''' This reads 0 on a new row because of the column default, unlike fpseg_airline_UniId
        ''' above.
        ''' </summary>
        Public Property fpseg_departureairport_UniId() As Integer
            Get
                Return CType(Me("fpseg_departureairport_UniId"), Integer)
            End Get
            Set
                Me("fpseg_departureairport_UniId") = value
            End Set
        End Property
        Public Property fpseg_arrivalairport_UniId() As Integer
            Get
                Return CType(Me("fpseg_arrivalairport_UniId"), Integer)
            End Get
            Set
                Me("fpseg_arrivalairport_UniId") = value
            End Set
        End Property
        Public Property fpseg_Class() As String
            Get
                Return CType(Me("fpseg_Class"), String)
            End Get
            Set
                Me("fpseg_Class") = value
            End Set
        End Property
        Public Property fpseg_Plane() As String
            Get
                Return CType(Me("fpseg_Plane"), String)
            End Get
            Set
                Me("fpseg_Plane") = value
            End Set
        End Property
        Public Property fpseg_DepartureTerminal() As String
            Get
                Return CType(Me("fpseg_DepartureTerminal"), String)
            End Get
            Set
                Me("fpseg_DepartureTerminal") = value
            End Set
        End Property
        Public Property fpseg_ArrivalTerminal() As String
            Get
                Return CType(Me("fpseg_ArrivalTerminal"), String)
            End Get
            Set
                Me("fpseg_ArrivalTerminal") = value
            End Set
        End Property
        ''' <summary>
        ''' fpseg_Date starts as DBNull. The departure and arrival dates, which have no property
        ''' here, start the same way.
        ''' </summary>
        Public Property fpseg_Date() As DateTime
            Get
                Return CType(Me("fpseg_Date"), DateTime)
            End Get
            Set
                Me("fpseg_Date") = value
            End Set
        End Property
        ''' <summary>
        ''' The column is Short, matching this property, so the value is limited to -32768 through
        ''' 32767 and starts as DBNull.
        ''' </summary>
        Public Property fpseg_Stops() As Short
            Get
                Return CType(Me("fpseg_Stops"), Short)
            End Get
            Set
                Me("fpseg_Stops") = value
            End Set
        End Property
    End Class
End Class
