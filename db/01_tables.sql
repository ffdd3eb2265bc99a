-- Tables of the database the code expects (one CREATE TABLE per batch); columns and types as the code uses them.

CREATE TABLE istAccomodation (
    accom_UniId int IDENTITY(1,1) PRIMARY KEY,
    accom_SysActive bit NULL DEFAULT 1,
    accom_client_TechId int NULL,
    accom_Code nvarchar(255) NULL,
    accom_Name nvarchar(255) NULL
)
GO

CREATE TABLE istAccomodationCont (
    accomcont_UniId int IDENTITY(1,1) PRIMARY KEY,
    accomcont_SysActive bit NULL DEFAULT 1,
    accomcont_accomroomtype_UniId int NULL,
    accomcont_Amount int NULL,
    accomcont_Booked int NULL DEFAULT 0,
    accomcont_Date datetime NULL,
    accomcont_DateGuarantee datetime NULL,
    accomcont_Deleted bit NULL DEFAULT 0,
    accomcont_Guarantee int NULL,
    accomcont_IsCont bit NULL,
    accomcont_IsRequest bit NULL
)
GO

CREATE TABLE istAccomodationRoomType (
    accomroomtype_UniId int IDENTITY(1,1) PRIMARY KEY,
    accomroomtype_accom_UniId int NULL,
    accomroomtype_Bed int NULL,
    accomroomtype_DateHandler bit NULL,
    accomroomtype_ExtraBed int NULL,
    accomroomtype_Name nvarchar(255) NULL
)
GO

CREATE TABLE istAgentJob (
    job_UniId int IDENTITY(1,1) PRIMARY KEY,
    job_Code nvarchar(20) NULL,
    job_LastRun datetime NULL
)
GO

CREATE TABLE istAirline (
    airline_UniId int IDENTITY(1,1) PRIMARY KEY,
    airline_SysActive bit NULL DEFAULT 1,
    airline_CRSCode nvarchar(255) NULL
)
GO

CREATE TABLE istAirport (
    airport_UniId int IDENTITY(1,1) PRIMARY KEY,
    airport_SysActive bit NULL DEFAULT 1,
    airport_city_UniId int NULL,
    airport_Code nvarchar(255) NULL,
    airport_Important bit NULL DEFAULT 0
)
GO

CREATE TABLE istBackupModel (
    backup_UniId int IDENTITY(1,1) PRIMARY KEY,
    backup_FileName nvarchar(200) NULL
)
GO

CREATE TABLE istBrokerageZone (
    brokzone_UniId int IDENTITY(1,1) PRIMARY KEY,
    brokzone_SysActive bit NULL DEFAULT 1,
    brokzone_brokzonename_UniId int NULL,
    brokzone_client_TechId int NULL,
    brokzone_Comission decimal(12,2) NULL
)
GO

CREATE TABLE istCashReceipt (
    cashrec_UniId int IDENTITY(1,1) PRIMARY KEY,
    cashrec_SysActive bit NULL DEFAULT 1,
    cashrec_BankReceiptDate datetime NULL,
    cashrec_BankReceiptNumber nvarchar(255) NULL,
    cashrec_cashreg_UniId int NULL,
    cashrec_curr_UniId int NULL,
    cashrec_Date datetime NULL,
    cashrec_insinv_UniId int NULL DEFAULT 0,
    cashrec_inv_UniId int NULL DEFAULT 0,
    cashrec_Name nvarchar(255) NULL,
    cashrec_Number nvarchar(255) NULL,
    cashrec_PriceBase decimal(12,2) NULL,
    cashrec_PriceSum decimal(12,2) NULL,
    cashrec_res_TechId int NULL,
    cashrec_Storno bit NULL DEFAULT 0,
    cashrec_supp_UniId int NULL DEFAULT 0,
    cashrec_tokentype_TechId int NULL
)
GO

CREATE TABLE istCashRegister (
    cashreg_UniId int IDENTITY(1,1) PRIMARY KEY,
    cashreg_cashregtype_UniId int NULL,
    cashreg_InOut bit NULL
)
GO

CREATE TABLE istCatalog (
    catalog_UniId int IDENTITY(1,1) PRIMARY KEY,
    catalog_Code nvarchar(255) NULL
)
GO

CREATE TABLE istCenter (
    center_UniId int IDENTITY(1,1) PRIMARY KEY,
    center_TechId int NULL,
    center_SysActive bit NULL DEFAULT 1,
    center_Accompic_Url nvarchar(255) NULL,
    center_Address nvarchar(255) NULL,
    center_AdvanceExteriorBegin int NULL,
    center_AdvanceInteriorBegin int NULL,
    center_AtlasDaily bit NULL,
    center_AtlasEmail nvarchar(255) NULL,
    center_AtlasFrom nvarchar(255) NULL,
    center_AtlasMonthly bit NULL,
    center_AtlasSubject nvarchar(255) NULL,
    center_BillAddress nvarchar(255) NULL,
    center_BillCity nvarchar(255) NULL,
    center_BillPostCode nvarchar(255) NULL,
    center_bookkeeper_UniId int NULL,
    center_BookKeepingMarkDelivered bit NULL,
    center_BottomMargin int NULL,
    center_CancelFee decimal(18,2) NULL,
    center_CashReceiptandInvoice bit NULL,
    center_CashReceiptNumberYearly bit NULL,
    center_ChangeAccentOnSuiteTicket bit NULL,
    center_ChangeTicketPriceAndTaxModify bit NULL,
    center_CheckonInvoice bit NULL,
    center_CheckSupplierNumber bit NULL,
    center_City nvarchar(255) NULL,
    center_ClientCodeIsManual bit NULL,
    center_ClientCodeIsNumber bit NULL,
    center_Collateral nvarchar(1000) NULL,
    center_Colombus bit NULL,
    center_ColombusFolder nvarchar(255) NULL,
    center_CommandTimeoutBackup int NULL,
    center_CompanyLogo varbinary(max) NULL,
    center_ConnectionTimeout int NULL,
    center_Country nvarchar(255) NULL,
    center_CRSFilePath nvarchar(255) NULL,
    center_CurrencyEnabled bit NULL,
    center_CurrencyRateImport bit NULL,
    center_CustomerExteriorBegin int NULL,
    center_CustomerInteriorBegin int NULL,
    center_Date datetime NULL,
    center_DeadlineDateDifference int NULL,
    center_Default_realserv_TechId int NULL,
    center_DefaultBSPPretence_UniId int NULL,
    center_DefaultBSPWithPositionNumberPretence_UniId int NULL,
    center_defaultcurrency_UniId int NULL,
    center_defaultcurrency_UniId_ApplyOnSeveralReservation bit NULL,
    center_DefaultFT_office_TechId int NULL,
    center_DefaultHandlingFee decimal(18,2) NULL,
    center_DefaultRegistrationFee decimal(18,2) NULL,
    center_DefaultStornoInsInvPaymode_UniId int NULL,
    center_DefaultSupplierCurrency_UniId int NULL,
    center_DetailedAdvanceInvoice bit NULL,
    center_DetailedInvoice bit NULL,
    center_DisplayPaymentTimingOnConfirmation bit NULL,
    center_DisplayPaymentTimingOnContract bit NULL,
    center_DutyNumber nvarchar(255) NULL,
    center_EInvoiceCerificate varbinary(max) NULL,
    center_EInvoiceCertificateKeyID nvarchar(255) NULL,
    center_EInvoiceEMailAccess nvarchar(255) NULL,
    center_EInvoiceEmailSubject nvarchar(255) NULL,
    center_EInvoiceEmailSubjectEnglish nvarchar(255) NULL,
    center_EInvoiceLanguageCodeEnglish nvarchar(255) NULL,
    center_EInvoiceServerTimeout int NULL,
    center_EInvoiceTemplateId int NULL,
    center_EInvoiceTemplateIdEnglish int NULL,
    center_EInvoiceTestMode bit NULL,
    center_Email nvarchar(255) NULL,
    center_EuromondialEmail nvarchar(255) NULL,
    center_EuromondialFrom nvarchar(255) NULL,
    center_EuromondialSubject nvarchar(255) NULL,
    center_EUTaxNumber nvarchar(255) NULL,
    center_EventLogMonth int NULL,
    center_ExitInvoiceIfHaveCashreceipt bit NULL,
    center_Fax nvarchar(255) NULL,
    center_FinancialClose bit NULL,
    center_FinancialCloseDate datetime NULL,
    center_FlightTicketImport bit NULL,
    center_FlightTicketInvoicing bit NULL,
    center_FPinvoiceAirline bit NULL,
    center_FPinvoiceAsk bit NULL,
    center_FPinvoiceNumber bit NULL,
    center_FPinvoicePassanger bit NULL,
    center_FPinvoiceRealizeService bit NULL,
    center_FPinvoiceRoute bit NULL,
    center_fprealserv_TechId int NULL,
    center_fpservicefeerealserv_TechId int NULL,
    center_FPServiceFeeSeparate bit NULL,
    center_fptaxrealserv_TechId int NULL,
    center_FPTaxSeparate bit NULL,
    center_ftdiscountrealserv_TechId int NULL,
    center_FTDiscountSeparate bit NULL,
    center_FTDiscountToPrice bit NULL,
    center_fthandlingfeerealserv_TechId int NULL,
    center_FTInvoiceAirline bit NULL,
    center_FTinvoiceAsk bit NULL,
    center_FTInvoiceComment bit NULL,
    center_FTinvoiceNumber bit NULL,
    center_FTinvoicePassanger bit NULL,
    center_FTinvoicePretence bit NULL,
    center_FTinvoiceRealizeService bit NULL,
    center_FTInvoiceRoute bit NULL,
    center_ftpricerealserv_TechId int NULL,
    center_ftregfeerealserv_TechId int NULL,
    center_FTRegFeeSeparate bit NULL,
    center_FTRegFeeToPrice bit NULL,
    center_FTRegFeeToTAX bit NULL,
    center_fttaxrealserv_TechId int NULL,
    center_GeneralProfit decimal(18,2) NULL,
    center_GenerateAdvanceInvoice bit NULL,
    center_GenerateDays tinyint NULL,
    center_GenerateInvoice bit NULL,
    center_GenerateInvoiceWithBrokerage bit NULL,
    center_ImportUser_TechId int NULL,
    center_IndividualCatalogCode nvarchar(255) NULL,
    center_InsuranceInvoiceCopy int NULL,
    center_InsuranceInvoicePassengerName bit NULL,
    center_InsuranceSending bit NULL,
    center_inv_PriceIsZero bit NULL,
    center_InvoiceAdvance bit NULL,
    center_InvoiceandCashReceipt bit NULL,
    center_InvoiceCheckFulFilment bit NULL,
    center_InvoiceClientTransfer bit NULL,
    center_InvoiceCopy int NULL,
    center_InvoiceDeadLine int NULL,
    center_InvoiceInHeader bit NULL,
    center_InvoiceMargin bit NULL,
    center_InvoiceMustPrint bit NULL,
    center_InvoiceNumberYearly bit NULL,
    center_InvoiceOppress bit NULL,
    center_InvoicePaymentrequest bit NULL,
    center_InvoiceRequired bit NULL,
    center_InvoiceWithoutInsurance bit NULL,
    center_IsPassengerAddressOnOrder bit NULL,
    center_IsResdetDateOnVoucher bit NULL,
    center_IsSupplierPretenceMustSet bit NULL,
    center_LeftMargin int NULL,
    center_Licence nvarchar(255) NULL,
    center_Lock bit NULL,
    center_ManualCashRegister bit NULL,
    center_MaxAmountB2B int NULL,
    center_MaxAmountB2C int NULL,
    center_MediaOnReports bit NULL,
    center_Mitenia_UniId int NULL,
    center_ModifyFee decimal(18,2) NULL,
    center_ModulesCode int NULL,
    center_NALogin varbinary(max) NULL,
    center_Name nvarchar(50) NULL,
    center_NAPassword varbinary(max) NULL,
    center_NonPackageWithGeneralProfit bit NULL,
    center_NUraIP nvarchar(255) NULL,
    center_office_TechId_Colombus int NULL,
    center_OppressExteriorBegin int NULL,
    center_OppressInteriorBegin int NULL,
    center_PackageDiscount tinyint NULL,
    center_PackageWithGeneralProfit bit NULL,
    center_PaqReqUseContractPrice bit NULL,
    center_PassengerOnInvoiceComment bit NULL,
    center_PaymentDeadlineText nvarchar(1000) NULL,
    center_PaymentrequestExteriorBegin int NULL,
    center_PaymentrequestInteriorBegin int NULL,
    center_PaypromptTextOnReservation bit NULL,
    center_PaySupplierAfterConfirmed bit NULL,
    center_PdfFilesPath nvarchar(255) NULL,
    center_PostCode nvarchar(255) NULL,
    center_ProgramCommentOnContract bit NULL,
    center_ProxyHost nvarchar(255) NULL,
    center_ProxyLogin nvarchar(255) NULL,
    center_ProxyPassword nvarchar(255) NULL,
    center_ProxyPort int NULL,
    center_Realserv_NameChangable bit NULL,
    center_ReceiptRequired bit NULL,
    center_ResClientOnOrder bit NULL,
    center_ReservationConditional int NULL,
    center_ReservationDeadline int NULL,
    center_ReservationMaxLength int NULL,
    center_ReservationMustInsured bit NULL,
    center_ReservationRetro bit NULL,
    center_ReservationStornoInvoice bit NULL,
    center_ReservationStornoInvoiceAdvance bit NULL,
    center_RightMargin int NULL,
    center_RouteToComment bit NULL,
    center_ServiceCommentOnContract bit NULL,
    center_SetTripDateFromFlightTicket bit NULL,
    center_ShortName nvarchar(255) NULL,
    center_ShowAdvanceInvoicesOnCustomerInvoice bit NULL,
    center_ShowMite bit NULL,
    center_ShowPaymentInvoice bit NULL,
    center_ShowTranslineCommentOnContract bit NULL,
    center_SMTPHost nvarchar(255) NULL,
    center_SMTPPassword nvarchar(255) NULL,
    center_SMTPPort int NULL,
    center_SMTPUser nvarchar(255) NULL,
    center_StornoAdd bit NULL,
    center_StornoAddReq bit NULL,
    center_StornoDateFrom datetime NULL,
    center_StornoDays smallint NULL,
    center_StornoFee decimal(18,2) NULL,
    center_StornoInc bit NULL,
    center_StornoInvoiceOnResMod bit NULL,
    center_StornoMustPrint bit NULL,
    center_StornoNone bit NULL,
    center_TaxNumber nvarchar(255) NULL,
    center_Telephone nvarchar(255) NULL,
    center_Ticket bit NULL,
    center_TokenCode bit NULL,
    center_tokeninvtype_UniId int NULL,
    center_tokenstat_UniId_OnInvoice int NULL,
    center_tokenstat_UniId_OnReceipt int NULL,
    center_TopMargin int NULL,
    center_trag_UniId int NULL,
    center_TransDayDiff int NULL,
    center_UniqueConfirmation bit NULL,
    center_UniqueOrder bit NULL,
    center_UniqueOrderForm bit NULL,
    center_UniqueRequest bit NULL,
    center_UniqueVoucher bit NULL,
    center_UniqueVoucherPrintCount int NULL,
    center_UpdateDir nvarchar(255) NULL,
    center_UseCorrectionInvoice bit NULL,
    center_UsePartnerBookingCode bit NULL,
    center_user_TechId_B2B int NULL,
    center_user_TechId_B2C int NULL,
    center_user_TechId_Colombus int NULL,
    center_VATDetailVisible bit NULL,
    center_VersionBuild tinyint NULL,
    center_VersionMajor tinyint NULL,
    center_VersionMinor tinyint NULL,
    center_Voucher bit NULL,
    center_VoucherDouble bit NULL,
    center_VoucherDoubleUnique bit NULL,
    center_Web nvarchar(255) NULL,
    center_XAirplusTextOnInvoice nvarchar(1000) NULL,
    center_MNBUrl nvarchar(255) NULL
)
GO

CREATE TABLE istCenterAgent (
    centerAgent_UniId int IDENTITY(1,1) PRIMARY KEY,
    centerAgent_LastagentCycle datetime NULL DEFAULT GETDATE()
)
GO

CREATE TABLE istCenterColombusConfig (
    centercolombus_UniId int IDENTITY(1,1) PRIMARY KEY,
    centercolombus_center_UniId int NULL
)
GO

CREATE TABLE istCenterConfig (
    centerconf_UniId int IDENTITY(1,1) PRIMARY KEY,
    centerconf_SysActive bit NULL DEFAULT 1,
    centerconf_CycleTimer int NULL,
    centerconf_CycleUpdate bit NULL DEFAULT 0,
    centerconf_MiteniaPubKey nvarchar(max) NULL,
    centerconf_ModuleCode int NULL,
    centerconf_UdpUpdate bit NULL
)
GO

CREATE TABLE istCenterInsuranceSending (
    centerinssend_UniId int IDENTITY(1,1) PRIMARY KEY,
    centerinssend_center_UniId int NULL
)
GO

CREATE TABLE istCity (
    city_UniId int IDENTITY(1,1) PRIMARY KEY,
    city_SysActive bit NULL DEFAULT 1,
    city_Hungarian bit NULL,
    city_Name nvarchar(255) NULL,
    city_PostCode nvarchar(255) NULL,
    city_region_UniId int NULL
)
GO

CREATE TABLE istClient (
    client_UniId int IDENTITY(1,1) PRIMARY KEY,
    client_TechId int NULL,
    client_SysActive bit NULL DEFAULT 1,
    client_Name nvarchar(255) NULL,
    client_Organizer bit NULL,
    client_PCC nvarchar(255) NULL,
    client_Reseller bit NULL,
    client_trag_UniId int NULL
)
GO

CREATE TABLE istCountry (
    country_UniId int IDENTITY(1,1) PRIMARY KEY,
    country_SysActive bit NULL DEFAULT 1,
    country_Code nvarchar(255) NULL
)
GO

CREATE TABLE istCurrency (
    curr_UniId int IDENTITY(1,1) PRIMARY KEY,
    curr_SysActive bit NULL DEFAULT 1,
    curr_Name nvarchar(255) NULL
)
GO

CREATE TABLE istCurrencyRate (
    currrate_UniId int IDENTITY(1,1) PRIMARY KEY,
    currrate_SysActive bit NULL DEFAULT 1,
    currrate_Amount decimal(18,4) NULL,
    currrate_curr_UniId int NULL,
    currrate_Date datetime NULL,
    currrate_Rate decimal(18,4) NULL
)
GO

CREATE TABLE istEventLog (
    eventlog_UniId int IDENTITY(1,1) PRIMARY KEY,
    eventlog_eventtype_UniId int NULL,
    eventlog_Form nvarchar(255) NULL,
    eventlog_office_TechId int NULL,
    eventlog_Param1 nvarchar(200) NULL,
    eventlog_Param2 nvarchar(200) NULL,
    eventlog_Param3 nvarchar(200) NULL,
    eventlog_Param4 nvarchar(200) NULL,
    eventlog_user_TechId int NULL
)
GO

CREATE TABLE istFapadTicket (
    fp_UniId int IDENTITY(1,1) PRIMARY KEY,
    fp_SysActive bit NULL DEFAULT 1,
    fp_airline_UniId int NULL,
    fp_Approve nvarchar(20) NULL,
    fp_Auth nvarchar(20) NULL,
    fp_BookDate datetime NULL,
    fp_BookerAddress nvarchar(50) NULL,
    fp_BookerCell nvarchar(20) NULL,
    fp_BookerCity nvarchar(30) NULL,
    fp_BookerEmail nvarchar(30) NULL,
    fp_BookerFax nvarchar(20) NULL,
    fp_BookerName nvarchar(50) NULL,
    fp_BookerPhone nvarchar(20) NULL,
    fp_BookerZip nvarchar(10) NULL,
    fp_Comment nvarchar(1000) NULL,
    fp_curr_UniId int NULL,
    fp_curr_UniId_Foreign int NULL,
    fp_ElectronicTicket bit NULL,
    fp_ExtraFare decimal(12,2) NULL,
    fp_ForeignGTotal decimal(12,2) NULL,
    fp_GTotal decimal(12,2) NULL,
    fp_ImportDate datetime NULL,
    fp_InvoiceAddress nvarchar(50) NULL,
    fp_InvoiceBill bit NULL,
    fp_InvoiceCell nvarchar(20) NULL,
    fp_InvoiceCity nvarchar(30) NULL,
    fp_InvoiceFax nvarchar(20) NULL,
    fp_InvoiceName nvarchar(50) NULL,
    fp_InvoicePhone nvarchar(20) NULL,
    fp_InvoiceZip nvarchar(10) NULL,
    fp_LCC nvarchar(20) NULL,
    fp_LTkDay datetime NULL,
    fp_NotInvoice bit NULL,
    fp_office_TechId int NULL,
    fp_paymode_UniId int NULL,
    fp_RecordLocator nvarchar(20) NULL,
    fp_Reference nvarchar(20) NULL,
    fp_Route nvarchar(200) NULL,
    fp_Segments int NULL,
    fp_ServiceFee decimal(12,2) NULL,
    fp_TAX decimal(12,2) NULL,
    fp_TrId nvarchar(30) NULL,
    fp_Way bit NULL
)
GO

CREATE TABLE istFapadTicketFare (
    fpfare_UniId int IDENTITY(1,1) PRIMARY KEY,
    fpfare_BaseFare decimal(12,2) NULL,
    fpfare_DFare decimal(12,2) NULL,
    fpfare_ExtraFare decimal(12,2) NULL,
    fpfare_fp_UniId int NULL,
    fpfare_Num tinyint NULL,
    fpfare_ServiceFee decimal(12,2) NULL,
    fpfare_Tax decimal(12,2) NULL,
    fpfare_Total decimal(12,2) NULL,
    fpfare_Type nvarchar(1) NULL
)
GO

CREATE TABLE istFapadTicketPassenger (
    fppass_UniId int IDENTITY(1,1) PRIMARY KEY,
    fppass_BirthDate datetime NULL,
    fppass_fp_UniId int NULL,
    fppass_mister_UniId int NULL,
    fppass_Name nvarchar(50) NULL,
    fppass_PasspCountry nvarchar(20) NULL,
    fppass_PasspNation nvarchar(20) NULL,
    fppass_PasspNum nvarchar(12) NULL,
    fppass_PasspType nvarchar(10) NULL,
    fppass_PasspValid datetime NULL,
    fppass_Type nvarchar(1) NULL
)
GO

CREATE TABLE istFapadTicketSegment (
    fpseg_UniId int IDENTITY(1,1) PRIMARY KEY,
    fpseg_airline_UniId int NULL,
    fpseg_arrivalairport_UniId int NULL,
    fpseg_ArrivalDate datetime NULL,
    fpseg_ArrivalTerminal nvarchar(10) NULL,
    fpseg_Class nvarchar(1) NULL,
    fpseg_Date datetime NULL,
    fpseg_departureairport_UniId int NULL,
    fpseg_DepartureDate datetime NULL,
    fpseg_DepartureTerminal nvarchar(10) NULL,
    fpseg_fp_UniId int NULL,
    fpseg_Plane nvarchar(20) NULL,
    fpseg_Stops smallint NULL
)
GO

CREATE TABLE istFlightTicket (
    ft_UniId int IDENTITY(1,1) PRIMARY KEY,
    ft_SysActive bit NULL DEFAULT 1,
    ft_airlines_UniId int NULL,
    ft_bookingoffice_TechId int NULL,
    ft_bookinguser_TechId int NULL,
    ft_CarrierFee decimal(12,2) NULL,
    ft_cashrecdet_TechId int NULL,
    ft_class_UniId int NULL,
    ft_client_TechId int NULL,
    ft_Comment nvarchar(1000) NULL,
    ft_ConnectingNumber nvarchar(255) NULL,
    ft_crs_UniId int NULL,
    ft_curr_UniId int NULL,
    ft_DepartureDate datetime NULL,
    ft_destcountry_UniId int NULL,
    ft_Discount decimal(12,2) NULL,
    ft_Discount2 decimal(12,2) NULL,
    ft_DiscountPercent decimal(12,2) NULL,
    ft_Distance int NULL,
    ft_EInvoiceMail nvarchar(255) NULL,
    ft_ElectronicTicket bit NULL,
    ft_ExchangeNumber nvarchar(255) NULL,
    ft_ExchangeType nvarchar(1) NULL,
    ft_FreeText nvarchar(1000) NULL,
    ft_GlobalFares bit NULL,
    ft_GroupName nvarchar(255) NULL,
    ft_HandlingFee decimal(12,2) NULL,
    ft_ImportDate datetime NULL,
    ft_ImportFile nvarchar(255) NULL,
    ft_inv_UniId int NULL DEFAULT 0,
    ft_InvoiceAddress nvarchar(255) NULL,
    ft_InvoiceCity nvarchar(255) NULL,
    ft_InvoiceName nvarchar(255) NULL,
    ft_InvoiceZip nvarchar(255) NULL,
    ft_MakeOutDate datetime NULL,
    ft_ManualPricing bit NULL,
    ft_MISRC nvarchar(255) NULL,
    ft_NotInvoice bit NULL,
    ft_Number nvarchar(50) NULL,
    ft_office_TechId int NULL,
    ft_PassangerName nvarchar(255) NULL,
    ft_PassangerType nvarchar(1) NULL,
    ft_paymode_UniId int NULL,
    ft_PositionNumber nvarchar(255) NULL,
    ft_Price decimal(12,2) NULL,
    ft_PriceExtra decimal(12,2) NULL,
    ft_PriceHUF decimal(12,2) NULL,
    ft_RecordLocator nvarchar(255) NULL,
    ft_RegistrationFee decimal(12,2) NULL,
    ft_Route nvarchar(200) NULL,
    ft_Segments int NULL,
    ft_STP bit NULL,
    ft_Tax decimal(12,2) NULL,
    ft_TAXExtra decimal(12,2) NULL,
    ft_TourCode nvarchar(255) NULL,
    ft_TransactionNumber nvarchar(255) NULL,
    ft_Type nvarchar(1) NULL,
    ft_user_TechId int NULL
)
GO

CREATE TABLE istFlightTicketPayment (
    ftpay_UniId int IDENTITY(1,1) PRIMARY KEY,
    ftpay_ft_UniId int NULL,
    ftpay_paymode_UniId int NULL,
    ftpay_Amount decimal(12,2) NULL,
    ftpay_CardType nvarchar(20) NULL,
    ftpay_CardNumber nvarchar(30) NULL,
    ftpay_CardExpiry datetime NULL,
    ftpay_ApprovalCode nvarchar(20) NULL
)
GO

CREATE TABLE istFlightTicketSegments (
    ftseg_UniId int IDENTITY(1,1) PRIMARY KEY,
    ftseg_ft_UniId int NULL,
    ftseg_Segment int NULL,
    ftseg_airport_UniId_From int NULL,
    ftseg_airport_UniId_To int NULL,
    ftseg_Class nvarchar(10) NULL,
    ftseg_FlightMinutes int NULL,
    ftseg_Airline nvarchar(10) NULL,
    ftseg_DepartureDate datetime NULL,
    ftseg_FareBasis nvarchar(20) NULL,
    ftseg_Plane nvarchar(20) NULL,
    ftseg_FlightNumber nvarchar(10) NULL,
    ftseg_Baggage nvarchar(10) NULL
)
GO

CREATE TABLE istFlightTicketTax (
    fttax_UniId int IDENTITY(1,1) PRIMARY KEY,
    fttax_Amount decimal(12,2) NULL,
    fttax_ft_UniId int NULL,
    fttax_Type nvarchar(10) NULL
)
GO

CREATE TABLE istGroup (
    group_UniId int IDENTITY(1,1) PRIMARY KEY
)
GO

CREATE TABLE istGroupRule (
    grouprule_UniId int IDENTITY(1,1) PRIMARY KEY,
    grouprule_group_UniId int NULL,
    grouprule_rule_UniId int NULL
)
GO

CREATE TABLE istHeadCount (
    headcount_UniId int IDENTITY(1,1) PRIMARY KEY,
    headcount_Free int NULL,
    headcount_Name nvarchar(255) NULL
)
GO

CREATE TABLE istHeadCountCont (
    headcont_UniId int IDENTITY(1,1) PRIMARY KEY,
    headcont_DateFrom datetime NULL,
    headcont_DateTo datetime NULL,
    headcont_headcount_UniId int NULL
)
GO

CREATE TABLE istImportedReservationXML (
    impresxml_UniId int IDENTITY(1,1) PRIMARY KEY,
    impresxml_res_TechId int NULL,
    impresxml_String nvarchar(max) NULL
)
GO

CREATE TABLE istInsuranceAddition (
    insadd_UniId int IDENTITY(1,1) PRIMARY KEY,
    insadd_Child bit NULL,
    insadd_Eu bit NULL,
    insadd_Junior bit NULL
)
GO

CREATE TABLE istInsuranceAdditionDetail (
    insadddet_UniId int IDENTITY(1,1) PRIMARY KEY,
    insadddet_ins_UniId int NULL,
    insadddet_insadd_UniId int NULL,
    insadddet_Price decimal(12,2) NULL
)
GO

CREATE TABLE istInsuranceCardRange (
    inscardrange_UniId int IDENTITY(1,1) PRIMARY KEY,
    inscardrange_SysActive bit NULL DEFAULT 1,
    inscardrange_DateFrom datetime NULL,
    inscardrange_DateTo datetime NULL,
    inscardrange_insco_TechId int NULL
)
GO

CREATE TABLE istInsuranceCompany (
    insco_UniId int IDENTITY(1,1) PRIMARY KEY,
    insco_TechId int NULL,
    insco_SysActive bit NULL DEFAULT 1,
    insco_CompanyName nvarchar(255) NULL,
    insco_Name nvarchar(255) NULL
)
GO

CREATE TABLE istInsuranceDetail (
    insdet_UniId int IDENTITY(1,1) PRIMARY KEY,
    insdet_Address nvarchar(255) NULL,
    insdet_City nvarchar(255) NULL,
    insdet_DateOfBirth datetime NULL,
    insdet_ins_UniId int NULL,
    insdet_Name nvarchar(255) NULL,
    insdet_pass_TechId int NULL,
    insdet_PassportNumber nvarchar(255) NULL,
    insdet_PostCode nvarchar(255) NULL
)
GO

CREATE TABLE istInsuranceInvoice (
    insinv_UniId int IDENTITY(1,1) PRIMARY KEY,
    insinv_curr_UniId int NULL,
    insinv_Name nvarchar(255) NULL,
    insinv_Number nvarchar(255) NULL,
    insinv_payment_UniId int NULL,
    insinv_Price decimal(12,2) NULL,
    insinv_res_TechId int NULL
)
GO

CREATE TABLE istInsurancePolicy (
    ins_UniId int IDENTITY(1,1) PRIMARY KEY,
    ins_SysActive bit NULL DEFAULT 1,
    ins_Date datetime NULL,
    ins_DateFrom datetime NULL,
    ins_DateTo datetime NULL,
    ins_GeoDateFrom datetime NULL,
    ins_GeoDateTo datetime NULL,
    ins_insprod_UniId int NULL,
    ins_Number nvarchar(255) NULL,
    ins_office_TechId int NULL,
    ins_PaybackNumber nvarchar(255) NULL,
    ins_Price decimal(12,2) NULL,
    ins_PriceBase decimal(12,2) NULL,
    ins_Storno bit NULL DEFAULT 0
)
GO

CREATE TABLE istInsuranceProduct (
    insprod_UniId int IDENTITY(1,1) PRIMARY KEY,
    insprod_SysActive bit NULL DEFAULT 1,
    insprod_DeliveryCode nvarchar(255) NULL,
    insprod_insco_TechId int NULL,
    insprod_Name nvarchar(255) NULL
)
GO

CREATE TABLE istInvoice (
    inv_UniId int IDENTITY(1,1) PRIMARY KEY,
    inv_center_UniId int NULL,
    inv_CommentFooter nvarchar(1000) NULL,
    inv_CommentHeader nvarchar(1000) NULL,
    inv_curr_UniId int NULL,
    inv_Delivered bit NULL,
    inv_DeliveredDate datetime NULL,
    inv_FulFilmentDate datetime NULL,
    inv_Generated bit NULL,
    inv_inv_UniId_Advance int NULL DEFAULT 0,
    inv_inv_UniId_Correction int NULL DEFAULT 0,
    inv_inv_UniId_Storno int NULL DEFAULT 0,
    inv_invtype_UniId int NULL,
    inv_MakeOutDate datetime NULL,
    inv_Name nvarchar(255) NULL,
    inv_Number nvarchar(255) NULL,
    inv_office_UniId int NULL,
    inv_paymode_UniId int NULL,
    inv_PositionNumber nvarchar(255) NULL,
    inv_Premium bit NULL DEFAULT 0,
    inv_Price decimal(12,2) NULL,
    inv_PriceHUF decimal(12,2) NULL,
    inv_PrintCount int NULL,
    inv_Printed bit NULL,
    inv_Report varbinary(max) NULL,
    inv_res_TechId int NULL,
    inv_StornoDate datetime NULL,
    inv_user_UniId int NULL
)
GO

CREATE TABLE istInvoiceDetail (
    invdet_UniId int IDENTITY(1,1) PRIMARY KEY,
    invdet_Amount decimal(12,2) NULL,
    invdet_ft_UniId int NULL,
    invdet_GrossPrice decimal(12,2) NULL,
    invdet_GrossPriceHUF decimal(12,2) NULL,
    invdet_inv_UniId int NULL,
    invdet_Name nvarchar(1000) NULL,
    invdet_NetPrice decimal(12,2) NULL,
    invdet_NetPriceHUF decimal(12,2) NULL,
    invdet_realserv_UniId int NULL,
    invdet_stock_UniId int NULL,
    invdet_vat_UniId int NULL
)
GO

CREATE TABLE istInvoiceType (
    invtype_UniId int IDENTITY(1,1) PRIMARY KEY,
    invtype_Name nvarchar(255) NULL
)
GO

CREATE TABLE istInvoiceVAT (
    invvat_UniId int IDENTITY(1,1) PRIMARY KEY,
    invvat_inv_UniId int NULL,
    invvat_NetPrice decimal(12,2) NULL,
    invvat_vat_UniId int NULL,
    invvat_VATPrice decimal(12,2) NULL
)
GO

CREATE TABLE istLanguage (
    lang_UniId int IDENTITY(1,1) PRIMARY KEY,
    lang_SysActive bit NULL DEFAULT 1,
    lang_Name nvarchar(255) NULL
)
GO

CREATE TABLE istMessage (
    mess_UniId int IDENTITY(1,1) PRIMARY KEY,
    mess_Form nvarchar(255) NULL,
    mess_NameENG nvarchar(1000) NULL,
    mess_NameGER nvarchar(1000) NULL,
    mess_NameHUN nvarchar(1000) NULL
)
GO

CREATE TABLE istMister (
    mist_UniId int IDENTITY(1,1) PRIMARY KEY,
    mist_SysActive bit NULL DEFAULT 1,
    mist_Name nvarchar(255) NULL
)
GO

CREATE TABLE istMiteniaSynchronize (
    misync_UniId int IDENTITY(1,1) PRIMARY KEY,
    misync_Table nvarchar(100) NULL,
    misync_LastStart datetime NULL DEFAULT GETDATE(),
    misync_LastSuccess datetime NULL,
    misync_LastResult bit NULL
)
GO

CREATE TABLE istOffice (
    office_UniId int IDENTITY(1,1) PRIMARY KEY,
    office_TechId int NULL,
    office_SysActive bit NULL DEFAULT 1,
    office_Address nvarchar(255) NULL,
    office_AmadeusCode nvarchar(255) NULL,
    office_AtlasCode nvarchar(255) NULL,
    office_BCCEmail nvarchar(255) NULL,
    office_BCCEmailAsSender bit NULL DEFAULT 0,
    office_City nvarchar(255) NULL,
    office_Email nvarchar(255) NULL,
    office_EuromondialCode nvarchar(255) NULL,
    office_Name nvarchar(255) NULL,
    office_PCC nvarchar(255) NULL,
    office_PostCode nvarchar(255) NULL,
    office_trag_UniId int NULL
)
GO

CREATE TABLE istPaymode (
    paymode_UniId int IDENTITY(1,1) PRIMARY KEY,
    paymode_Name nvarchar(50) NULL
)
GO

CREATE TABLE istPositionNumberOption (
    posnumop_UniId int IDENTITY(1,1) PRIMARY KEY,
    posnumop_SysActive bit NULL DEFAULT 1,
    posnumop_Name nvarchar(255) NULL,
    posnumop_Number int NULL,
    posnumop_Value bit NULL DEFAULT 1
)
GO

CREATE TABLE istPretence (
    pretence_UniId int IDENTITY(1,1) PRIMARY KEY,
    pretence_TechId int NULL,
    pretence_Name nvarchar(255) NULL,
    pretence_pretencetype_UniId int NULL
)
GO

CREATE TABLE istProgram (
    prog_UniId int IDENTITY(1,1) PRIMARY KEY,
    prog_SysActive bit NULL DEFAULT 1,
    prog_catalog_UniId int NULL,
    prog_Code nvarchar(255) NULL,
    prog_Name nvarchar(255) NULL
)
GO

CREATE TABLE istProgramService (
    progserv_UniId int IDENTITY(1,1) PRIMARY KEY,
    progserv_accom_UniId int NULL,
    progserv_client_TechId int NULL,
    progserv_Group nvarchar(255) NULL,
    progserv_headcount_UniId int NULL,
    progserv_Insured bit NULL,
    progserv_Invoiceable bit NULL,
    progserv_Name nvarchar(255) NULL,
    progserv_NonGroup nvarchar(255) NULL,
    progserv_prog_UniId int NULL,
    progserv_realizeservice_TechId int NULL,
    progserv_Required bit NULL,
    progserv_servtype_UniId int NULL,
    progserv_SubGroup nvarchar(255) NULL,
    progserv_supply_UniId int NULL,
    progserv_transgroup_UniId int NULL
)
GO

CREATE TABLE istRegion (
    region_UniId int IDENTITY(1,1) PRIMARY KEY,
    region_country_UniId int NULL
)
GO

CREATE TABLE istReservation (
    res_UniId int IDENTITY(1,1) PRIMARY KEY,
    res_TechId int NULL,
    res_SysActive bit NULL DEFAULT 1,
    res_Accomodation nvarchar(150) NULL,
    res_admin_TechId int NULL,
    res_Adult tinyint NULL,
    res_BookingDate datetime NULL,
    res_Brokerage decimal(12,2) NULL,
    res_catalog_UniId int NULL,
    res_Child tinyint NULL,
    res_client_TechId int NULL,
    res_client_TechId_Sales int NULL,
    res_client_TechId_TourOperator int NULL,
    res_ClientAddress nvarchar(100) NULL,
    res_ClientCity nvarchar(50) NULL,
    res_ClientCountry_UniId int NULL,
    res_ClientEInvoiceMail nvarchar(200) NULL,
    res_ClientFax nvarchar(20) NULL,
    res_ClientMail nvarchar(100) NULL,
    res_ClientMobile nvarchar(20) NULL,
    res_ClientName nvarchar(50) NULL,
    res_ClientPhone nvarchar(20) NULL,
    res_ClientPostCode nvarchar(8) NULL,
    res_Comment nvarchar(2000) NULL,
    res_ConditionalDate datetime NULL,
    res_ConfirmationPrinted bit NULL,
    res_ContractPrinted bit NULL,
    res_curr_UniId int NULL,
    res_DateFrom datetime NULL,
    res_DateTo datetime NULL,
    res_DeadlineDate datetime NULL,
    res_Discount decimal(12,2) NULL,
    res_Infant tinyint NULL,
    res_Margin decimal(12,2) NULL,
    res_media_UniId int NULL,
    res_Number nvarchar(10) NULL,
    res_NumberSales nvarchar(10) NULL,
    res_office_TechId int NULL,
    res_OnlyTransport bit NULL,
    res_OrderFormPrinted bit NULL,
    res_orgstatus_UniId int NULL,
    res_PositionNumber nvarchar(30) NULL,
    res_Price decimal(12,2) NULL,
    res_Program nvarchar(100) NULL,
    res_program_UniId int NULL,
    res_ResellerAgent bit NULL,
    res_ResellerConsignee bit NULL,
    res_resstat_UniId int NULL,
    res_restype_UniId int NULL,
    res_Several bit NULL,
    res_StornoInsurance bit NULL,
    res_SubNumber nvarchar(50) NULL,
    res_ta_UniId int NULL,
    res_transtype_UniId int NULL,
    res_TravCondPrinted bit NULL,
    res_TravelTicketPrinted bit NULL,
    res_user_TechId int NULL,
    res_VoucherPrinted bit NULL
)
GO

CREATE TABLE istReservationDetail (
    resdet_UniId int IDENTITY(1,1) PRIMARY KEY,
    resdet_SysActive bit NULL DEFAULT 1,
    resdet_accom_UniId int NULL,
    resdet_accomroomtype_UniId int NULL,
    resdet_Amount int NULL,
    resdet_Brokerage money NULL,
    resdet_BrokeragePercent money NULL,
    resdet_BrokeragePercentBit bit NULL,
    resdet_client_TechId int NULL,
    resdet_DateFrom datetime NULL,
    resdet_DateTo datetime NULL,
    resdet_Discount money NULL,
    resdet_DiscountPercent money NULL,
    resdet_DiscountPercentBit bit NULL,
    resdet_ForeignName nvarchar(100) NULL,
    resdet_Generated bit NULL,
    resdet_Insured bit NULL,
    resdet_Invoiceable bit NULL,
    resdet_Margin money NULL,
    resdet_MarginPercent money NULL,
    resdet_MarginPercentBit bit NULL,
    resdet_Name nvarchar(100) NULL,
    resdet_Person int NULL,
    resdet_PriceGross money NULL,
    resdet_PriceSum money NULL,
    resdet_PriceVAT money NULL,
    resdet_progserv_UniId int NULL,
    resdet_realizeservice_TechId int NULL,
    resdet_res_TechId int NULL,
    resdet_resturn_UniId int NULL,
    resdet_servprice_UniId int NULL,
    resdet_supply_UniId int NULL,
    resdet_supplycurr_UniId int NULL,
    resdet_SupplyPrice money NULL,
    resdet_transgroup_UniId int NULL,
    resdet_unittype_UniId int NULL
)
GO

CREATE TABLE istReservationDetailCont (
    resdetcont_UniId int IDENTITY(1,1) PRIMARY KEY,
    resdetcont_SysActive bit NULL DEFAULT 1,
    resdetcont_accomcont_UniId int NULL,
    resdetcont_Amount int NULL,
    resdetcont_Deleted int NULL DEFAULT 0,
    resdetcont_headcont_UniId int NULL,
    resdetcont_HeadCount int NULL,
    resdetcont_Request int NULL,
    resdetcont_Requested int NULL,
    resdetcont_resdet_UniId int NULL,
    resdetcont_Status nvarchar(50) NULL,
    resdetcont_transcont_UniId int NULL,
    resdetcont_transstage_UniId int NULL
)
GO

CREATE TABLE istReservationPassenger (
    respass_UniId int IDENTITY(1,1) PRIMARY KEY,
    respass_SysActive bit NULL DEFAULT 1,
    respass_accom_UniId int NULL,
    respass_Child bit NULL,
    respass_DateOfBirth datetime NULL,
    respass_insdet_UniId int NULL,
    respass_Main bit NULL,
    respass_mister_UniId int NULL,
    respass_Name nvarchar(100) NULL,
    respass_pass_TechId int NULL,
    respass_res_TechId int NULL
)
GO

CREATE TABLE istReservationPassengerTurn (
    respassturn_UniId int IDENTITY(1,1) PRIMARY KEY,
    respassturn_SysActive bit NULL DEFAULT 1,
    respassturn_accom_UniId int NULL,
    respassturn_res_TechId int NULL,
    respassturn_respass_UniId int NULL,
    respassturn_resturn_UniId int NULL,
    respassturn_roomtype_UniId int NULL,
    respassturn_supply_UniId int NULL,
    respassturn_transtype_UniId int NULL
)
GO

CREATE TABLE istReservationStatus (
    resstat_UniId int IDENTITY(1,1) PRIMARY KEY,
    resstat_Name nvarchar(50) NULL
)
GO

CREATE TABLE istReservationTransportStageGroup (
    restransstagegroup_UniId int IDENTITY(1,1) PRIMARY KEY,
    restransstagegroup_HeadCount int NULL,
    restransstagegroup_res_TechId int NULL,
    restransstagegroup_transcont_UniId int NULL,
    restransstagegroup_transstage_UniId int NULL
)
GO

CREATE TABLE istReservationTurn (
    resturn_UniId int IDENTITY(1,1) PRIMARY KEY,
    resturn_SysActive bit NULL DEFAULT 1,
    resturn_DateFrom datetime NULL,
    resturn_DateTo datetime NULL,
    resturn_HeadCount int NULL,
    resturn_Name nvarchar(255) NULL,
    resturn_res_TechId int NULL
)
GO

CREATE TABLE istRoomType (
    roomtype_UniId int IDENTITY(1,1) PRIMARY KEY,
    roomtype_Name nvarchar(255) NULL
)
GO

CREATE TABLE istRule (
    rule_UniId int IDENTITY(1,1) PRIMARY KEY
)
GO

CREATE TABLE istServicePrice (
    servprice_UniId int IDENTITY(1,1) PRIMARY KEY,
    servprice_Brokerage decimal(18,2) NULL,
    servprice_brokeragepercent decimal(12,2) NULL,
    servprice_brokeragepercentbit bit NULL,
    servprice_brokzonename_UniId int NULL,
    servprice_DateFrom datetime NULL,
    servprice_DateTo datetime NULL,
    servprice_ExtensionFrom int NULL,
    servprice_ExtensionTo int NULL,
    servprice_Friday bit NULL,
    servprice_Margin decimal(18,2) NULL,
    servprice_Monday bit NULL,
    servprice_pricecurr_UniId int NULL,
    servprice_PriceGross decimal(18,2) NULL,
    servprice_PricePercent int NULL,
    servprice_PricePercentBit bit NULL,
    servprice_PriceVAT decimal(18,2) NULL,
    servprice_Saturday bit NULL,
    servprice_Sunday bit NULL,
    servprice_supplycurr_UniId int NULL,
    servprice_SupplyPrice decimal(18,2) NULL,
    servprice_Thursday bit NULL,
    servprice_Tuesday bit NULL,
    servprice_Wednesday bit NULL,
    servprice_progserv_UniId int NULL,
    servprice_servrule_UniId int NULL,
    servprice_unittype_UniId int NULL,
    servprice_accomroomtype_UniId int NULL
)
GO

CREATE TABLE istServiceRule (
    servrule_UniId int IDENTITY(1,1) PRIMARY KEY,
    servrule_AdultNumber int NULL,
    servrule_ChildCounter int NULL,
    servrule_ChildNumber int NULL,
    servrule_Day bit NULL,
    servrule_EachBedWithParent bit NULL,
    servrule_ExtraBed bit NULL,
    servrule_MainBed bit NULL,
    servrule_Name nvarchar(255) NULL,
    servrule_Other bit NULL,
    servrule_servruletype_UniId int NULL,
    servrule_WeekDays bit NULL
)
GO

CREATE TABLE istSession (
    session_UniId int IDENTITY(1,1) PRIMARY KEY,
    session_TimeStamp datetime NULL DEFAULT GETDATE(),
    session_user_TechId int NULL
)
GO

CREATE TABLE istSessionSettings (
    sessionsettings_UniId int IDENTITY(1,1) PRIMARY KEY,
    sessionsettings_SysActive bit NULL DEFAULT 1,
    sessionsettings_DenyUpdate bit NULL DEFAULT 0,
    sessionsettings_MaxSession varbinary(max) NULL,
    sessionsettings_TimeOut varbinary(max) NULL,
    sessionsettings_UpdateTimeInterval varbinary(max) NULL
)
GO

CREATE TABLE istSupplier (
    supp_UniId int IDENTITY(1,1) PRIMARY KEY,
    supp_curr_UniId int NULL,
    supp_MakeOutDate datetime NULL,
    supp_Name nvarchar(255) NULL,
    supp_Number nvarchar(255) NULL,
    supp_paymode_UniId int NULL,
    supp_PositionNumber nvarchar(255) NULL,
    supp_Premium bit NULL DEFAULT 0,
    supp_Price decimal(12,2) NULL,
    supp_res_TechId int NULL,
    supp_supptype_UniId int NULL
)
GO

CREATE TABLE istSupplierDetail (
    suppdet_UniId int IDENTITY(1,1) PRIMARY KEY,
    suppdet_NetPrice decimal(12,2) NULL,
    suppdet_reservationnumber nvarchar(255) NULL,
    suppdet_supp_UniId int NULL,
    suppdet_VATPrice decimal(12,2) NULL
)
GO

CREATE TABLE istSupplierType (
    supptype_UniId int IDENTITY(1,1) PRIMARY KEY,
    supptype_Name nvarchar(255) NULL
)
GO

CREATE TABLE istSupply (
    supply_UniId int IDENTITY(1,1) PRIMARY KEY,
    supply_Name nvarchar(255) NULL
)
GO

CREATE TABLE istTemplateText (
    templtext_UniId int IDENTITY(1,1) PRIMARY KEY,
    templtext_Length int NULL,
    templtext_Name nvarchar(255) NULL,
    templtext_Value nvarchar(max) NULL
)
GO

CREATE TABLE istTokenStatus (
    tokenstat_UniId int IDENTITY(1,1) PRIMARY KEY,
    tokenstat_Name nvarchar(255) NULL
)
GO

CREATE TABLE istTokenType (
    tokentype_UniId int IDENTITY(1,1) PRIMARY KEY,
    tokentype_Name nvarchar(255) NULL
)
GO

CREATE TABLE istTransportCont (
    transcont_UniId int IDENTITY(1,1) PRIMARY KEY,
    transcont_SysActive bit NULL DEFAULT 1,
    transcont_DateTimeFrom datetime NULL,
    transcont_DateTimeTo datetime NULL,
    transcont_transline_UniId int NULL
)
GO

CREATE TABLE istTransportGroup (
    transgroup_UniId int IDENTITY(1,1) PRIMARY KEY,
    transgroup_Name nvarchar(255) NULL
)
GO

CREATE TABLE istTransportLine (
    transline_UniId int IDENTITY(1,1) PRIMARY KEY,
    transline_SysActive bit NULL DEFAULT 1,
    transline_client_TechId int NULL,
    transline_Number nvarchar(255) NULL,
    transline_transtype_UniId int NULL
)
GO

CREATE TABLE istTransportStage (
    transstage_UniId int IDENTITY(1,1) PRIMARY KEY,
    transstage_SysActive bit NULL DEFAULT 1,
    transstage_Number int NULL,
    transstage_transstation_UniId_Departure int NULL
)
GO

CREATE TABLE istTransportStation (
    transstation_UniId int IDENTITY(1,1) PRIMARY KEY,
    transstation_SysActive bit NULL DEFAULT 1,
    transstation_transline_UniId int NULL
)
GO

CREATE TABLE istTransportType (
    transtype_UniId int IDENTITY(1,1) PRIMARY KEY,
    transtype_SysActive bit NULL DEFAULT 1,
    transtype_Name nvarchar(255) NULL
)
GO

CREATE TABLE istTravelAgency (
    trag_UniId int IDENTITY(1,1) PRIMARY KEY,
    trag_SysActive bit NULL DEFAULT 1,
    trag_IsMailSendingEnabled bit NULL DEFAULT 0,
    trag_IsReservationImportAllowed bit NULL DEFAULT 0,
    trag_trag_UniId int NULL,
    trag_UID nvarchar(255) NULL
)
GO

CREATE TABLE istTravelCondition (
    travcond_UniId int IDENTITY(1,1) PRIMARY KEY,
    travcond_SysActive bit NULL DEFAULT 1,
    travcond_Name nvarchar(255) NULL
)
GO

CREATE TABLE istUnitType (
    unittype_UniId int IDENTITY(1,1) PRIMARY KEY,
    unittype_SysActive bit NULL DEFAULT 1,
    unittype_Day bit NULL,
    unittype_Name nvarchar(255) NULL,
    unittype_Night bit NULL,
    unittype_Person bit NULL,
    unittype_Trip bit NULL,
    unittype_Unit bit NULL
)
GO

CREATE TABLE istUpdate (
    update_UniId int IDENTITY(1,1) PRIMARY KEY,
    update_SysActive bit NULL DEFAULT 1,
    update_AgentHash varbinary(max) NULL,
    update_AgentURL nvarchar(255) NULL,
    update_AgentVersion nvarchar(255) NULL,
    update_Date datetime NULL DEFAULT GETDATE(),
    update_Desc nvarchar(500) NULL,
    update_ProgramHash varbinary(max) NULL,
    update_ProgramURL nvarchar(255) NULL,
    update_ProgramVersion nvarchar(255) NULL,
    update_ReleaseDate datetime NULL,
    update_SQLdone bit NULL DEFAULT 0,
    update_SQLscript nvarchar(max) NULL
)
GO

CREATE TABLE istUser (
    user_UniId int IDENTITY(1,1) PRIMARY KEY,
    user_TechId int NULL,
    user_SysActive bit NULL DEFAULT 1,
    user_Code nvarchar(255) NULL,
    user_EmailAddress nvarchar(255) NULL,
    user_Name nvarchar(255) NULL,
    user_office_TechId int NULL
)
GO

CREATE TABLE istUserGroup (
    usergroup_UniId int IDENTITY(1,1) PRIMARY KEY,
    usergroup_group_UniId int NULL,
    usergroup_user_TechId int NULL
)
GO

CREATE TABLE istVAT (
    vat_UniId int IDENTITY(1,1) PRIMARY KEY,
    vat_TechId int NULL,
    vat_SysActive bit NULL DEFAULT 1,
    vat_Multiply decimal(12,4) NULL
)
GO

CREATE TABLE istVATChange (
    vatchange_UniId int IDENTITY(1,1) PRIMARY KEY,
    vatchange_Date datetime NULL,
    vatchange_vat_TechId_From int NULL,
    vatchange_vat_TechId_To int NULL
)
GO

CREATE TABLE istXmlMailbox (
    xmlmail_UniId int IDENTITY(1,1) PRIMARY KEY,
    xmlmail_TypeCode int NULL,
    xmlmail_XmlData nvarchar(max) NULL
)
GO

CREATE TABLE istXmlMailboxStatus (
    xmlmailstat_UniId int IDENTITY(1,1) PRIMARY KEY,
    xmlmailstat_SysActive bit NULL DEFAULT 1,
    xmlmailstat_Status int NULL,
    xmlmailstat_xmlmail_UniId int NULL,
    xmlmailstat_ts datetime NULL DEFAULT GETDATE()
)
GO

CREATE TABLE nutCenter (
    center_UniId int IDENTITY(1,1) PRIMARY KEY,
    center_SysActive bit NULL DEFAULT 1,
    center_NALogin varbinary(max) NULL,
    center_NAPassword varbinary(max) NULL,
    center_Name nvarchar(50) NULL,
    center_IP nvarchar(50) NULL,
    center_FixIP bit NULL,
    center_LastAccess datetime NULL,
    center_SessionId nvarchar(50) NULL,
    center_AgentVersion nvarchar(20) NULL,
    center_Iserver bit NULL,
    center_NU3 bit NULL,
    center_TransDayDiff int NULL
)
GO

CREATE TABLE nutErrorMailCenter (
    emc_UniId int IDENTITY(1,1) PRIMARY KEY,
    emc_center_UniId int NULL,
    emc_ems_UniId int NULL
)
GO

CREATE TABLE nutErrorMailSettings (
    ems_UniId int IDENTITY(1,1) PRIMARY KEY,
    ems_Email nvarchar(255) NULL,
    ems_name nvarchar(255) NULL,
    ems_SmtpServer nvarchar(255) NULL,
    ems_Subject nvarchar(255) NULL
)
GO

CREATE TABLE objAvail (
    avail_UniId int IDENTITY(1,1) PRIMARY KEY,
    avail_SysActive bit NULL DEFAULT 1,
    avail_ForeignTable nvarchar(50) NULL,
    avail_ForeignId int NULL,
    avail_Group int NULL,
    avail_Type int NULL,
    avail_Value nvarchar(255) NULL,
    avail_Default bit NULL DEFAULT 0,
    avail_ts datetime NULL DEFAULT GETDATE()
)
GO
