''' <summary>
''' The DataSet-level part of CenterDS and the members that none of the numbered CenterDS pieces
''' holds: the table list, the istCenter column fields, constructors and first accessors, the
''' missing Is/Set...Null members, the rest of istPretence and istUser, AgentTable, the row event
''' classes and their handler delegates.
''' </summary>
Partial Public Class CenterDS
    Inherits Global.System.Data.DataSet

    ''' <summary>
    ''' InitClass sets each table field once, and the matching property reads it back. Every caller
    ''' therefore gets the same table object the DataSet holds in Tables.
    ''' </summary>
    Private tableistCenter As istCenterDataTable

    Private tableistPretence As istPretenceDataTable

    Private tableistTokenStatus As istTokenStatusDataTable

    Private tableistOffice As istOfficeDataTable

    Private tableistUser As istUserDataTable

    Private tableAgentTable As AgentTableDataTable

    ''' <summary>
    ''' The table properties return tables only after InitClass has filled the six fields.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    ''' <summary>
    ''' Browsable(False) keeps the table off the property grid.
    ''' DesignerSerializationVisibility.Content has the designer serialize the table's contents
    ''' rather than assign the read-only property.
    ''' </summary>
    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property istCenter() As istCenterDataTable
        Get
            Return Me.tableistCenter
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property istPretence() As istPretenceDataTable
        Get
            Return Me.tableistPretence
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property istTokenStatus() As istTokenStatusDataTable
        Get
            Return Me.tableistTokenStatus
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property istOffice() As istOfficeDataTable
        Get
            Return Me.tableistOffice
        End Get
    End Property

    ''' <summary>
    ''' The istUserDataTable returned here raises the typed istUser row events from its
    ''' OnRowChanged, OnRowChanging, OnRowDeleted and OnRowDeleting overrides.
    ''' </summary>
    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property istUser() As istUserDataTable
        Get
            Return Me.tableistUser
        End Get
    End Property

    ''' <summary>
    ''' AgentTable is the last table InitClass adds, so it sits at index 5 in Tables.
    ''' </summary>
    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property AgentTable() As AgentTableDataTable
        Get
            Return Me.tableAgentTable
        End Get
    End Property

    ''' <summary>
    ''' The order of adding fixes each table's index in Tables: istCenter 0, istPretence 1,
    ''' istTokenStatus 2, istOffice 3, istUser 4, AgentTable 5. Code that reads Tables by index
    ''' depends on this order.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "CenterDS"
        Me.Prefix = ""
        ' The DataSet's Namespace is set before any table is added, so a table that sets none of
        ' its own takes it. The copy constructors below compare a table's Namespace with its
        ' DataSet's.
        Me.Namespace = "http://tempuri.org/CenterDS.xsd"
        ' While this is True, every constraint the tables declare is checked on each change. When
        ' it is False, checks wait until it is set back to True; then all rows are validated at
        ' once, and any violation throws ConstraintException.
        Me.EnforceConstraints = True
        ' Each table is built with its Friend parameterless constructor, which runs its InitClass,
        ' and then joins this DataSet through Tables.Add.
        Me.tableistCenter = New istCenterDataTable
        MyBase.Tables.Add(Me.tableistCenter)
        Me.tableistPretence = New istPretenceDataTable
        MyBase.Tables.Add(Me.tableistPretence)
        Me.tableistTokenStatus = New istTokenStatusDataTable
        MyBase.Tables.Add(Me.tableistTokenStatus)
        Me.tableistOffice = New istOfficeDataTable
        MyBase.Tables.Add(Me.tableistOffice)
        Me.tableistUser = New istUserDataTable
        MyBase.Tables.Add(Me.tableistUser)
        Me.tableAgentTable = New AgentTableDataTable
        MyBase.Tables.Add(Me.tableAgentTable)
    End Sub

    ''' <summary>
    ''' A table added under the name of one this DataSet already holds takes that table's place:
    ''' the service adds the istCenter row it reads from the database as its own istCenter table
    ''' and then looks it up by name, which two tables of one name would make ambiguous.
    ''' </summary>
    Partial Public Class istCenterDataTable
        Inherits Global.System.Data.DataTable

        ''' <summary>
        ''' Each columncenter_ field holds the DataColumn that InitClass creates and the matching
        ''' center_...Column property hands out. istCenterRow reads and writes values through these
        ''' column objects, so a field left Nothing makes those row members throw
        ''' ArgumentNullException.
        ''' </summary>
        Private columncenter_UniId As Global.System.Data.DataColumn

        Private columncenter_TechId As Global.System.Data.DataColumn

        Private columncenter_SysActive As Global.System.Data.DataColumn

        Private columncenter_MiteNia_UniId As Global.System.Data.DataColumn

        Private columncenter_trag_UniId As Global.System.Data.DataColumn

        Private columncenter_Name As Global.System.Data.DataColumn

        Private columncenter_ShortName As Global.System.Data.DataColumn

        Private columncenter_PostCode As Global.System.Data.DataColumn

        Private columncenter_City As Global.System.Data.DataColumn

        Private columncenter_Address As Global.System.Data.DataColumn

        Private columncenter_Country As Global.System.Data.DataColumn

        Private columncenter_BillPostCode As Global.System.Data.DataColumn

        Private columncenter_BillCity As Global.System.Data.DataColumn

        Private columncenter_BillAddress As Global.System.Data.DataColumn

        Private columncenter_Telephone As Global.System.Data.DataColumn

        Private columncenter_Fax As Global.System.Data.DataColumn

        Private columncenter_Email As Global.System.Data.DataColumn

        Private columncenter_Web As Global.System.Data.DataColumn

        Private columncenter_TaxNumber As Global.System.Data.DataColumn

        Private columncenter_EUTaxNumber As Global.System.Data.DataColumn

        Private columncenter_Licence As Global.System.Data.DataColumn

        Private columncenter_Date As Global.System.Data.DataColumn

        Private columncenter_InvoiceCopy As Global.System.Data.DataColumn

        Private columncenter_InvoiceDeadLine As Global.System.Data.DataColumn

        Private columncenter_GeneralProfit As Global.System.Data.DataColumn

        Private columncenter_ModifyFee As Global.System.Data.DataColumn

        Private columncenter_CancelFee As Global.System.Data.DataColumn

        Private columncenter_StornoFee As Global.System.Data.DataColumn

        Private columncenter_StornoNone As Global.System.Data.DataColumn

        Private columncenter_StornoInc As Global.System.Data.DataColumn

        Private columncenter_StornoAdd As Global.System.Data.DataColumn

        Private columncenter_StornoDateFrom As Global.System.Data.DataColumn

        Private columncenter_CurrencyEnabled As Global.System.Data.DataColumn

        Private columncenter_ReceiptRequired As Global.System.Data.DataColumn

        Private columncenter_DetailedInvoice As Global.System.Data.DataColumn

        Private columncenter_ShowPaymentInvoice As Global.System.Data.DataColumn

        Private columncenter_ShowMite As Global.System.Data.DataColumn

        Private columncenter_defaultcurrency_UniId As Global.System.Data.DataColumn

        Private columncenter_bookkeeper_UniId As Global.System.Data.DataColumn

        Private columncenter_CRSFilePath As Global.System.Data.DataColumn

        Private columncenter_NUraIP As Global.System.Data.DataColumn

        Private columncenter_NALogin As Global.System.Data.DataColumn

        Private columncenter_NAPassword As Global.System.Data.DataColumn

        Private columncenter_FinancialClose As Global.System.Data.DataColumn

        Private columncenter_CompanyLogo As Global.System.Data.DataColumn

        Private columncenter_Lock As Global.System.Data.DataColumn

        Private columncenter_VersionMajor As Global.System.Data.DataColumn

        Private columncenter_VersionMinor As Global.System.Data.DataColumn

        Private columncenter_VersionBuild As Global.System.Data.DataColumn

        Private columncenter_PdfFilesPath As Global.System.Data.DataColumn

        Private columncenter_BookKeepingMarkDelivered As Global.System.Data.DataColumn

        Private columncenter_UsePartnerBookingCode As Global.System.Data.DataColumn

        Private columncenter_InvoiceAdvance As Global.System.Data.DataColumn

        Private columncenter_InvoicePaymentrequest As Global.System.Data.DataColumn

        Private columncenter_InvoiceOppress As Global.System.Data.DataColumn

        Private columncenter_InvoiceNumberYearly As Global.System.Data.DataColumn

        Private columncenter_CashReceiptNumberYearly As Global.System.Data.DataColumn

        Private columncenter_FinancialCloseDate As Global.System.Data.DataColumn

        Private columncenter_InvoiceMargin As Global.System.Data.DataColumn

        Private columncenter_ClientCodeIsNumber As Global.System.Data.DataColumn

        Private columncenter_InvoiceCheckFulFilment As Global.System.Data.DataColumn

        Private columncenter_GenerateInvoice As Global.System.Data.DataColumn

        Private columncenter_GenerateDays As Global.System.Data.DataColumn

        Private columncenter_Ticket As Global.System.Data.DataColumn

        Private columncenter_Voucher As Global.System.Data.DataColumn

        Private columncenter_InvoiceWithoutInsurance As Global.System.Data.DataColumn

        Private columncenter_DetailedAdvanceInvoice As Global.System.Data.DataColumn

        Private columncenter_InvoiceRequired As Global.System.Data.DataColumn

        Private columncenter_UniqueOrder As Global.System.Data.DataColumn

        Private columncenter_UniqueOrderForm As Global.System.Data.DataColumn

        Private columncenter_UniqueVoucher As Global.System.Data.DataColumn

        Private columncenter_UniqueConfirmation As Global.System.Data.DataColumn

        Private columncenter_UniqueRequest As Global.System.Data.DataColumn

        Private columncenter_DefaultSupplierCurrency_UniId As Global.System.Data.DataColumn

        Private columncenter_ReservationDeadline As Global.System.Data.DataColumn

        Private columncenter_ReservationConditional As Global.System.Data.DataColumn

        Private columncenter_ReservationMaxLength As Global.System.Data.DataColumn

        Private columncenter_CashReceiptandInvoice As Global.System.Data.DataColumn

        Private columncenter_InvoiceandCashReceipt As Global.System.Data.DataColumn

        Private columncenter_ManualCashRegister As Global.System.Data.DataColumn

        Private columncenter_CheckonInvoice As Global.System.Data.DataColumn

        Private columncenter_PackageWithGeneralProfit As Global.System.Data.DataColumn

        Private columncenter_NonPackageWithGeneralProfit As Global.System.Data.DataColumn

        Private columncenter_PackageDiscount As Global.System.Data.DataColumn

        Private columncenter_PaySupplierAfterConfirmed As Global.System.Data.DataColumn

        Private columncenter_CurrencyRateImport As Global.System.Data.DataColumn

        Private columncenter_ReservationStornoInvoiceAdvance As Global.System.Data.DataColumn

        Private columncenter_ReservationStornoInvoice As Global.System.Data.DataColumn

        Private columncenter_GenerateAdvanceInvoice As Global.System.Data.DataColumn

        Private columncenter_ModulesCode As Global.System.Data.DataColumn

        Private columncenter_EventLogMonth As Global.System.Data.DataColumn

        Private columncenter_tokeninvtype_UniId As Global.System.Data.DataColumn

        Private columncenter_StornoAddReq As Global.System.Data.DataColumn

        Private columncenter_DutyNumber As Global.System.Data.DataColumn

        Private columncenter_Collateral As Global.System.Data.DataColumn

        Private columncenter_ProxyHost As Global.System.Data.DataColumn

        Private columncenter_ProxyPort As Global.System.Data.DataColumn

        Private columncenter_ProxyLogin As Global.System.Data.DataColumn

        Private columncenter_ProxyPassword As Global.System.Data.DataColumn

        Private columncenter_FlightTicketImport As Global.System.Data.DataColumn

        Private columncenter_UpdateDir As Global.System.Data.DataColumn

        Private columncenter_TokenCode As Global.System.Data.DataColumn

        Private columncenter_IndividualCatalogCode As Global.System.Data.DataColumn

        Private columncenter_ReservationRetro As Global.System.Data.DataColumn

        Private columncenter_InvoiceClientTransfer As Global.System.Data.DataColumn

        Private columncenter_StornoInvoiceOnResMod As Global.System.Data.DataColumn

        Private columncenter_PaymentDeadlineText As Global.System.Data.DataColumn

        Private columncenter_MediaOnReports As Global.System.Data.DataColumn

        Private columncenter_InsuranceInvoiceCopy As Global.System.Data.DataColumn

        Private columncenter_FlightTicketInvoicing As Global.System.Data.DataColumn

        Private columncenter_StornoDays As Global.System.Data.DataColumn

        Private columncenter_PaqReqUseContractPrice As Global.System.Data.DataColumn

        Private columncenter_StornoMustPrint As Global.System.Data.DataColumn

        Private columncenter_TopMargin As Global.System.Data.DataColumn

        Private columncenter_BottomMargin As Global.System.Data.DataColumn

        Private columncenter_LeftMargin As Global.System.Data.DataColumn

        Private columncenter_RightMargin As Global.System.Data.DataColumn

        Private columncenter_VoucherDouble As Global.System.Data.DataColumn

        Private columncenter_TransDayDiff As Global.System.Data.DataColumn

        Private columncenter_FTinvoiceNumber As Global.System.Data.DataColumn

        Private columncenter_FTinvoicePassanger As Global.System.Data.DataColumn

        Private columncenter_FTinvoiceRealizeService As Global.System.Data.DataColumn

        Private columncenter_FTinvoicePretence As Global.System.Data.DataColumn

        Private columncenter_FTinvoiceAsk As Global.System.Data.DataColumn

        Private columncenter_FTRegFeeToPrice As Global.System.Data.DataColumn

        Private columncenter_FTRegFeeToTAX As Global.System.Data.DataColumn

        Private columncenter_FTRegFeeSeparate As Global.System.Data.DataColumn

        Private columncenter_ftpricerealserv_TechId As Global.System.Data.DataColumn

        Private columncenter_fttaxrealserv_TechId As Global.System.Data.DataColumn

        Private columncenter_ftregfeerealserv_TechId As Global.System.Data.DataColumn

        Private columncenter_fthandlingfeerealserv_TechId As Global.System.Data.DataColumn

        Private columncenter_InvoiceInHeader As Global.System.Data.DataColumn

        Private columncenter_ServiceCommentOnContract As Global.System.Data.DataColumn

        Private columncenter_CheckSupplierNumber As Global.System.Data.DataColumn

        Private columncenter_Accompic_Url As Global.System.Data.DataColumn

        Private columncenter_PaypromptTextOnReservation As Global.System.Data.DataColumn

        Private columncenter_inv_PriceIsZero As Global.System.Data.DataColumn

        Private columncenter_GenerateInvoiceWithBrokerage As Global.System.Data.DataColumn

        Private columncenter_tokenstat_UniId_OnInvoice As Global.System.Data.DataColumn

        Private columncenter_tokenstat_UniId_OnReceipt As Global.System.Data.DataColumn

        Private columncenter_FTInvoiceRoute As Global.System.Data.DataColumn

        Private columncenter_FTInvoiceComment As Global.System.Data.DataColumn

        Private columncenter_ftdiscountrealserv_TechId As Global.System.Data.DataColumn

        Private columncenter_FTDiscountToPrice As Global.System.Data.DataColumn

        Private columncenter_FTDiscountSeparate As Global.System.Data.DataColumn

        Private columncenter_UseCorrectionInvoice As Global.System.Data.DataColumn

        Private columncenter_Default_realserv_TechId As Global.System.Data.DataColumn

        Private columncenter_DefaultFT_office_TechId As Global.System.Data.DataColumn

        Private columncenter_ReservationMustInsured As Global.System.Data.DataColumn

        Private columncenter_fprealserv_TechId As Global.System.Data.DataColumn

        Private columncenter_DefaultBSPPretence_UniId As Global.System.Data.DataColumn

        Private columncenter_SMTPHost As Global.System.Data.DataColumn

        Private columncenter_SMTPPort As Global.System.Data.DataColumn

        Private columncenter_SMTPUser As Global.System.Data.DataColumn

        Private columncenter_SMTPPassword As Global.System.Data.DataColumn

        Private columncenter_AtlasDaily As Global.System.Data.DataColumn

        Private columncenter_AtlasMonthly As Global.System.Data.DataColumn

        Private columncenter_AtlasEmail As Global.System.Data.DataColumn

        Private columncenter_AtlasSubject As Global.System.Data.DataColumn

        Private columncenter_InsuranceSending As Global.System.Data.DataColumn

        Private columncenter_AtlasFrom As Global.System.Data.DataColumn

        Private columncenter_user_TechId_Colombus As Global.System.Data.DataColumn

        Private columncenter_office_TechId_Colombus As Global.System.Data.DataColumn

        Private columncenter_ColombusFolder As Global.System.Data.DataColumn

        Private columncenter_Colombus As Global.System.Data.DataColumn

        Private columncenter_InsuranceInvoicePassengerName As Global.System.Data.DataColumn

        Private columncenter_FPinvoiceRealizeService As Global.System.Data.DataColumn

        Private columncenter_FPinvoiceNumber As Global.System.Data.DataColumn

        Private columncenter_FPinvoicePassanger As Global.System.Data.DataColumn

        Private columncenter_FPinvoiceAirline As Global.System.Data.DataColumn

        Private columncenter_FPinvoiceRoute As Global.System.Data.DataColumn

        Private columncenter_FPinvoiceAsk As Global.System.Data.DataColumn

        Private columncenter_DefaultBSPWithPositionNumberPretence_UniId As Global.System.Data.DataColumn

        Private columncenter_InvoiceMustPrint As Global.System.Data.DataColumn

        Private columncenter_FTInvoiceAirline As Global.System.Data.DataColumn

        Private columncenter_CustomerInteriorBegin As Global.System.Data.DataColumn

        Private columncenter_CustomerExteriorBegin As Global.System.Data.DataColumn

        Private columncenter_AdvanceInteriorBegin As Global.System.Data.DataColumn

        Private columncenter_AdvanceExteriorBegin As Global.System.Data.DataColumn

        Private columncenter_PaymentrequestInteriorBegin As Global.System.Data.DataColumn

        Private columncenter_PaymentrequestExteriorBegin As Global.System.Data.DataColumn

        Private columncenter_OppressInteriorBegin As Global.System.Data.DataColumn

        Private columncenter_OppressExteriorBegin As Global.System.Data.DataColumn

        Private columncenter_IsResdetDateOnVoucher As Global.System.Data.DataColumn

        Private columncenter_XAirplusTextOnInvoice As Global.System.Data.DataColumn

        Private columncenter_RouteToComment As Global.System.Data.DataColumn

        Private columncenter_EuromondialFrom As Global.System.Data.DataColumn

        Private columncenter_EuromondialEmail As Global.System.Data.DataColumn

        Private columncenter_EuromondialSubject As Global.System.Data.DataColumn

        Private columncenter_VATDetailVisible As Global.System.Data.DataColumn

        Private columncenter_ExitInvoiceIfHaveCashreceipt As Global.System.Data.DataColumn

        Private columncenter_DefaultRegistrationFee As Global.System.Data.DataColumn

        Private columncenter_DefaultHandlingFee As Global.System.Data.DataColumn

        Private columncenter_SetTripDateFromFlightTicket As Global.System.Data.DataColumn

        Private columncenter_DefaultStornoInsInvPaymode_UniId As Global.System.Data.DataColumn

        Private columncenter_UniqueVoucherPrintCount As Global.System.Data.DataColumn

        Private columncenter_EInvoiceCerificate As Global.System.Data.DataColumn

        Private columncenter_EInvoiceServerTimeout As Global.System.Data.DataColumn

        Private columncenter_EInvoiceEMailAccess As Global.System.Data.DataColumn

        Private columncenter_ResClientOnOrder As Global.System.Data.DataColumn

        Private columncenter_ImportUser_TechId As Global.System.Data.DataColumn

        Private columncenter_IsPassengerAddressOnOrder As Global.System.Data.DataColumn

        Private columncenter_DeadlineDateDifference As Global.System.Data.DataColumn

        Private columncenter_ConnectionTimeout As Global.System.Data.DataColumn

        Private columncenter_MaxAmountB2B As Global.System.Data.DataColumn

        Private columncenter_MaxAmountB2C As Global.System.Data.DataColumn

        Private columncenter_user_TechId_B2B As Global.System.Data.DataColumn

        Private columncenter_user_TechId_B2C As Global.System.Data.DataColumn

        Private columncenter_EInvoiceTestMode As Global.System.Data.DataColumn

        Private columncenter_ChangeAccentOnSuiteTicket As Global.System.Data.DataColumn

        Private columncenter_EInvoiceCertificateKeyID As Global.System.Data.DataColumn

        Private columncenter_EInvoiceEmailSubject As Global.System.Data.DataColumn

        Private columncenter_EInvoiceTemplateId As Global.System.Data.DataColumn

        Private columncenter_CommandTimeoutBackup As Global.System.Data.DataColumn

        Private columncenter_ProgramCommentOnContract As Global.System.Data.DataColumn

        Private columncenter_PassengerOnInvoiceComment As Global.System.Data.DataColumn

        Private columncenter_ShowAdvanceInvoicesOnCustomerInvoice As Global.System.Data.DataColumn

        Private columncenter_VoucherDoubleUnique As Global.System.Data.DataColumn

        Private columncenter_Realserv_NameChangable As Global.System.Data.DataColumn

        Private columncenter_defaultcurrency_UniId_ApplyOnSeveralReservation As Global.System.Data.DataColumn

        Private columncenter_IsSupplierPretenceMustSet As Global.System.Data.DataColumn

        Private columncenter_DisplayPaymentTimingOnContract As Global.System.Data.DataColumn

        Private columncenter_DisplayPaymentTimingOnConfirmation As Global.System.Data.DataColumn

        Private columncenter_ShowTranslineCommentOnContract As Global.System.Data.DataColumn

        Private columncenter_ClientCodeIsManual As Global.System.Data.DataColumn

        Private columncenter_EInvoiceEmailSubjectEnglish As Global.System.Data.DataColumn

        Private columncenter_EInvoiceTemplateIdEnglish As Global.System.Data.DataColumn

        Private columncenter_EInvoiceLanguageCodeEnglish As Global.System.Data.DataColumn

        Private columncenter_fpservicefeerealserv_TechId As Global.System.Data.DataColumn

        Private columncenter_fptaxrealserv_TechId As Global.System.Data.DataColumn

        Private columncenter_FPTaxSeparate As Global.System.Data.DataColumn

        Private columncenter_FPServiceFeeSeparate As Global.System.Data.DataColumn

        Private columncenter_ChangeTicketPriceAndTaxModify As Global.System.Data.DataColumn

        ''' <summary>
        ''' Creates an empty istCenter table whose columns InitClass adds. It is Friend, so only
        ''' code in this assembly, such as CenterDS.InitClass, builds one this way.
        ''' </summary>
        Friend Sub New()
            MyBase.New("istCenter")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' The source table must already be in a DataSet, because table.DataSet is read at once; a
        ''' table in no DataSet makes this throw NullReferenceException. Only table-level settings
        ''' are taken over. Neither columns nor rows are copied, and InitClass is not called.
        ''' </summary>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New(table.TableName)
            ' A setting is copied only where the source table differs from its DataSet. Leaving it
            ' unset lets this table follow whatever DataSet it joins later. Example: a source with
            ' CaseSensitive True in a DataSet with False gives this table True.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by culture name, as ToString gives it. A table in hu-HU inside
            ' a DataSet in en-US is copied; equal names leave Locale unset.
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Me.Locale = table.Locale
            End If
            ' An equal namespace is left for the DataSet to supply. A different one, including an
            ' empty one under a non-empty DataSet namespace, is copied.
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            ' These three are copied whatever their value, with no comparison against the DataSet.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub

        ''' <summary>
        ''' Counts every row in Rows, including rows marked Deleted, which stay until AcceptChanges.
        ''' Browsable(False) keeps it off the property grid.
        ''' </summary>
        <Global.System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The column accessors are Friend. istCenterRow and other code in the assembly index rows
        ''' by these DataColumn objects instead of by name.
        ''' </summary>
        Friend ReadOnly Property center_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_UniId
            End Get
        End Property

        Friend ReadOnly Property center_TechIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_TechId
            End Get
        End Property

        Friend ReadOnly Property center_SysActiveColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_SysActive
            End Get
        End Property

        Friend ReadOnly Property center_MiteNia_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_MiteNia_UniId
            End Get
        End Property

        ''' <summary>
        ''' Like every accessor here, this returns only the field; a field that InitClass left unset
        ''' comes back as Nothing.
        ''' </summary>
        Friend ReadOnly Property center_trag_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_trag_UniId
            End Get
        End Property

        Friend ReadOnly Property center_NameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_Name
            End Get
        End Property

        Friend ReadOnly Property center_ShortNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_ShortName
            End Get
        End Property

        Friend ReadOnly Property center_PostCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_PostCode
            End Get
        End Property

        Friend ReadOnly Property center_CityColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_City
            End Get
        End Property

        Friend ReadOnly Property center_AddressColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_Address
            End Get
        End Property

        Friend ReadOnly Property center_CountryColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_Country
            End Get
        End Property

        Friend ReadOnly Property center_BillPostCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_BillPostCode
            End Get
        End Property

        Friend ReadOnly Property center_BillCityColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_BillCity
            End Get
        End Property

        Friend ReadOnly Property center_BillAddressColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_BillAddress
            End Get
        End Property

        Friend ReadOnly Property center_TelephoneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_Telephone
            End Get
        End Property

        Friend ReadOnly Property center_FaxColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_Fax
            End Get
        End Property

        Friend ReadOnly Property center_EmailColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_Email
            End Get
        End Property

        Friend ReadOnly Property center_WebColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_Web
            End Get
        End Property

        Friend ReadOnly Property center_TaxNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_TaxNumber
            End Get
        End Property

        Friend ReadOnly Property center_EUTaxNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_EUTaxNumber
            End Get
        End Property

        Friend ReadOnly Property center_LicenceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_Licence
            End Get
        End Property

        Friend ReadOnly Property center_DateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_Date
            End Get
        End Property

        Friend ReadOnly Property center_InvoiceCopyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_InvoiceCopy
            End Get
        End Property

        Friend ReadOnly Property center_InvoiceDeadLineColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_InvoiceDeadLine
            End Get
        End Property

        Friend ReadOnly Property center_GeneralProfitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_GeneralProfit
            End Get
        End Property

        Friend ReadOnly Property center_ModifyFeeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_ModifyFee
            End Get
        End Property

        Friend ReadOnly Property center_CancelFeeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_CancelFee
            End Get
        End Property

        Friend ReadOnly Property center_StornoFeeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_StornoFee
            End Get
        End Property

        Friend ReadOnly Property center_StornoNoneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_StornoNone
            End Get
        End Property

        Friend ReadOnly Property center_StornoIncColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_StornoInc
            End Get
        End Property

        Friend ReadOnly Property center_StornoAddColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_StornoAdd
            End Get
        End Property

        Friend ReadOnly Property center_StornoDateFromColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_StornoDateFrom
            End Get
        End Property

        Friend ReadOnly Property center_CurrencyEnabledColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_CurrencyEnabled
            End Get
        End Property

        Friend ReadOnly Property center_ReceiptRequiredColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_ReceiptRequired
            End Get
        End Property

        Friend ReadOnly Property center_DetailedInvoiceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_DetailedInvoice
            End Get
        End Property

        Friend ReadOnly Property center_ShowPaymentInvoiceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_ShowPaymentInvoice
            End Get
        End Property

        Friend ReadOnly Property center_ShowMiteColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_ShowMite
            End Get
        End Property

        Friend ReadOnly Property center_defaultcurrency_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_defaultcurrency_UniId
            End Get
        End Property

        Friend ReadOnly Property center_bookkeeper_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_bookkeeper_UniId
            End Get
        End Property

        Friend ReadOnly Property center_CRSFilePathColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_CRSFilePath
            End Get
        End Property

        Friend ReadOnly Property center_NUraIPColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_NUraIP
            End Get
        End Property

        Friend ReadOnly Property center_NALoginColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_NALogin
            End Get
        End Property

        Friend ReadOnly Property center_NAPasswordColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_NAPassword
            End Get
        End Property

        Friend ReadOnly Property center_FinancialCloseColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_FinancialClose
            End Get
        End Property

        Friend ReadOnly Property center_CompanyLogoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_CompanyLogo
            End Get
        End Property

        ''' <summary>
        ''' This is the last of the accessors in this part. The rest of the columns declared above
        ''' are reached through members that istCenterRow indexes in the same way.
        ''' </summary>
        Friend ReadOnly Property center_LockColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_Lock
            End Get
        End Property

    End Class

    Partial Public Class istCenterRow
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' Writes DBNull through the normal change path: RowChanging and RowChanged fire, and an
        ''' Unchanged row becomes Modified, which an adapter update writes as NULL. If the column's
        ''' AllowDBNull is False, this throws NoNullAllowedException.
        ''' </summary>
        Public Sub Setcenter_CustomerExteriorBeginNull()
            Me(Me.tableistCenter.center_CustomerExteriorBeginColumn) = Global.System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' IsNull reads the row's default version: the proposed value during an edit, otherwise the
        ''' current one. On a row marked Deleted there is no current version, so it throws
        ''' DeletedRowInaccessibleException.
        ''' </summary>
        Public Function Iscenter_AdvanceInteriorBeginNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_AdvanceInteriorBeginColumn)
        End Function

        Public Sub Setcenter_AdvanceInteriorBeginNull()
            Me(Me.tableistCenter.center_AdvanceInteriorBeginColumn) = Global.System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' True means DBNull and nothing else. An empty string or a 0 stored in the column counts
        ''' as not null.
        ''' </summary>
        Public Function Iscenter_AdvanceExteriorBeginNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_AdvanceExteriorBeginColumn)
        End Function

        Public Sub Setcenter_AdvanceExteriorBeginNull()
            Me(Me.tableistCenter.center_AdvanceExteriorBeginColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_PaymentrequestInteriorBeginNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_PaymentrequestInteriorBeginColumn)
        End Function

        Public Sub Setcenter_PaymentrequestInteriorBeginNull()
            Me(Me.tableistCenter.center_PaymentrequestInteriorBeginColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_PaymentrequestExteriorBeginNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_PaymentrequestExteriorBeginColumn)
        End Function

        Public Sub Setcenter_PaymentrequestExteriorBeginNull()
            Me(Me.tableistCenter.center_PaymentrequestExteriorBeginColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_OppressInteriorBeginNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_OppressInteriorBeginColumn)
        End Function

        Public Sub Setcenter_OppressInteriorBeginNull()
            Me(Me.tableistCenter.center_OppressInteriorBeginColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_OppressExteriorBeginNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_OppressExteriorBeginColumn)
        End Function

        Public Sub Setcenter_OppressExteriorBeginNull()
            Me(Me.tableistCenter.center_OppressExteriorBeginColumn) = Global.System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Each Is/Set pair touches only its own column. Nulling one setting leaves the rest of the
        ''' istCenter row unchanged.
        ''' </summary>
        Public Function Iscenter_IsResdetDateOnVoucherNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_IsResdetDateOnVoucherColumn)
        End Function

        Public Sub Setcenter_IsResdetDateOnVoucherNull()
            Me(Me.tableistCenter.center_IsResdetDateOnVoucherColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_XAirplusTextOnInvoiceNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_XAirplusTextOnInvoiceColumn)
        End Function

        Public Sub Setcenter_XAirplusTextOnInvoiceNull()
            Me(Me.tableistCenter.center_XAirplusTextOnInvoiceColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_RouteToCommentNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_RouteToCommentColumn)
        End Function

        Public Sub Setcenter_RouteToCommentNull()
            Me(Me.tableistCenter.center_RouteToCommentColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_EuromondialFromNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_EuromondialFromColumn)
        End Function

        Public Sub Setcenter_EuromondialFromNull()
            Me(Me.tableistCenter.center_EuromondialFromColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_EuromondialEmailNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_EuromondialEmailColumn)
        End Function

        Public Sub Setcenter_EuromondialEmailNull()
            Me(Me.tableistCenter.center_EuromondialEmailColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_EuromondialSubjectNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_EuromondialSubjectColumn)
        End Function

        Public Sub Setcenter_EuromondialSubjectNull()
            Me(Me.tableistCenter.center_EuromondialSubjectColumn) = Global.System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Reading a column as null does not change the row: its RowState and versions stay as they
        ''' were, and no event fires.
        ''' </summary>
        Public Function Iscenter_VATDetailVisibleNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_VATDetailVisibleColumn)
        End Function

        Public Sub Setcenter_VATDetailVisibleNull()
            Me(Me.tableistCenter.center_VATDetailVisibleColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_ExitInvoiceIfHaveCashreceiptNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_ExitInvoiceIfHaveCashreceiptColumn)
        End Function

        Public Sub Setcenter_ExitInvoiceIfHaveCashreceiptNull()
            Me(Me.tableistCenter.center_ExitInvoiceIfHaveCashreceiptColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_DefaultRegistrationFeeNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_DefaultRegistrationFeeColumn)
        End Function

        Public Sub Setcenter_DefaultRegistrationFeeNull()
            Me(Me.tableistCenter.center_DefaultRegistrationFeeColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_DefaultHandlingFeeNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_DefaultHandlingFeeColumn)
        End Function

        Public Sub Setcenter_DefaultHandlingFeeNull()
            Me(Me.tableistCenter.center_DefaultHandlingFeeColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_SetTripDateFromFlightTicketNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_SetTripDateFromFlightTicketColumn)
        End Function

        Public Sub Setcenter_SetTripDateFromFlightTicketNull()
            Me(Me.tableistCenter.center_SetTripDateFromFlightTicketColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_DefaultStornoInsInvPaymode_UniIdNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_DefaultStornoInsInvPaymode_UniIdColumn)
        End Function

        Public Sub Setcenter_DefaultStornoInsInvPaymode_UniIdNull()
            Me(Me.tableistCenter.center_DefaultStornoInsInvPaymode_UniIdColumn) = Global.System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' The check does not depend on the column's type. A stored 0 is a value, so this returns
        ''' True only when the cell holds DBNull.
        ''' </summary>
        Public Function Iscenter_UniqueVoucherPrintCountNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_UniqueVoucherPrintCountColumn)
        End Function

        Public Sub Setcenter_UniqueVoucherPrintCountNull()
            Me(Me.tableistCenter.center_UniqueVoucherPrintCountColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_EInvoiceCerificateNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_EInvoiceCerificateColumn)
        End Function

        Public Sub Setcenter_EInvoiceCerificateNull()
            Me(Me.tableistCenter.center_EInvoiceCerificateColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_EInvoiceServerTimeoutNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_EInvoiceServerTimeoutColumn)
        End Function

        Public Sub Setcenter_EInvoiceServerTimeoutNull()
            Me(Me.tableistCenter.center_EInvoiceServerTimeoutColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_EInvoiceEMailAccessNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_EInvoiceEMailAccessColumn)
        End Function

        Public Sub Setcenter_EInvoiceEMailAccessNull()
            Me(Me.tableistCenter.center_EInvoiceEMailAccessColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_ResClientOnOrderNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_ResClientOnOrderColumn)
        End Function

        Public Sub Setcenter_ResClientOnOrderNull()
            Me(Me.tableistCenter.center_ResClientOnOrderColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_ImportUser_TechIdNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_ImportUser_TechIdColumn)
        End Function

        Public Sub Setcenter_ImportUser_TechIdNull()
            Me(Me.tableistCenter.center_ImportUser_TechIdColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_IsPassengerAddressOnOrderNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_IsPassengerAddressOnOrderColumn)
        End Function

        Public Sub Setcenter_IsPassengerAddressOnOrderNull()
            Me(Me.tableistCenter.center_IsPassengerAddressOnOrderColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_DeadlineDateDifferenceNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_DeadlineDateDifferenceColumn)
        End Function

        Public Sub Setcenter_DeadlineDateDifferenceNull()
            Me(Me.tableistCenter.center_DeadlineDateDifferenceColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_ConnectionTimeoutNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_ConnectionTimeoutColumn)
        End Function

        Public Sub Setcenter_ConnectionTimeoutNull()
            Me(Me.tableistCenter.center_ConnectionTimeoutColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_MaxAmountB2BNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_MaxAmountB2BColumn)
        End Function

        Public Sub Setcenter_MaxAmountB2BNull()
            Me(Me.tableistCenter.center_MaxAmountB2BColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_MaxAmountB2CNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_MaxAmountB2CColumn)
        End Function

        Public Sub Setcenter_MaxAmountB2CNull()
            Me(Me.tableistCenter.center_MaxAmountB2CColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_user_TechId_B2BNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_user_TechId_B2BColumn)
        End Function

        Public Sub Setcenter_user_TechId_B2BNull()
            Me(Me.tableistCenter.center_user_TechId_B2BColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_user_TechId_B2CNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_user_TechId_B2CColumn)
        End Function

        Public Sub Setcenter_user_TechId_B2CNull()
            Me(Me.tableistCenter.center_user_TechId_B2CColumn) = Global.System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Between BeginEdit and EndEdit, Set...Null changes only the proposed value. CancelEdit
        ''' drops it, and EndEdit makes it current.
        ''' </summary>
        Public Function Iscenter_EInvoiceTestModeNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_EInvoiceTestModeColumn)
        End Function

        Public Sub Setcenter_EInvoiceTestModeNull()
            Me(Me.tableistCenter.center_EInvoiceTestModeColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_ChangeAccentOnSuiteTicketNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_ChangeAccentOnSuiteTicketColumn)
        End Function

        Public Sub Setcenter_ChangeAccentOnSuiteTicketNull()
            Me(Me.tableistCenter.center_ChangeAccentOnSuiteTicketColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_EInvoiceCertificateKeyIDNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_EInvoiceCertificateKeyIDColumn)
        End Function

        Public Sub Setcenter_EInvoiceCertificateKeyIDNull()
            Me(Me.tableistCenter.center_EInvoiceCertificateKeyIDColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_EInvoiceEmailSubjectNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_EInvoiceEmailSubjectColumn)
        End Function

        Public Sub Setcenter_EInvoiceEmailSubjectNull()
            Me(Me.tableistCenter.center_EInvoiceEmailSubjectColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_EInvoiceTemplateIdNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_EInvoiceTemplateIdColumn)
        End Function

        Public Sub Setcenter_EInvoiceTemplateIdNull()
            Me(Me.tableistCenter.center_EInvoiceTemplateIdColumn) = Global.System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' AcceptChanges makes the DBNull written here the original value. A RejectChanges before
        ''' that restores the value the row had at the last accept.
        ''' </summary>
        Public Function Iscenter_CommandTimeoutBackupNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_CommandTimeoutBackupColumn)
        End Function

        Public Sub Setcenter_CommandTimeoutBackupNull()
            Me(Me.tableistCenter.center_CommandTimeoutBackupColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_ProgramCommentOnContractNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_ProgramCommentOnContractColumn)
        End Function

        Public Sub Setcenter_ProgramCommentOnContractNull()
            Me(Me.tableistCenter.center_ProgramCommentOnContractColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_PassengerOnInvoiceCommentNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_PassengerOnInvoiceCommentColumn)
        End Function

        Public Sub Setcenter_PassengerOnInvoiceCommentNull()
            Me(Me.tableistCenter.center_PassengerOnInvoiceCommentColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_ShowAdvanceInvoicesOnCustomerInvoiceNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_ShowAdvanceInvoicesOnCustomerInvoiceColumn)
        End Function

        Public Sub Setcenter_ShowAdvanceInvoicesOnCustomerInvoiceNull()
            Me(Me.tableistCenter.center_ShowAdvanceInvoicesOnCustomerInvoiceColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_VoucherDoubleUniqueNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_VoucherDoubleUniqueColumn)
        End Function

        Public Sub Setcenter_VoucherDoubleUniqueNull()
            Me(Me.tableistCenter.center_VoucherDoubleUniqueColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_Realserv_NameChangableNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_Realserv_NameChangableColumn)
        End Function

        Public Sub Setcenter_Realserv_NameChangableNull()
            Me(Me.tableistCenter.center_Realserv_NameChangableColumn) = Global.System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Only the current or proposed value is tested. The original value, from before a pending
        ''' change, is read with row(column, DataRowVersion.Original), not with this function.
        ''' </summary>
        Public Function Iscenter_defaultcurrency_UniId_ApplyOnSeveralReservationNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_defaultcurrency_UniId_ApplyOnSeveralReservationColumn)
        End Function

        Public Sub Setcenter_defaultcurrency_UniId_ApplyOnSeveralReservationNull()
            Me(Me.tableistCenter.center_defaultcurrency_UniId_ApplyOnSeveralReservationColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_IsSupplierPretenceMustSetNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_IsSupplierPretenceMustSetColumn)
        End Function

        Public Sub Setcenter_IsSupplierPretenceMustSetNull()
            Me(Me.tableistCenter.center_IsSupplierPretenceMustSetColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_DisplayPaymentTimingOnContractNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_DisplayPaymentTimingOnContractColumn)
        End Function

        Public Sub Setcenter_DisplayPaymentTimingOnContractNull()
            Me(Me.tableistCenter.center_DisplayPaymentTimingOnContractColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_DisplayPaymentTimingOnConfirmationNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_DisplayPaymentTimingOnConfirmationColumn)
        End Function

        Public Sub Setcenter_DisplayPaymentTimingOnConfirmationNull()
            Me(Me.tableistCenter.center_DisplayPaymentTimingOnConfirmationColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_ShowTranslineCommentOnContractNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_ShowTranslineCommentOnContractColumn)
        End Function

        Public Sub Setcenter_ShowTranslineCommentOnContractNull()
            Me(Me.tableistCenter.center_ShowTranslineCommentOnContractColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_ClientCodeIsManualNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_ClientCodeIsManualColumn)
        End Function

        Public Sub Setcenter_ClientCodeIsManualNull()
            Me(Me.tableistCenter.center_ClientCodeIsManualColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_EInvoiceEmailSubjectEnglishNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_EInvoiceEmailSubjectEnglishColumn)
        End Function

        Public Sub Setcenter_EInvoiceEmailSubjectEnglishNull()
            Me(Me.tableistCenter.center_EInvoiceEmailSubjectEnglishColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_EInvoiceTemplateIdEnglishNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_EInvoiceTemplateIdEnglishColumn)
        End Function

        Public Sub Setcenter_EInvoiceTemplateIdEnglishNull()
            Me(Me.tableistCenter.center_EInvoiceTemplateIdEnglishColumn) = Global.System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' If the row is Detached (made by NewRow but not yet added), Set...Null changes only the
        ''' row; its table's Rows does not hold it yet.
        ''' </summary>
        Public Function Iscenter_EInvoiceLanguageCodeEnglishNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_EInvoiceLanguageCodeEnglishColumn)
        End Function

        Public Sub Setcenter_EInvoiceLanguageCodeEnglishNull()
            Me(Me.tableistCenter.center_EInvoiceLanguageCodeEnglishColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_fpservicefeerealserv_TechIdNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_fpservicefeerealserv_TechIdColumn)
        End Function

        Public Sub Setcenter_fpservicefeerealserv_TechIdNull()
            Me(Me.tableistCenter.center_fpservicefeerealserv_TechIdColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_fptaxrealserv_TechIdNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_fptaxrealserv_TechIdColumn)
        End Function

        Public Sub Setcenter_fptaxrealserv_TechIdNull()
            Me(Me.tableistCenter.center_fptaxrealserv_TechIdColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_FPTaxSeparateNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_FPTaxSeparateColumn)
        End Function

        Public Sub Setcenter_FPTaxSeparateNull()
            Me(Me.tableistCenter.center_FPTaxSeparateColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_FPServiceFeeSeparateNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_FPServiceFeeSeparateColumn)
        End Function

        Public Sub Setcenter_FPServiceFeeSeparateNull()
            Me(Me.tableistCenter.center_FPServiceFeeSeparateColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_ChangeTicketPriceAndTaxModifyNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_ChangeTicketPriceAndTaxModifyColumn)
        End Function

        ''' <summary>
        ''' Setting the last column to null leaves the row in the table. Removing the row takes
        ''' Delete or the table's Rows.Remove.
        ''' </summary>
        Public Sub Setcenter_ChangeTicketPriceAndTaxModifyNull()
            Me(Me.tableistCenter.center_ChangeTicketPriceAndTaxModifyColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    ''' <summary>
    ''' Event arguments for typed istCenter row events. The row and action are fixed at construction
    ''' and exposed read-only.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istCenterRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As istCenterRow

        ''' <summary>
        ''' The DataRowAction tells handlers what happened to the row, such as Add, Change, Delete
        ''' or Commit.
        ''' </summary>
        Private eventAction As Global.System.Data.DataRowAction

        ''' <summary>
        ''' The row is stored as given, Nothing included, and handed back unchanged by Row.
        ''' </summary>
        Public Sub New(ByVal row As istCenterRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As istCenterRow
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

    Partial Public Class istPretenceDataTable
        Inherits Global.System.Data.DataTable

        ''' <summary>
        ''' Builds the istPretence columns through InitClass. It is Friend, so only this assembly
        ''' creates the table this way.
        ''' </summary>
        Friend Sub New()
            MyBase.New("istPretence")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' This follows the same rule as istCenterDataTable's copy constructor: settings are copied
        ''' only where the source differs from its DataSet, and the source must belong to one.
        ''' </summary>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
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
        ''' Includes Deleted rows still waiting for AcceptChanges.
        ''' </summary>
        <Global.System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Returns the column object that istPretence rows are indexed by. The field is set when
        ''' the table builds its columns.
        ''' </summary>
        Friend ReadOnly Property pretence_TechIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnpretence_TechId
            End Get
        End Property

        Friend ReadOnly Property pretence_NameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnpretence_Name
            End Get
        End Property

        Friend ReadOnly Property pretence_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnpretence_UniId
            End Get
        End Property

        Friend ReadOnly Property pretence_pretencetype_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnpretence_pretencetype_UniId
            End Get
        End Property

        ''' <summary>
        ''' The index must be between 0 and Count - 1, or DataRowCollection throws
        ''' IndexOutOfRangeException. A Deleted row is still returned, but reading its current
        ''' values then throws DeletedRowInaccessibleException.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As istPretenceRow
            Get
                Return CType(Me.Rows(index), istPretenceRow)
            End Get
        End Property
    End Class

    Partial Public Class istUserDataTable
        Inherits Global.System.Data.DataTable

        ''' <summary>
        ''' Builds the two columns, user_TechId and user_Name, through InitClass.
        ''' </summary>
        Friend Sub New()
            MyBase.New("istUser")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' Copies CaseSensitive, Locale and Namespace only where they differ from the source's
        ''' DataSet, and copies the other three settings always. The source must be in a DataSet.
        ''' </summary>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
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
        ''' Includes Deleted rows, which stay in Rows until AcceptChanges.
        ''' </summary>
        <Global.System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' istUserRow's properties index by this object, so it must be the column that is actually
        ''' in Columns; Clone keeps it that way through InitVars.
        ''' </summary>
        Friend ReadOnly Property user_TechIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnuser_TechId
            End Get
        End Property

        Friend ReadOnly Property user_NameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnuser_Name
            End Get
        End Property

        ''' <summary>
        ''' Valid indexes run from 0 to Count - 1. A Deleted row at an index is still returned.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As istUserRow
            Get
                Return CType(Me.Rows(index), istUserRow)
            End Get
        End Property

        ''' <summary>
        ''' The row must come from NewistUserRow of this table. Rows.Add throws ArgumentException
        ''' for a row already in this table or in another.
        ''' </summary>
        Public Overloads Sub AddistUserRow(ByVal row As istUserRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Creates and adds a row in one call. ItemArray fills columns by position, so the
        ''' arguments follow InitClass's order. Example: AddistUserRow(7, "abc") adds a row with
        ''' user_TechId 7 and user_Name "abc", in RowState Added.
        ''' </summary>
        Public Overloads Function AddistUserRow(ByVal user_TechId As Integer, ByVal user_Name As String) As istUserRow
            Dim rowistUserRow As istUserRow = CType(Me.NewRow, istUserRow)
            rowistUserRow.ItemArray = New Object() {user_TechId, user_Name}
            Me.Rows.Add(rowistUserRow)
            Return rowistUserRow
        End Function

        ''' <summary>
        ''' Enumerates Rows, so For Each over the table yields rows in Rows order, Deleted ones
        ''' included.
        ''' </summary>
        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' MyBase.Clone builds the copy through CreateInstance, so the cast to istUserDataTable
        ''' holds. It copies the schema, not the rows. InitVars then sets the column fields from the
        ''' clone's own Columns by name.
        ''' </summary>
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As istUserDataTable = CType(MyBase.Clone, istUserDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' DataTable's Clone and Copy call this to get a new table of the same type. Returning the
        ''' typed table keeps copies typed.
        ''' </summary>
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New istUserDataTable()
        End Function

        ''' <summary>
        ''' Looks the columns up by name. A name missing from Columns leaves its field Nothing.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnuser_TechId = MyBase.Columns("user_TechId")
            Me.columnuser_Name = MyBase.Columns("user_Name")
        End Sub

        ''' <summary>
        ''' Column order here is the ItemArray order that AddistUserRow relies on: index 0 is
        ''' user_TechId (Integer), index 1 is user_Name (String).
        ''' </summary>
        Private Sub InitClass()
            Me.columnuser_TechId = New Global.System.Data.DataColumn("user_TechId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnuser_TechId)
            Me.columnuser_Name = New Global.System.Data.DataColumn("user_Name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnuser_Name)
        End Sub

        ''' <summary>
        ''' The new row is Detached until AddistUserRow adds it. The cast holds because
        ''' NewRowFromBuilder builds istUserRow.
        ''' </summary>
        Public Function NewistUserRow() As istUserRow
            Return CType(Me.NewRow, istUserRow)
        End Function

        ''' <summary>
        ''' This override makes NewRow, Fill and Clone produce istUserRow objects, so the casts in
        ''' Item, NewistUserRow and the event raisers hold.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New istUserRow(builder)
        End Function

        ''' <summary>
        ''' Reports istUserRow to DataTable, which uses it to create arrays of this table's row
        ''' type.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(istUserRow)
        End Function

        ''' <summary>
        ''' The base runs first, so handlers of DataTable.RowChanged see the change before the typed
        ''' istUserRowChanged handlers. Both get the same row and action.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent istUserRowChanged(Me, New istUserRowChangeEvent(CType(e.Row, istUserRow), e.Action))
        End Sub

        ''' <summary>
        ''' This is raised before a change is applied. An exception from a handler propagates out of
        ''' the change, and the row keeps its old values.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent istUserRowChanging(Me, New istUserRowChangeEvent(CType(e.Row, istUserRow), e.Action))
        End Sub

        ''' <summary>
        ''' This is raised after Delete, so handlers that read the row's current values get
        ''' DeletedRowInaccessibleException. A row that was Added and never accepted is detached by
        ''' Delete, and none of its versions can be read.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent istUserRowDeleted(Me, New istUserRowChangeEvent(CType(e.Row, istUserRow), e.Action))
        End Sub

        ''' <summary>
        ''' This is raised before Delete takes effect, so handlers can still read the row's current
        ''' values.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent istUserRowDeleting(Me, New istUserRowChangeEvent(CType(e.Row, istUserRow), e.Action))
        End Sub

        ''' <summary>
        ''' Rows.Remove detaches the row at once, as Delete followed by AcceptChanges would. No
        ''' delete for it reaches the database on an adapter update.
        ''' </summary>
        Public Sub RemoveistUserRow(ByVal row As istUserRow)
            Me.Rows.Remove(row)
        End Sub
    End Class

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istUserRow
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' A row's table never changes, so it is cast once here and each property reads its columns
        ''' through it.
        ''' </summary>
        Private tableistUser As istUserDataTable

        ''' <summary>
        ''' It is called from NewRowFromBuilder; rows are only created by their table.
        ''' </summary>
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableistUser = CType(Me.Table, istUserDataTable)
        End Sub

        ''' <summary>
        ''' A row fresh from NewistUserRow holds DBNull here, because the column has no default.
        ''' Reading it before a value is set throws, so check Isuser_TechIdNull first when the value
        ''' may be missing.
        ''' </summary>
        Public Property user_TechId() As Integer
            Get
                Try
                    ' CType of DBNull to Integer throws InvalidCastException. It is caught and
                    ' rethrown as StrongTypingException, with the original as inner exception.
                    Return CType(Me(Me.tableistUser.user_TechIdColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistUser.user_TechIdColumn) = Value
            End Set
        End Property

        Public Property user_Name() As String
            Get
                Try
                    ' VB cannot convert DBNull to String, so a missing name throws instead of
                    ' returning Nothing or "".
                    Return CType(Me(Me.tableistUser.user_NameColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableistUser.user_NameColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' True only for DBNull. A user_TechId of 0 counts as a value.
        ''' </summary>
        Public Function Isuser_TechIdNull() As Boolean
            Return Me.IsNull(Me.tableistUser.user_TechIdColumn)
        End Function

        ''' <summary>
        ''' Goes through the normal change path: an Unchanged row becomes Modified, and the table's
        ''' RowChanging and RowChanged events fire.
        ''' </summary>
        Public Sub Setuser_TechIdNull()
            Me(Me.tableistUser.user_TechIdColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Isuser_NameNull() As Boolean
            Return Me.IsNull(Me.tableistUser.user_NameColumn)
        End Function

        Public Sub Setuser_NameNull()
            Me(Me.tableistUser.user_NameColumn) = Global.System.Convert.DBNull
        End Sub
    End Class

    ''' <summary>
    ''' Event arguments for the typed istUser row events. OnRowChanged and the other overrides fill
    ''' them with the row cast to istUserRow and the action DataTable reported.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istUserRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As istUserRow

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As istUserRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As istUserRow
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
    ''' One row per running agent: the service writes its own version into agent_Version before the
    ''' DataSet is sent to the central server.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class AgentTableDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable

        ''' <summary>
        ''' Set by InitClass and reset by InitVars after Clone. AgentTableRow reads and writes
        ''' agent_Version through it.
        ''' </summary>
        Private columnagent_Version As Global.System.Data.DataColumn

        ''' <summary>
        ''' Friend, so only this assembly, CenterDS.InitClass for one, creates the table. It starts
        ''' with the single agent_Version column.
        ''' </summary>
        Friend Sub New()
            MyBase.New("AgentTable")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' Includes rows marked Deleted, which stay in Rows until AcceptChanges.
        ''' </summary>
        <Global.System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Friend ReadOnly Property agent_VersionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnagent_Version
            End Get
        End Property

        ''' <summary>
        ''' The index must be between 0 and Count - 1, or DataRowCollection throws
        ''' IndexOutOfRangeException.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As AgentTableRow
            Get
                Return CType(Me.Rows(index), AgentTableRow)
            End Get
        End Property

        ''' <summary>
        ''' Takes a row from NewAgentTableRow of this table. Rows.Add rejects a row that already
        ''' belongs to a table.
        ''' </summary>
        Public Overloads Sub AddAgentTableRow(ByVal row As AgentTableRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Creates and adds a row in one call. Example: AddAgentTableRow("1.2") adds a row whose
        ''' agent_Version is "1.2", in RowState Added.
        ''' </summary>
        Public Overloads Function AddAgentTableRow(ByVal agent_Version As String) As AgentTableRow
            Dim rowAgentTableRow As AgentTableRow = CType(Me.NewRow, AgentTableRow)
            rowAgentTableRow.ItemArray = New Object() {agent_Version}
            Me.Rows.Add(rowAgentTableRow)
            Return rowAgentTableRow
        End Function

        ''' <summary>
        ''' For Each over the table yields the rows in Rows order, Deleted ones included.
        ''' </summary>
        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' MyBase.Clone gets its new table from CreateInstance, so the cast holds. Only the schema
        ''' is copied, and InitVars takes the column from the clone's own Columns.
        ''' </summary>
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As AgentTableDataTable = CType(MyBase.Clone, AgentTableDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Clone and Copy use this, so their results are AgentTableDataTable as well.
        ''' </summary>
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New AgentTableDataTable()
        End Function

        ''' <summary>
        ''' Looks the column up by name. If agent_Version is missing, the field becomes Nothing and
        ''' the row property throws.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnagent_Version = MyBase.Columns("agent_Version")
        End Sub

        ''' <summary>
        ''' agent_Version is a String column with no default, so a new row holds DBNull until a
        ''' version is set.
        ''' </summary>
        Private Sub InitClass()
            Me.columnagent_Version = New Global.System.Data.DataColumn("agent_Version", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnagent_Version)
        End Sub

        ''' <summary>
        ''' The row stays Detached until AddAgentTableRow adds it.
        ''' </summary>
        Public Function NewAgentTableRow() As AgentTableRow
            Return CType(Me.NewRow, AgentTableRow)
        End Function

        ''' <summary>
        ''' This override makes NewRow and Fill build AgentTableRow objects, so the casts in Item
        ''' and NewAgentTableRow hold.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New AgentTableRow(builder)
        End Function

        ''' <summary>
        ''' Gives DataTable the row type it uses for arrays of this table's rows.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(AgentTableRow)
        End Function

        ''' <summary>
        ''' Rows.Remove detaches the row as Delete plus AcceptChanges would, so no pending delete
        ''' remains for it.
        ''' </summary>
        Public Sub RemoveAgentTableRow(ByVal row As AgentTableRow)
            Me.Rows.Remove(row)
        End Sub
    End Class

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class AgentTableRow
        Inherits Global.System.Data.DataRow

        Private tableAgentTable As AgentTableDataTable

        ''' <summary>
        ''' Rows are built only through NewRowFromBuilder, which passes the builder here.
        ''' </summary>
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableAgentTable = CType(Me.Table, AgentTableDataTable)
        End Sub

        Public Property agent_Version() As String
            Get
                Try
                    ' A DBNull agent_Version fails the cast to String, so it is rethrown as
                    ' StrongTypingException; check Isagent_VersionNull first.
                    Return CType(Me(Me.tableAgentTable.agent_VersionColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableAgentTable.agent_VersionColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' True only for DBNull. An empty version string counts as set.
        ''' </summary>
        Public Function Isagent_VersionNull() As Boolean
            Return Me.IsNull(Me.tableAgentTable.agent_VersionColumn)
        End Function

        ''' <summary>
        ''' An Unchanged row becomes Modified, and the table's RowChanging and RowChanged events
        ''' fire.
        ''' </summary>
        Public Sub Setagent_VersionNull()
            Me(Me.tableAgentTable.agent_VersionColumn) = Global.System.Convert.DBNull
        End Sub
    End Class

    ''' <summary>
    ''' The signature for typed istCenter row events: the sender is the table that raised the event,
    ''' and the arguments carry the row and the action.
    ''' </summary>
    Public Delegate Sub istCenterRowChangeEventHandler(ByVal sender As Object, ByVal e As istCenterRowChangeEvent)

    Public Delegate Sub istPretenceRowChangeEventHandler(ByVal sender As Object, ByVal e As istPretenceRowChangeEvent)

    Public Delegate Sub istTokenStatusRowChangeEventHandler(ByVal sender As Object, ByVal e As istTokenStatusRowChangeEvent)

    Public Delegate Sub istOfficeRowChangeEventHandler(ByVal sender As Object, ByVal e As istOfficeRowChangeEvent)

    ''' <summary>
    ''' The signature of the handlers that istUserDataTable's OnRowChanged, OnRowChanging,
    ''' OnRowDeleted and OnRowDeleting call, with the table itself as sender.
    ''' </summary>
    Public Delegate Sub istUserRowChangeEventHandler(ByVal sender As Object, ByVal e As istUserRowChangeEvent)
End Class
