Partial Public Class CenterDS
    Inherits DataSet

    Partial Public Class istCenterDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Builds one settings row from a value for every column but the first and appends it to
        ''' this table. The arguments are stored as given: nothing here checks ranges, paths, host
        ''' names or that referenced ids exist. The Byte parameters, such as center_GenerateDays,
        ''' center_PackageDiscount and the three version parts, hold only 0 to 255.
        ''' center_StornoDays holds only -32768 to 32767.
        ''' </summary>
        Public Overloads Function AddistCenterRow(ByVal center_TechId As Integer, _
                ByVal center_SysActive As Boolean, _
                ByVal center_MiteNia_UniId As Integer, _
                ByVal center_trag_UniId As Integer, _
                ByVal center_Name As String, _
                ByVal center_ShortName As String, _
                ByVal center_PostCode As String, _
                ByVal center_City As String, _
                ByVal center_Address As String, _
                ByVal center_Country As String, _
                ByVal center_BillPostCode As String, _
                ByVal center_BillCity As String, _
                ByVal center_BillAddress As String, _
                ByVal center_Telephone As String, _
                ByVal center_Fax As String, _
                ByVal center_Email As String, _
                ByVal center_Web As String, _
                ByVal center_TaxNumber As String, _
                ByVal center_EUTaxNumber As String, _
                ByVal center_Licence As String, _
                ByVal center_Date As Date, _
                ByVal center_InvoiceCopy As Integer, _
                ByVal center_InvoiceDeadLine As Integer, _
                ByVal center_GeneralProfit As Decimal, _
                ByVal center_ModifyFee As Decimal, _
                ByVal center_CancelFee As Decimal, _
                ByVal center_StornoFee As Decimal, _
                ByVal center_StornoNone As Boolean, _
                ByVal center_StornoInc As Boolean, _
                ByVal center_StornoAdd As Boolean, _
                ByVal center_StornoDateFrom As Date, _
                ByVal center_CurrencyEnabled As Boolean, _
                ByVal center_ReceiptRequired As Boolean, _
                ByVal center_DetailedInvoice As Boolean, _
                ByVal center_ShowPaymentInvoice As Boolean, _
                ByVal center_ShowMite As Boolean, _
                ByVal center_defaultcurrency_UniId As Integer, _
                ByVal center_bookkeeper_UniId As Integer, _
                ByVal center_CRSFilePath As String, _
                ByVal center_NUraIP As String, _
                ByVal center_NALogin() As Byte, _
                ByVal center_NAPassword() As Byte, _
                ByVal center_FinancialClose As Boolean, _
                ByVal center_CompanyLogo() As Byte, _
                ByVal center_Lock As Boolean, _
                ByVal center_VersionMajor As Byte, _
                ByVal center_VersionMinor As Byte, _
                ByVal center_VersionBuild As Byte, _
                ByVal center_PdfFilesPath As String, _
                ByVal center_BookKeepingMarkDelivered As Boolean, _
                ByVal center_UsePartnerBookingCode As Boolean, _
                ByVal center_InvoiceAdvance As Boolean, _
                ByVal center_InvoicePaymentrequest As Boolean, _
                ByVal center_InvoiceOppress As Boolean, _
                ByVal center_InvoiceNumberYearly As Boolean, _
                ByVal center_CashReceiptNumberYearly As Boolean, _
                ByVal center_FinancialCloseDate As Date, _
                ByVal center_InvoiceMargin As Boolean, _
                ByVal center_ClientCodeIsNumber As Boolean, _
                ByVal center_InvoiceCheckFulFilment As Boolean, _
                ByVal center_GenerateInvoice As Boolean, _
                ByVal center_GenerateDays As Byte, _
                ByVal center_Ticket As Boolean, _
                ByVal center_Voucher As Boolean, _
                ByVal center_InvoiceWithoutInsurance As Boolean, _
                ByVal center_DetailedAdvanceInvoice As Boolean, _
                ByVal center_InvoiceRequired As Boolean, _
                ByVal center_UniqueOrder As Boolean, _
                ByVal center_UniqueOrderForm As Boolean, _
                ByVal center_UniqueVoucher As Boolean, _
                ByVal center_UniqueConfirmation As Boolean, _
                ByVal center_UniqueRequest As Boolean, _
                ByVal center_DefaultSupplierCurrency_UniId As Integer, _
                ByVal center_ReservationDeadline As Integer, _
                ByVal center_ReservationConditional As Integer, _
                ByVal center_ReservationMaxLength As Integer, _
                ByVal center_CashReceiptandInvoice As Boolean, _
                ByVal center_InvoiceandCashReceipt As Boolean, _
                ByVal center_ManualCashRegister As Boolean, _
                ByVal center_CheckonInvoice As Boolean, _
                ByVal center_PackageWithGeneralProfit As Boolean, _
                ByVal center_NonPackageWithGeneralProfit As Boolean, _
                ByVal center_PackageDiscount As Byte, _
                ByVal center_PaySupplierAfterConfirmed As Boolean, _
                ByVal center_CurrencyRateImport As Boolean, _
                ByVal center_ReservationStornoInvoiceAdvance As Boolean, _
                ByVal center_ReservationStornoInvoice As Boolean, _
                ByVal center_GenerateAdvanceInvoice As Boolean, _
                ByVal center_ModulesCode As Integer, _
                ByVal center_EventLogMonth As Integer, _
                ByVal center_tokeninvtype_UniId As Integer, _
                ByVal center_StornoAddReq As Boolean, _
                ByVal center_DutyNumber As String, _
                ByVal center_Collateral As String, _
                ByVal center_ProxyHost As String, _
                ByVal center_ProxyPort As Integer, _
                ByVal center_ProxyLogin As String, _
                ByVal center_ProxyPassword As String, _
                ByVal center_FlightTicketImport As Boolean, _
                ByVal center_UpdateDir As String, _
                ByVal center_TokenCode As Boolean, _
                ByVal center_IndividualCatalogCode As String, _
                ByVal center_ReservationRetro As Boolean, _
                ByVal center_InvoiceClientTransfer As Boolean, _
                ByVal center_StornoInvoiceOnResMod As Boolean, _
                ByVal center_PaymentDeadlineText As String, _
                ByVal center_MediaOnReports As Boolean, _
                ByVal center_InsuranceInvoiceCopy As Integer, _
                ByVal center_FlightTicketInvoicing As Boolean, _
                ByVal center_StornoDays As Short, _
                ByVal center_PaqReqUseContractPrice As Boolean, _
                ByVal center_StornoMustPrint As Boolean, _
                ByVal center_TopMargin As Integer, _
                ByVal center_BottomMargin As Integer, _
                ByVal center_LeftMargin As Integer, _
                ByVal center_RightMargin As Integer, _
                ByVal center_VoucherDouble As Boolean, _
                ByVal center_TransDayDiff As Integer, _
                ByVal center_FTinvoiceNumber As Boolean, _
                ByVal center_FTinvoicePassanger As Boolean, _
                ByVal center_FTinvoiceRealizeService As Boolean, _
                ByVal center_FTinvoicePretence As Boolean, _
                ByVal center_FTinvoiceAsk As Boolean, _
                ByVal center_FTRegFeeToPrice As Boolean, _
                ByVal center_FTRegFeeToTAX As Boolean, _
                ByVal center_FTRegFeeSeparate As Boolean, _
                ByVal center_ftpricerealserv_TechId As Integer, _
                ByVal center_fttaxrealserv_TechId As Integer, _
                ByVal center_ftregfeerealserv_TechId As Integer, _
                ByVal center_fthandlingfeerealserv_TechId As Integer, _
                ByVal center_InvoiceInHeader As Boolean, _
                ByVal center_ServiceCommentOnContract As Boolean, _
                ByVal center_CheckSupplierNumber As Boolean, _
                ByVal center_Accompic_Url As String, _
                ByVal center_PaypromptTextOnReservation As Boolean, _
                ByVal center_inv_PriceIsZero As Boolean, _
                ByVal center_GenerateInvoiceWithBrokerage As Boolean, _
                ByVal center_tokenstat_UniId_OnInvoice As Integer, _
                ByVal center_tokenstat_UniId_OnReceipt As Integer, _
                ByVal center_FTInvoiceRoute As Boolean, _
                ByVal center_FTInvoiceComment As Boolean, _
                ByVal center_ftdiscountrealserv_TechId As Integer, _
                ByVal center_FTDiscountToPrice As Boolean, _
                ByVal center_FTDiscountSeparate As Boolean, _
                ByVal center_UseCorrectionInvoice As Boolean, _
                ByVal center_Default_realserv_TechId As Integer, _
                ByVal center_DefaultFT_office_TechId As Integer, _
                ByVal center_ReservationMustInsured As Boolean, _
                ByVal center_fprealserv_TechId As Integer, _
                ByVal center_DefaultBSPPretence_UniId As Integer, _
                ByVal center_SMTPHost As String, _
                ByVal center_SMTPPort As Integer, _
                ByVal center_SMTPUser As String, _
                ByVal center_SMTPPassword As String, _
                ByVal center_AtlasDaily As Boolean, _
                ByVal center_AtlasMonthly As Boolean, _
                ByVal center_AtlasEmail As String, _
                ByVal center_AtlasSubject As String, _
                ByVal center_InsuranceSending As Boolean, _
                ByVal center_AtlasFrom As String, _
                ByVal center_user_TechId_Colombus As Integer, _
                ByVal center_office_TechId_Colombus As Integer, _
                ByVal center_ColombusFolder As String, _
                ByVal center_Colombus As Boolean, _
                ByVal center_InsuranceInvoicePassengerName As Boolean, _
                ByVal center_FPinvoiceRealizeService As Boolean, _
                ByVal center_FPinvoiceNumber As Boolean, _
                ByVal center_FPinvoicePassanger As Boolean, _
                ByVal center_FPinvoiceAirline As Boolean, _
                ByVal center_FPinvoiceRoute As Boolean, _
                ByVal center_FPinvoiceAsk As Boolean, _
                ByVal center_DefaultBSPWithPositionNumberPretence_UniId As Integer, _
                ByVal center_InvoiceMustPrint As Boolean, _
                ByVal center_FTInvoiceAirline As Boolean, _
                ByVal center_CustomerInteriorBegin As Integer, _
                ByVal center_CustomerExteriorBegin As Integer, _
                ByVal center_AdvanceInteriorBegin As Integer, _
                ByVal center_AdvanceExteriorBegin As Integer, _
                ByVal center_PaymentrequestInteriorBegin As Integer, _
                ByVal center_PaymentrequestExteriorBegin As Integer, _
                ByVal center_OppressInteriorBegin As Integer, _
                ByVal center_OppressExteriorBegin As Integer, _
                ByVal center_IsResdetDateOnVoucher As Boolean, _
                ByVal center_XAirplusTextOnInvoice As String, _
                ByVal center_RouteToComment As Boolean, _
                ByVal center_EuromondialFrom As String, _
                ByVal center_EuromondialEmail As String, _
                ByVal center_EuromondialSubject As String, _
                ByVal center_VATDetailVisible As Boolean, _
                ByVal center_ExitInvoiceIfHaveCashreceipt As Boolean, _
                ByVal center_DefaultRegistrationFee As Decimal, _
                ByVal center_DefaultHandlingFee As Decimal, _
                ByVal center_SetTripDateFromFlightTicket As Boolean, _
                ByVal center_DefaultStornoInsInvPaymode_UniId As Integer, _
                ByVal center_UniqueVoucherPrintCount As Integer, _
                ByVal center_EInvoiceCerificate() As Byte, _
                ByVal center_EInvoiceServerTimeout As Integer, _
                ByVal center_EInvoiceEMailAccess As String, _
                ByVal center_ResClientOnOrder As Boolean, _
                ByVal center_ImportUser_TechId As Integer, _
                ByVal center_IsPassengerAddressOnOrder As Boolean, _
                ByVal center_DeadlineDateDifference As Integer, _
                ByVal center_ConnectionTimeout As Integer, _
                ByVal center_MaxAmountB2B As Integer, _
                ByVal center_MaxAmountB2C As Integer, _
                ByVal center_user_TechId_B2B As Integer, _
                ByVal center_user_TechId_B2C As Integer, _
                ByVal center_EInvoiceTestMode As Boolean, _
                ByVal center_ChangeAccentOnSuiteTicket As Boolean, _
                ByVal center_EInvoiceCertificateKeyID As String, _
                ByVal center_EInvoiceEmailSubject As String, _
                ByVal center_EInvoiceTemplateId As Integer, _
                ByVal center_CommandTimeoutBackup As Integer, _
                ByVal center_ProgramCommentOnContract As Boolean, _
                ByVal center_PassengerOnInvoiceComment As Boolean, _
                ByVal center_ShowAdvanceInvoicesOnCustomerInvoice As Boolean, _
                ByVal center_VoucherDoubleUnique As Boolean, _
                ByVal center_Realserv_NameChangable As Boolean, _
                ByVal center_defaultcurrency_UniId_ApplyOnSeveralReservation As Boolean, _
                ByVal center_IsSupplierPretenceMustSet As Boolean, _
                ByVal center_DisplayPaymentTimingOnContract As Boolean, _
                ByVal center_DisplayPaymentTimingOnConfirmation As Boolean, _
                ByVal center_ShowTranslineCommentOnContract As Boolean, _
                ByVal center_ClientCodeIsManual As Boolean, _
                ByVal center_EInvoiceEmailSubjectEnglish As String, _
                ByVal center_EInvoiceTemplateIdEnglish As Integer, _
                ByVal center_EInvoiceLanguageCodeEnglish As String, _
                ByVal center_fpservicefeerealserv_TechId As Integer, _
                ByVal center_fptaxrealserv_TechId As Integer, _
                ByVal center_FPTaxSeparate As Boolean, _
                ByVal center_FPServiceFeeSeparate As Boolean, _
                ByVal center_ChangeTicketPriceAndTaxModify As Boolean) As istCenterRow
            ' NewRow returns a detached row already holding the table's column defaults. It is not
            ' part of Rows until Add succeeds, so a failure before then leaves the table
            ' unchanged.
            Dim rowistCenterRow As istCenterRow = CType(Me.NewRow, istCenterRow)
            ' Each argument sits one slot after its place in the parameter list, because slot 0
            ' holds Nothing. The order must follow the table's column order exactly, so a new
            ' column needs its value inserted at the same position here and in the parameter list.
            ' An array longer than the column count makes the ItemArray assignment throw
            ' ArgumentException. A shorter one leaves the trailing columns at their NewRow values.
            Dim columnValuesArray() As Object = New Object() {Nothing, center_TechId, center_SysActive, center_MiteNia_UniId, center_trag_UniId, center_Name, center_ShortName, center_PostCode, center_City, center_Address, center_Country, center_BillPostCode, center_BillCity, center_BillAddress, center_Telephone, center_Fax, center_Email, center_Web, center_TaxNumber, center_EUTaxNumber, center_Licence, center_Date, _
                    center_InvoiceCopy, center_InvoiceDeadLine, center_GeneralProfit, center_ModifyFee, center_CancelFee, center_StornoFee, center_StornoNone, center_StornoInc, center_StornoAdd, center_StornoDateFrom, center_CurrencyEnabled, center_ReceiptRequired, center_DetailedInvoice, center_ShowPaymentInvoice, center_ShowMite, center_defaultcurrency_UniId, center_bookkeeper_UniId, center_CRSFilePath, center_NUraIP, center_NALogin, _
                    center_NAPassword, center_FinancialClose, center_CompanyLogo, center_Lock, center_VersionMajor, center_VersionMinor, center_VersionBuild, center_PdfFilesPath, center_BookKeepingMarkDelivered, center_UsePartnerBookingCode, center_InvoiceAdvance, center_InvoicePaymentrequest, center_InvoiceOppress, center_InvoiceNumberYearly, center_CashReceiptNumberYearly, center_FinancialCloseDate, center_InvoiceMargin, center_ClientCodeIsNumber, _
                    center_InvoiceCheckFulFilment, center_GenerateInvoice, center_GenerateDays, center_Ticket, center_Voucher, center_InvoiceWithoutInsurance, center_DetailedAdvanceInvoice, center_InvoiceRequired, center_UniqueOrder, center_UniqueOrderForm, center_UniqueVoucher, center_UniqueConfirmation, center_UniqueRequest, center_DefaultSupplierCurrency_UniId, center_ReservationDeadline, center_ReservationConditional, center_ReservationMaxLength, center_CashReceiptandInvoice, _
                    center_InvoiceandCashReceipt, center_ManualCashRegister, center_CheckonInvoice, center_PackageWithGeneralProfit, center_NonPackageWithGeneralProfit, center_PackageDiscount, center_PaySupplierAfterConfirmed, center_CurrencyRateImport, center_ReservationStornoInvoiceAdvance, center_ReservationStornoInvoice, center_GenerateAdvanceInvoice, center_ModulesCode, center_EventLogMonth, center_tokeninvtype_UniId, center_StornoAddReq, center_DutyNumber, center_Collateral, center_ProxyHost, center_ProxyPort, _
                    center_ProxyLogin, center_ProxyPassword, center_FlightTicketImport, center_UpdateDir, center_TokenCode, center_IndividualCatalogCode, center_ReservationRetro, center_InvoiceClientTransfer, center_StornoInvoiceOnResMod, center_PaymentDeadlineText, center_MediaOnReports, center_InsuranceInvoiceCopy, center_FlightTicketInvoicing, center_StornoDays, center_PaqReqUseContractPrice, center_StornoMustPrint, center_TopMargin, center_BottomMargin, center_LeftMargin, center_RightMargin, _
                    center_VoucherDouble, center_TransDayDiff, center_FTinvoiceNumber, center_FTinvoicePassanger, center_FTinvoiceRealizeService, center_FTinvoicePretence, center_FTinvoiceAsk, center_FTRegFeeToPrice, center_FTRegFeeToTAX, center_FTRegFeeSeparate, center_ftpricerealserv_TechId, center_fttaxrealserv_TechId, center_ftregfeerealserv_TechId, center_fthandlingfeerealserv_TechId, center_InvoiceInHeader, center_ServiceCommentOnContract, center_CheckSupplierNumber, center_Accompic_Url, _
                    center_PaypromptTextOnReservation, center_inv_PriceIsZero, center_GenerateInvoiceWithBrokerage, center_tokenstat_UniId_OnInvoice, center_tokenstat_UniId_OnReceipt, center_FTInvoiceRoute, center_FTInvoiceComment, center_ftdiscountrealserv_TechId, center_FTDiscountToPrice, center_FTDiscountSeparate, center_UseCorrectionInvoice, center_Default_realserv_TechId, center_DefaultFT_office_TechId, center_ReservationMustInsured, center_fprealserv_TechId, center_DefaultBSPPretence_UniId, center_SMTPHost, center_SMTPPort, center_SMTPUser, _
                    center_SMTPPassword, center_AtlasDaily, center_AtlasMonthly, center_AtlasEmail, center_AtlasSubject, center_InsuranceSending, center_AtlasFrom, center_user_TechId_Colombus, center_office_TechId_Colombus, center_ColombusFolder, center_Colombus, center_InsuranceInvoicePassengerName, center_FPinvoiceRealizeService, center_FPinvoiceNumber, center_FPinvoicePassanger, center_FPinvoiceAirline, center_FPinvoiceRoute, center_FPinvoiceAsk, center_DefaultBSPWithPositionNumberPretence_UniId, _
                    center_InvoiceMustPrint, center_FTInvoiceAirline, center_CustomerInteriorBegin, center_CustomerExteriorBegin, center_AdvanceInteriorBegin, center_AdvanceExteriorBegin, center_PaymentrequestInteriorBegin, center_PaymentrequestExteriorBegin, center_OppressInteriorBegin, center_OppressExteriorBegin, center_IsResdetDateOnVoucher, center_XAirplusTextOnInvoice, center_RouteToComment, center_EuromondialFrom, center_EuromondialEmail, center_EuromondialSubject, center_VATDetailVisible, center_ExitInvoiceIfHaveCashreceipt, center_DefaultRegistrationFee, center_DefaultHandlingFee, _
                    center_SetTripDateFromFlightTicket, center_DefaultStornoInsInvPaymode_UniId, center_UniqueVoucherPrintCount, center_EInvoiceCerificate, center_EInvoiceServerTimeout, center_EInvoiceEMailAccess, center_ResClientOnOrder, center_ImportUser_TechId, center_IsPassengerAddressOnOrder, center_DeadlineDateDifference, center_ConnectionTimeout, center_MaxAmountB2B, center_MaxAmountB2C, center_user_TechId_B2B, center_user_TechId_B2C, center_EInvoiceTestMode, center_ChangeAccentOnSuiteTicket, center_EInvoiceCertificateKeyID, center_EInvoiceEmailSubject, center_EInvoiceTemplateId, center_CommandTimeoutBackup, _
                    center_ProgramCommentOnContract, center_PassengerOnInvoiceComment, center_ShowAdvanceInvoicesOnCustomerInvoice, center_VoucherDoubleUnique, center_Realserv_NameChangable, center_defaultcurrency_UniId_ApplyOnSeveralReservation, center_IsSupplierPretenceMustSet, center_DisplayPaymentTimingOnContract, center_DisplayPaymentTimingOnConfirmation, center_ShowTranslineCommentOnContract, center_ClientCodeIsManual, center_EInvoiceEmailSubjectEnglish, center_EInvoiceTemplateIdEnglish, center_EInvoiceLanguageCodeEnglish, center_fpservicefeerealserv_TechId, center_fptaxrealserv_TechId, _
                    center_FPTaxSeparate, center_FPServiceFeeSeparate, center_ChangeTicketPriceAndTaxModify}
            ' A Nothing entry in ItemArray skips that column instead of writing DBNull, so slot 0
            ' and any String or byte array argument passed as Nothing keep the value NewRow gave
            ' them. Value-type parameters cannot do the same: Nothing for a Date arrives as
            ' #1/1/0001#, and for an Integer, Decimal, Byte or Short it arrives as 0. This method
            ' therefore has no way to store DBNull in those columns.
            rowistCenterRow.ItemArray = columnValuesArray
            ' Constraints are checked here, not when the values are assigned. A value that clashes
            ' with a unique or primary key column, or a null in a column that disallows it,
            ' throws, and the row stays out of the table. On success the row is in the Added state
            ' and the table's RowChanging and RowChanged events have fired.
            Me.Rows.Add(rowistCenterRow)
            ' Reaching this line means Rows.Add accepted the row; if it threw, the detached row is
            ' dropped and nothing is returned. The caller gets the same object that now sits in
            ' Rows, so later edits through it change the table's data directly. Editing a row that
            ' is still in the Added state leaves it Added, so until AcceptChanges runs it is sent
            ' as an insert, not an update. Column 0 was skipped by the Nothing in slot 0, so
            ' reading it here is how a caller sees the value NewRow put there.
            Return rowistCenterRow
        End Function

        ''' <summary>
        ''' Looks up one row by key without scanning the table's rows one at a time. The parameter
        ''' name does not pick the column: the Integer is boxed into a one-element key array and
        ''' compared with whatever single column forms the primary key. For example, with rows keyed
        ''' 5 and 9, passing 9 returns the second row and passing 7 returns Nothing. A key made of
        ''' two or more columns cannot be matched by a one-value array, so the call throws. The
        ''' CType throws InvalidCastException if the row found is not an istCenterRow.
        ''' </summary>
        Public Function FindBycenter_UniId(ByVal center_UniId As Integer) As istCenterRow
            ' Matches the value against the table's primary key, which must consist of exactly one
            ' column. With no primary key defined, the call throws MissingPrimaryKeyException.
            ' Returns Nothing when no row has that key, so callers must check before use.
            Return CType(Me.Rows.Find(New Object() {center_UniId}), istCenterRow)
        End Function

        ''' <summary>
        ''' Implementing IEnumerable lets callers write For Each directly over the table instead of
        ''' over its Rows property. Each item comes back typed as Object. Declaring the loop
        ''' variable As istCenterRow casts each item as it is read, and that cast throws for any row
        ''' that is not an istCenterRow. Under standard DataRow behaviour, calling Delete on a row
        ''' still in the Added state takes it out of Rows at once. Calling Delete on a row that was
        ''' loaded or accepted keeps it in Rows, and later passes still visit it until AcceptChanges
        ''' runs.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' Walks Rows in stored order, and this includes rows whose deletion has not yet been
            ' accepted. Reading a field of such a row throws DeletedRowInaccessibleException, so
            ' callers should check RowState first.
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' Produces an empty table with the same schema and the same typed class, for code that
        ''' needs a matching table to fill separately. The copy belongs to no DataSet, so relations
        ''' defined on the parent DataSet do not come with it. Because the declared return type is
        ''' DataTable, callers must cast the result back to istCenterDataTable to reach typed
        ''' members such as FindBycenter_UniId or AddistCenterRow. That cast succeeds because this
        ''' override has already checked the type. No rows come across, so every Find on the clone
        ''' returns Nothing until rows are added to it.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            ' The base Clone copies the schema, constraints included, but no rows, and it creates
            ' the copy through CreateInstance. Without that override the copy would be a plain
            ' DataTable and this cast would throw InvalidCastException.
            Dim cln As istCenterDataTable = CType(MyBase.Clone, istCenterDataTable)
            ' Runs on the copy only after MyBase.Clone has returned it, so it sees the copy's
            ' final column collection rather than this table's.
            cln.InitVars()
            ' The clone holds no reference to this table's rows. Rows added to it or removed from
            ' it leave the original unchanged, and changes to the original's rows never reach the
            ' clone. Code that fills both tables and wants them merged later has to do so through
            ' the standard DataTable or DataSet merge methods. The returned object already has its
            ' InitVars step done, so it is ready for use as soon as the caller receives it.
            Return cln
        End Function

        ''' <summary>
        ''' Base DataTable copy operations call this factory first and then fill the new table with
        ''' schema, or with schema and rows. That is why the instance returned must be a fresh
        ''' istCenterDataTable, not Me or a shared object. Returning an existing table would let a
        ''' clone or copy write into it. Returning a plain DataTable would make the cast in Clone
        ''' throw InvalidCastException. Any subclass of istCenterDataTable needs its own
        ''' CreateInstance override so that its copies keep the subclass type. Without one, copies
        ''' fall back to this class.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            ' Base DataTable copy operations such as Clone and Copy create the new table through
            ' this method, which is how copies keep the istCenterDataTable type.
            Return New istCenterDataTable()
        End Function

    End Class

End Class
