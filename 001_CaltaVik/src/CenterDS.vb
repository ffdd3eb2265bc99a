Option Strict Off
Option Explicit On

Partial Public Class CenterDS
    Inherits Global.System.Data.DataSet
    
    Partial Public Class istCenterDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        ''' <summary>
        ''' These accessors are Friend, so only code in this assembly can reach the column objects.
        ''' Code elsewhere can still read rows through the public indexer below, but it has to look
        ''' columns up by name. Each accessor only hands back a field and adds no checks, so reading
        ''' one costs no more than reading the field itself.
        ''' </summary>
        Friend ReadOnly Property center_VersionMajorColumn() As Global.System.Data.DataColumn
            Get
                ' The field is returned as it stands, so every call gives back the same DataColumn
                ' instance and two results can be compared with Is. If the field was never
                ' assigned, the caller gets Nothing and the failure only shows where the result is
                ' used.
                Return Me.columncenter_VersionMajor
            End Get
        End Property
        
        ''' <summary>
        ''' Major, minor and build are three separate columns with three separate accessors. Nothing
        ''' here joins them, so code that treats them as one value must read all three cells itself.
        ''' </summary>
        Friend ReadOnly Property center_VersionMinorColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_VersionMinor
            End Get
        End Property
        
        Friend ReadOnly Property center_VersionBuildColumn() As Global.System.Data.DataColumn
            Get
                ' Passing this object to a row's indexer, as in
                ' row(table.center_VersionBuildColumn), reads the cell without a name lookup.
                ' DataRow throws ArgumentException when the column belongs to a different table
                ' than the row.
                Return Me.columncenter_VersionBuild
            End Get
        End Property
        
        ''' <summary>
        ''' Like every accessor here, this returns the column object and never a cell value.
        ''' Changing the column's properties, such as AllowDBNull, DefaultValue or MaxLength,
        ''' applies to every row in this table.
        ''' </summary>
        Friend ReadOnly Property center_PdfFilesPathColumn() As Global.System.Data.DataColumn
            Get
                ' Under Option Strict Off, a cell read through row(column) comes back as Object
                ' and is converted only at run time. A DBNull or a value of the wrong type
                ' therefore shows up as InvalidCastException where it is assigned, not at compile
                ' time. DataRow.IsNull accepts this same column object, so a caller can check for
                ' DBNull first.
                Return Me.columncenter_PdfFilesPath
            End Get
        End Property
        
        Friend ReadOnly Property center_BookKeepingMarkDeliveredColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_BookKeepingMarkDelivered
            End Get
        End Property
        
        Friend ReadOnly Property center_UsePartnerBookingCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_UsePartnerBookingCode
            End Get
        End Property
        
        Friend ReadOnly Property center_InvoiceAdvanceColumn() As Global.System.Data.DataColumn
            Get
                ' Setting ColumnName on the returned object renames the column for the whole
                ' table. After that, any lookup by the old name fails, whether it goes through a
                ' row indexer, the Columns collection or a Select filter.
                Return Me.columncenter_InvoiceAdvance
            End Get
        End Property
        
        Friend ReadOnly Property center_InvoicePaymentrequestColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_InvoicePaymentrequest
            End Get
        End Property
        
        Friend ReadOnly Property center_InvoiceOppressColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_InvoiceOppress
            End Get
        End Property
        
        Friend ReadOnly Property center_InvoiceNumberYearlyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_InvoiceNumberYearly
            End Get
        End Property
        
        Friend ReadOnly Property center_CashReceiptNumberYearlyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_CashReceiptNumberYearly
            End Get
        End Property
        
        Friend ReadOnly Property center_FinancialCloseDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_FinancialCloseDate
            End Get
        End Property
        
        Friend ReadOnly Property center_InvoiceMarginColumn() As Global.System.Data.DataColumn
            Get
                ' Assigning DataType through this object throws ArgumentException once the column
                ' already stores data. A type change has to be made before any rows are filled.
                Return Me.columncenter_InvoiceMargin
            End Get
        End Property
        
        Friend ReadOnly Property center_ClientCodeIsNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_ClientCodeIsNumber
            End Get
        End Property
        
        Friend ReadOnly Property center_InvoiceCheckFulFilmentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_InvoiceCheckFulFilment
            End Get
        End Property
        
        Friend ReadOnly Property center_GenerateInvoiceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_GenerateInvoice
            End Get
        End Property
        
        Friend ReadOnly Property center_GenerateDaysColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_GenerateDays
            End Get
        End Property
        
        Friend ReadOnly Property center_TicketColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_Ticket
            End Get
        End Property
        
        Friend ReadOnly Property center_VoucherColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_Voucher
            End Get
        End Property
        
        Friend ReadOnly Property center_InvoiceWithoutInsuranceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_InvoiceWithoutInsurance
            End Get
        End Property
        
        Friend ReadOnly Property center_DetailedAdvanceInvoiceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_DetailedAdvanceInvoice
            End Get
        End Property
        
        Friend ReadOnly Property center_InvoiceRequiredColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_InvoiceRequired
            End Get
        End Property
        
        Friend ReadOnly Property center_UniqueOrderColumn() As Global.System.Data.DataColumn
            Get
                ' Setting Unique to True on this object adds a UniqueConstraint to the table, and
                ' it throws if the rows already hold duplicate values in this column. Setting
                ' Unique back to False removes that constraint.
                Return Me.columncenter_UniqueOrder
            End Get
        End Property
        
        Friend ReadOnly Property center_UniqueOrderFormColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_UniqueOrderForm
            End Get
        End Property
        
        Friend ReadOnly Property center_UniqueVoucherColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_UniqueVoucher
            End Get
        End Property
        
        Friend ReadOnly Property center_UniqueConfirmationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_UniqueConfirmation
            End Get
        End Property
        
        Friend ReadOnly Property center_UniqueRequestColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_UniqueRequest
            End Get
        End Property
        
        Friend ReadOnly Property center_DefaultSupplierCurrency_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_DefaultSupplierCurrency_UniId
            End Get
        End Property
        
        Friend ReadOnly Property center_ReservationDeadlineColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_ReservationDeadline
            End Get
        End Property
        
        Friend ReadOnly Property center_ReservationConditionalColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_ReservationConditional
            End Get
        End Property
        
        Friend ReadOnly Property center_ReservationMaxLengthColumn() As Global.System.Data.DataColumn
            Get
                ' Setting AllowDBNull to False throws if any row already holds DBNull in this
                ' column. DefaultValue only fills rows created afterwards through NewRow and
                ' leaves existing rows unchanged.
                Return Me.columncenter_ReservationMaxLength
            End Get
        End Property
        
        Friend ReadOnly Property center_CashReceiptandInvoiceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_CashReceiptandInvoice
            End Get
        End Property
        
        Friend ReadOnly Property center_InvoiceandCashReceiptColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_InvoiceandCashReceipt
            End Get
        End Property
        
        Friend ReadOnly Property center_ManualCashRegisterColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_ManualCashRegister
            End Get
        End Property
        
        Friend ReadOnly Property center_CheckonInvoiceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_CheckonInvoice
            End Get
        End Property
        
        Friend ReadOnly Property center_PackageWithGeneralProfitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_PackageWithGeneralProfit
            End Get
        End Property
        
        Friend ReadOnly Property center_NonPackageWithGeneralProfitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_NonPackageWithGeneralProfit
            End Get
        End Property
        
        Friend ReadOnly Property center_PackageDiscountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_PackageDiscount
            End Get
        End Property
        
        Friend ReadOnly Property center_PaySupplierAfterConfirmedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_PaySupplierAfterConfirmed
            End Get
        End Property
        
        Friend ReadOnly Property center_CurrencyRateImportColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_CurrencyRateImport
            End Get
        End Property
        
        Friend ReadOnly Property center_ReservationStornoInvoiceAdvanceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_ReservationStornoInvoiceAdvance
            End Get
        End Property
        
        Friend ReadOnly Property center_ReservationStornoInvoiceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_ReservationStornoInvoice
            End Get
        End Property
        
        Friend ReadOnly Property center_GenerateAdvanceInvoiceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_GenerateAdvanceInvoice
            End Get
        End Property
        
        Friend ReadOnly Property center_ModulesCodeColumn() As Global.System.Data.DataColumn
            Get
                ' Assigning Nothing through row(column) throws ArgumentException. An empty cell in
                ' this or any other column has to be written as DBNull.Value.
                Return Me.columncenter_ModulesCode
            End Get
        End Property
        
        Friend ReadOnly Property center_EventLogMonthColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_EventLogMonth
            End Get
        End Property
        
        Friend ReadOnly Property center_tokeninvtype_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_tokeninvtype_UniId
            End Get
        End Property
        
        Friend ReadOnly Property center_StornoAddReqColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_StornoAddReq
            End Get
        End Property
        
        Friend ReadOnly Property center_DutyNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_DutyNumber
            End Get
        End Property
        
        Friend ReadOnly Property center_CollateralColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_Collateral
            End Get
        End Property
        
        Friend ReadOnly Property center_ProxyHostColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_ProxyHost
            End Get
        End Property
        
        Friend ReadOnly Property center_ProxyPortColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_ProxyPort
            End Get
        End Property
        
        Friend ReadOnly Property center_ProxyLoginColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_ProxyLogin
            End Get
        End Property
        
        Friend ReadOnly Property center_ProxyPasswordColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_ProxyPassword
            End Get
        End Property
        
        Friend ReadOnly Property center_FlightTicketImportColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_FlightTicketImport
            End Get
        End Property
        
        Friend ReadOnly Property center_UpdateDirColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_UpdateDir
            End Get
        End Property
        
        Friend ReadOnly Property center_TokenCodeColumn() As Global.System.Data.DataColumn
            Get
                ' Select, Compute and DataView sort or filter strings cannot take this object.
                ' They name the column through its ColumnName, so renaming the column breaks those
                ' strings but not code that holds the object.
                Return Me.columncenter_TokenCode
            End Get
        End Property
        
        Friend ReadOnly Property center_IndividualCatalogCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_IndividualCatalogCode
            End Get
        End Property
        
        Friend ReadOnly Property center_ReservationRetroColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_ReservationRetro
            End Get
        End Property
        
        Friend ReadOnly Property center_InvoiceClientTransferColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_InvoiceClientTransfer
            End Get
        End Property
        
        Friend ReadOnly Property center_StornoInvoiceOnResModColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_StornoInvoiceOnResMod
            End Get
        End Property
        
        Friend ReadOnly Property center_PaymentDeadlineTextColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_PaymentDeadlineText
            End Get
        End Property
        
        Friend ReadOnly Property center_MediaOnReportsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_MediaOnReports
            End Get
        End Property
        
        Friend ReadOnly Property center_InsuranceInvoiceCopyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_InsuranceInvoiceCopy
            End Get
        End Property
        
        Friend ReadOnly Property center_FlightTicketInvoicingColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_FlightTicketInvoicing
            End Get
        End Property
        
        Friend ReadOnly Property center_StornoDaysColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_StornoDays
            End Get
        End Property
        
        Friend ReadOnly Property center_PaqReqUseContractPriceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_PaqReqUseContractPrice
            End Get
        End Property
        
        Friend ReadOnly Property center_StornoMustPrintColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_StornoMustPrint
            End Get
        End Property
        
        ''' <summary>
        ''' The four margin columns are reached only through their own accessors. No shown code
        ''' links or checks them against each other, so a caller that needs them consistent must
        ''' check that itself.
        ''' </summary>
        Friend ReadOnly Property center_TopMarginColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_TopMargin
            End Get
        End Property
        
        Friend ReadOnly Property center_BottomMarginColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_BottomMargin
            End Get
        End Property
        
        Friend ReadOnly Property center_LeftMarginColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_LeftMargin
            End Get
        End Property
        
        Friend ReadOnly Property center_RightMarginColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_RightMargin
            End Get
        End Property
        
        Friend ReadOnly Property center_VoucherDoubleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_VoucherDouble
            End Get
        End Property
        
        Friend ReadOnly Property center_TransDayDiffColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_TransDayDiff
            End Get
        End Property
        
        Friend ReadOnly Property center_FTinvoiceNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_FTinvoiceNumber
            End Get
        End Property
        
        Friend ReadOnly Property center_FTinvoicePassangerColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_FTinvoicePassanger
            End Get
        End Property
        
        Friend ReadOnly Property center_FTinvoiceRealizeServiceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_FTinvoiceRealizeService
            End Get
        End Property
        
        Friend ReadOnly Property center_FTinvoicePretenceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_FTinvoicePretence
            End Get
        End Property
        
        Friend ReadOnly Property center_FTinvoiceAskColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_FTinvoiceAsk
            End Get
        End Property
        
        Friend ReadOnly Property center_FTRegFeeToPriceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_FTRegFeeToPrice
            End Get
        End Property
        
        Friend ReadOnly Property center_FTRegFeeToTAXColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_FTRegFeeToTAX
            End Get
        End Property
        
        Friend ReadOnly Property center_FTRegFeeSeparateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_FTRegFeeSeparate
            End Get
        End Property
        
        Friend ReadOnly Property center_ftpricerealserv_TechIdColumn() As Global.System.Data.DataColumn
            Get
                ' If this column is removed from the table's Columns collection, the field still
                ' refers to the removed column, and this accessor keeps returning it. Indexing a
                ' row with it then throws ArgumentException, because its Table is no longer this
                ' table.
                Return Me.columncenter_ftpricerealserv_TechId
            End Get
        End Property
        
        Friend ReadOnly Property center_fttaxrealserv_TechIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_fttaxrealserv_TechId
            End Get
        End Property
        
        Friend ReadOnly Property center_ftregfeerealserv_TechIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_ftregfeerealserv_TechId
            End Get
        End Property
        
        Friend ReadOnly Property center_fthandlingfeerealserv_TechIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_fthandlingfeerealserv_TechId
            End Get
        End Property
        
        Friend ReadOnly Property center_InvoiceInHeaderColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_InvoiceInHeader
            End Get
        End Property
        
        Friend ReadOnly Property center_ServiceCommentOnContractColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_ServiceCommentOnContract
            End Get
        End Property
        
        Friend ReadOnly Property center_CheckSupplierNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_CheckSupplierNumber
            End Get
        End Property
        
        Friend ReadOnly Property center_Accompic_UrlColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_Accompic_Url
            End Get
        End Property
        
        Friend ReadOnly Property center_PaypromptTextOnReservationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_PaypromptTextOnReservation
            End Get
        End Property
        
        Friend ReadOnly Property center_inv_PriceIsZeroColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_inv_PriceIsZero
            End Get
        End Property
        
        Friend ReadOnly Property center_GenerateInvoiceWithBrokerageColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_GenerateInvoiceWithBrokerage
            End Get
        End Property
        
        Friend ReadOnly Property center_tokenstat_UniId_OnInvoiceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_tokenstat_UniId_OnInvoice
            End Get
        End Property
        
        Friend ReadOnly Property center_tokenstat_UniId_OnReceiptColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_tokenstat_UniId_OnReceipt
            End Get
        End Property
        
        Friend ReadOnly Property center_FTInvoiceRouteColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_FTInvoiceRoute
            End Get
        End Property
        
        Friend ReadOnly Property center_FTInvoiceCommentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_FTInvoiceComment
            End Get
        End Property
        
        Friend ReadOnly Property center_ftdiscountrealserv_TechIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_ftdiscountrealserv_TechId
            End Get
        End Property
        
        Friend ReadOnly Property center_FTDiscountToPriceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_FTDiscountToPrice
            End Get
        End Property
        
        Friend ReadOnly Property center_FTDiscountSeparateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_FTDiscountSeparate
            End Get
        End Property
        
        Friend ReadOnly Property center_UseCorrectionInvoiceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_UseCorrectionInvoice
            End Get
        End Property
        
        Friend ReadOnly Property center_Default_realserv_TechIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_Default_realserv_TechId
            End Get
        End Property
        
        Friend ReadOnly Property center_DefaultFT_office_TechIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_DefaultFT_office_TechId
            End Get
        End Property
        
        Friend ReadOnly Property center_ReservationMustInsuredColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_ReservationMustInsured
            End Get
        End Property
        
        Friend ReadOnly Property center_fprealserv_TechIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_fprealserv_TechId
            End Get
        End Property
        
        Friend ReadOnly Property center_DefaultBSPPretence_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_DefaultBSPPretence_UniId
            End Get
        End Property
        
        Friend ReadOnly Property center_SMTPHostColumn() As Global.System.Data.DataColumn
            Get
                ' row(column, DataRowVersion.Original) reads the value as it stood at the last
                ' AcceptChanges. For a row that was added and not yet accepted there is no
                ' original version, and that call throws VersionNotFoundException.
                Return Me.columncenter_SMTPHost
            End Get
        End Property
        
        Friend ReadOnly Property center_SMTPPortColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_SMTPPort
            End Get
        End Property
        
        Friend ReadOnly Property center_SMTPUserColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_SMTPUser
            End Get
        End Property
        
        Friend ReadOnly Property center_SMTPPasswordColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_SMTPPassword
            End Get
        End Property
        
        Friend ReadOnly Property center_AtlasDailyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_AtlasDaily
            End Get
        End Property
        
        Friend ReadOnly Property center_AtlasMonthlyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_AtlasMonthly
            End Get
        End Property
        
        Friend ReadOnly Property center_AtlasEmailColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_AtlasEmail
            End Get
        End Property
        
        Friend ReadOnly Property center_AtlasSubjectColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_AtlasSubject
            End Get
        End Property
        
        Friend ReadOnly Property center_InsuranceSendingColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_InsuranceSending
            End Get
        End Property
        
        Friend ReadOnly Property center_AtlasFromColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_AtlasFrom
            End Get
        End Property
        
        Friend ReadOnly Property center_user_TechId_ColombusColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_user_TechId_Colombus
            End Get
        End Property
        
        Friend ReadOnly Property center_office_TechId_ColombusColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_office_TechId_Colombus
            End Get
        End Property
        
        Friend ReadOnly Property center_ColombusFolderColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_ColombusFolder
            End Get
        End Property
        
        Friend ReadOnly Property center_ColombusColumn() As Global.System.Data.DataColumn
            Get
                ' The column's Ordinal is its current position in Columns and shifts when columns
                ' are inserted or removed before it. The object returned here stays the same, so
                ' holding the object is steadier than holding a position.
                Return Me.columncenter_Colombus
            End Get
        End Property
        
        Friend ReadOnly Property center_InsuranceInvoicePassengerNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_InsuranceInvoicePassengerName
            End Get
        End Property
        
        Friend ReadOnly Property center_FPinvoiceRealizeServiceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_FPinvoiceRealizeService
            End Get
        End Property
        
        Friend ReadOnly Property center_FPinvoiceNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_FPinvoiceNumber
            End Get
        End Property
        
        Friend ReadOnly Property center_FPinvoicePassangerColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_FPinvoicePassanger
            End Get
        End Property
        
        Friend ReadOnly Property center_FPinvoiceAirlineColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_FPinvoiceAirline
            End Get
        End Property
        
        Friend ReadOnly Property center_FPinvoiceRouteColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_FPinvoiceRoute
            End Get
        End Property
        
        Friend ReadOnly Property center_FPinvoiceAskColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_FPinvoiceAsk
            End Get
        End Property
        
        Friend ReadOnly Property center_DefaultBSPWithPositionNumberPretence_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_DefaultBSPWithPositionNumberPretence_UniId
            End Get
        End Property
        
        Friend ReadOnly Property center_InvoiceMustPrintColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_InvoiceMustPrint
            End Get
        End Property
        
        Friend ReadOnly Property center_FTInvoiceAirlineColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_FTInvoiceAirline
            End Get
        End Property
        
        Friend ReadOnly Property center_CustomerInteriorBeginColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_CustomerInteriorBegin
            End Get
        End Property
        
        Friend ReadOnly Property center_CustomerExteriorBeginColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_CustomerExteriorBegin
            End Get
        End Property
        
        Friend ReadOnly Property center_AdvanceInteriorBeginColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_AdvanceInteriorBegin
            End Get
        End Property
        
        Friend ReadOnly Property center_AdvanceExteriorBeginColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_AdvanceExteriorBegin
            End Get
        End Property
        
        Friend ReadOnly Property center_PaymentrequestInteriorBeginColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_PaymentrequestInteriorBegin
            End Get
        End Property
        
        Friend ReadOnly Property center_PaymentrequestExteriorBeginColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_PaymentrequestExteriorBegin
            End Get
        End Property
        
        Friend ReadOnly Property center_OppressInteriorBeginColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_OppressInteriorBegin
            End Get
        End Property
        
        Friend ReadOnly Property center_OppressExteriorBeginColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_OppressExteriorBegin
            End Get
        End Property
        
        Friend ReadOnly Property center_IsResdetDateOnVoucherColumn() As Global.System.Data.DataColumn
            Get
                ' For a String column, a MaxLength other than -1 makes longer assignments through
                ' a row throw ArgumentException. For columns of other types, MaxLength is ignored.
                Return Me.columncenter_IsResdetDateOnVoucher
            End Get
        End Property
        
        Friend ReadOnly Property center_XAirplusTextOnInvoiceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_XAirplusTextOnInvoice
            End Get
        End Property
        
        Friend ReadOnly Property center_RouteToCommentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_RouteToComment
            End Get
        End Property
        
        Friend ReadOnly Property center_EuromondialFromColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_EuromondialFrom
            End Get
        End Property
        
        Friend ReadOnly Property center_EuromondialEmailColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_EuromondialEmail
            End Get
        End Property
        
        Friend ReadOnly Property center_EuromondialSubjectColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_EuromondialSubject
            End Get
        End Property
        
        Friend ReadOnly Property center_VATDetailVisibleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_VATDetailVisible
            End Get
        End Property
        
        Friend ReadOnly Property center_ExitInvoiceIfHaveCashreceiptColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_ExitInvoiceIfHaveCashreceipt
            End Get
        End Property
        
        Friend ReadOnly Property center_DefaultRegistrationFeeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_DefaultRegistrationFee
            End Get
        End Property
        
        Friend ReadOnly Property center_DefaultHandlingFeeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_DefaultHandlingFee
            End Get
        End Property
        
        Friend ReadOnly Property center_SetTripDateFromFlightTicketColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_SetTripDateFromFlightTicket
            End Get
        End Property
        
        Friend ReadOnly Property center_DefaultStornoInsInvPaymode_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_DefaultStornoInsInvPaymode_UniId
            End Get
        End Property
        
        Friend ReadOnly Property center_UniqueVoucherPrintCountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_UniqueVoucherPrintCount
            End Get
        End Property
        
        Friend ReadOnly Property center_EInvoiceCerificateColumn() As Global.System.Data.DataColumn
            Get
                ' Setting Expression on this object turns the column into a computed column. Its
                ' cells can then no longer be assigned directly, and the expression may name only
                ' columns that exist in the table.
                Return Me.columncenter_EInvoiceCerificate
            End Get
        End Property
        
        Friend ReadOnly Property center_EInvoiceServerTimeoutColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_EInvoiceServerTimeout
            End Get
        End Property
        
        Friend ReadOnly Property center_EInvoiceEMailAccessColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_EInvoiceEMailAccess
            End Get
        End Property
        
        Friend ReadOnly Property center_ResClientOnOrderColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_ResClientOnOrder
            End Get
        End Property
        
        Friend ReadOnly Property center_ImportUser_TechIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_ImportUser_TechId
            End Get
        End Property
        
        Friend ReadOnly Property center_IsPassengerAddressOnOrderColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_IsPassengerAddressOnOrder
            End Get
        End Property
        
        Friend ReadOnly Property center_DeadlineDateDifferenceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_DeadlineDateDifference
            End Get
        End Property
        
        Friend ReadOnly Property center_ConnectionTimeoutColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_ConnectionTimeout
            End Get
        End Property
        
        Friend ReadOnly Property center_MaxAmountB2BColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_MaxAmountB2B
            End Get
        End Property
        
        Friend ReadOnly Property center_MaxAmountB2CColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_MaxAmountB2C
            End Get
        End Property
        
        Friend ReadOnly Property center_user_TechId_B2BColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_user_TechId_B2B
            End Get
        End Property
        
        Friend ReadOnly Property center_user_TechId_B2CColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_user_TechId_B2C
            End Get
        End Property
        
        Friend ReadOnly Property center_EInvoiceTestModeColumn() As Global.System.Data.DataColumn
            Get
                ' Caption is separate from ColumnName. Changing Caption on the returned object
                ' alters only the display text and leaves every lookup by name working.
                Return Me.columncenter_EInvoiceTestMode
            End Get
        End Property
        
        Friend ReadOnly Property center_ChangeAccentOnSuiteTicketColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_ChangeAccentOnSuiteTicket
            End Get
        End Property
        
        Friend ReadOnly Property center_EInvoiceCertificateKeyIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_EInvoiceCertificateKeyID
            End Get
        End Property
        
        Friend ReadOnly Property center_EInvoiceEmailSubjectColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_EInvoiceEmailSubject
            End Get
        End Property
        
        Friend ReadOnly Property center_EInvoiceTemplateIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_EInvoiceTemplateId
            End Get
        End Property
        
        Friend ReadOnly Property center_CommandTimeoutBackupColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_CommandTimeoutBackup
            End Get
        End Property
        
        Friend ReadOnly Property center_ProgramCommentOnContractColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_ProgramCommentOnContract
            End Get
        End Property
        
        Friend ReadOnly Property center_PassengerOnInvoiceCommentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_PassengerOnInvoiceComment
            End Get
        End Property
        
        Friend ReadOnly Property center_ShowAdvanceInvoicesOnCustomerInvoiceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_ShowAdvanceInvoicesOnCustomerInvoice
            End Get
        End Property
        
        Friend ReadOnly Property center_VoucherDoubleUniqueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_VoucherDoubleUnique
            End Get
        End Property
        
        Friend ReadOnly Property center_Realserv_NameChangableColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_Realserv_NameChangable
            End Get
        End Property
        
        Friend ReadOnly Property center_defaultcurrency_UniId_ApplyOnSeveralReservationColumn() As Global.System.Data.DataColumn
            Get
                ' The column's Table property points back to this table while the column belongs
                ' to it. Checking that property before indexing tells a caller whether the object
                ' can still be used with this table's rows.
                Return Me.columncenter_defaultcurrency_UniId_ApplyOnSeveralReservation
            End Get
        End Property
        
        Friend ReadOnly Property center_IsSupplierPretenceMustSetColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_IsSupplierPretenceMustSet
            End Get
        End Property
        
        Friend ReadOnly Property center_DisplayPaymentTimingOnContractColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_DisplayPaymentTimingOnContract
            End Get
        End Property
        
        Friend ReadOnly Property center_DisplayPaymentTimingOnConfirmationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_DisplayPaymentTimingOnConfirmation
            End Get
        End Property
        
        Friend ReadOnly Property center_ShowTranslineCommentOnContractColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_ShowTranslineCommentOnContract
            End Get
        End Property
        
        Friend ReadOnly Property center_ClientCodeIsManualColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_ClientCodeIsManual
            End Get
        End Property
        
        Friend ReadOnly Property center_EInvoiceEmailSubjectEnglishColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_EInvoiceEmailSubjectEnglish
            End Get
        End Property
        
        Friend ReadOnly Property center_EInvoiceTemplateIdEnglishColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_EInvoiceTemplateIdEnglish
            End Get
        End Property
        
        Friend ReadOnly Property center_EInvoiceLanguageCodeEnglishColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_EInvoiceLanguageCodeEnglish
            End Get
        End Property
        
        Friend ReadOnly Property center_fpservicefeerealserv_TechIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_fpservicefeerealserv_TechId
            End Get
        End Property
        
        ''' <summary>
        ''' Every accessor returns the live column of this one table instance. A copy of the table
        ''' made with Copy or Clone has its own column objects, and those must be taken from the
        ''' copy, not from this accessor.
        ''' </summary>
        Friend ReadOnly Property center_fptaxrealserv_TechIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_fptaxrealserv_TechId
            End Get
        End Property
        
        Friend ReadOnly Property center_FPTaxSeparateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_FPTaxSeparate
            End Get
        End Property
        
        Friend ReadOnly Property center_FPServiceFeeSeparateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_FPServiceFeeSeparate
            End Get
        End Property
        
        Friend ReadOnly Property center_ChangeTicketPriceAndTaxModifyColumn() As Global.System.Data.DataColumn
            Get
                ' This is the last column accessor before the row indexer. Each one only returns
                ' its field, so adding a column means declaring its field and accessor to match
                ' the column that the table actually holds.
                Return Me.columncenter_ChangeTicketPriceAndTaxModify
            End Get
        End Property
        
        ''' <summary>
        ''' This is the Default property, so a table can be indexed directly, as in table(0). The
        ''' index is a position in Rows and not a key, so positions shift whenever a row is removed.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As istCenterRow
            Get
                ' DataRowCollection throws IndexOutOfRangeException for a negative index or one
                ' not less than Rows.Count. On an empty table every index throws, including 0.
                Return CType(Me.Rows(index),istCenterRow)
            End Get
        End Property
        
        ''' <summary>
        ''' This only attaches a row; it creates nothing. The row has to come from this table's
        ''' NewRow and must not be attached yet.
        ''' </summary>
        Public Overloads Sub AddistCenterRow(ByVal row As istCenterRow)
            ' DataRowCollection.Add throws ArgumentNullException for Nothing. It throws
            ' ArgumentException for a row made by or already in another table, and also when the
            ' same row is added a second time.
            Me.Rows.Add(row)
        End Sub
    End Class
    
End Class
