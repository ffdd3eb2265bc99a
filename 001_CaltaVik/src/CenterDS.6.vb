Option Strict Off
Option Explicit On

Imports System

Partial Public Class CenterDS
    Inherits DataSet
    
    Partial Public Class istCenterRow
        Inherits DataRow
        
        ''' <summary>
        ''' The value goes through the DataRow indexer. With no BeginEdit open it is written at
        ''' once, the table's ColumnChanging and ColumnChanged events fire, and an Unchanged row
        ''' becomes Modified. A row that is still Detached after NewRow stays Detached.
        ''' </summary>
        Public Sub Setcenter_NameNull()
            Me(Me.tableistCenter.center_NameColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' DataRow.IsNull returns True only for DBNull. An empty string, a zero or False stored in
        ''' this column all return False, so an empty short name and a cleared one are told apart
        ''' here.
        ''' </summary>
        Public Function Iscenter_ShortNameNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_ShortNameColumn)
        End Function
        
        ''' <summary>
        ''' If the column was defined with AllowDBNull set to False, this assignment raises
        ''' NoNullAllowedException for a row that is in the table.
        ''' </summary>
        Public Sub Setcenter_ShortNameNull()
            Me(Me.tableistCenter.center_ShortNameColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Reads the row's default version. Inside a BeginEdit block that is the proposed value, so
        ''' calling this right after Setcenter_PostCodeNull returns True even before EndEdit.
        ''' </summary>
        Public Function Iscenter_PostCodeNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_PostCodeColumn)
        End Function
        
        ''' <summary>
        ''' Inside an open edit, CancelEdit discards this DBNull and brings back the previous post
        ''' code. EndEdit commits it and raises RowChanged.
        ''' </summary>
        Public Sub Setcenter_PostCodeNull()
            Me(Me.tableistCenter.center_PostCodeColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Reading the values of a row after Delete raises DeletedRowInaccessibleException, so this
        ''' check cannot be used on a deleted row.
        ''' </summary>
        Public Function Iscenter_CityNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_CityColumn)
        End Function
        
        ''' <summary>
        ''' The previous city survives as the row's original version until AcceptChanges. Example:
        ''' an Unchanged row holds a city; this call makes RowState Modified; RejectChanges then
        ''' restores the city and returns the row to Unchanged.
        ''' </summary>
        Public Sub Setcenter_CityNull()
            Me(Me.tableistCenter.center_CityColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' The column comes from tableistCenter, the table this row belongs to. A column taken from
        ''' another table would make the indexer raise ArgumentException. Every helper here reads
        ''' its column from this same field.
        ''' </summary>
        Public Function Iscenter_AddressNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_AddressColumn)
        End Function
        
        ''' <summary>
        ''' Clears only the Address column. The billing address column cleared by
        ''' Setcenter_BillAddressNull keeps its value, and the reverse also holds.
        ''' </summary>
        Public Sub Setcenter_AddressNull()
            Me(Me.tableistCenter.center_AddressColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' This code does not link Country to PostCode, City or Address. Each check looks at one
        ''' column, so a row can report a null country while the rest of the address is filled.
        ''' </summary>
        Public Function Iscenter_CountryNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_CountryColumn)
        End Function
        
        ''' <summary>
        ''' System.Convert.DBNull is the same object as DBNull.Value, which is the marker that
        ''' DataRow.IsNull tests for.
        ''' </summary>
        Public Sub Setcenter_CountryNull()
            Me(Me.tableistCenter.center_CountryColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' The billing post code is its own column. A True result here says nothing about
        ''' center_PostCode, which Iscenter_PostCodeNull checks separately.
        ''' </summary>
        Public Function Iscenter_BillPostCodeNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_BillPostCodeColumn)
        End Function
        
        ''' <summary>
        ''' After AcceptChanges the DBNull also becomes the original value, so a later RejectChanges
        ''' no longer brings the old billing post code back.
        ''' </summary>
        Public Sub Setcenter_BillPostCodeNull()
            Me(Me.tableistCenter.center_BillPostCodeColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' A city that holds only whitespace is stored as text and counts as not null here. Only
        ''' DBNull makes this return True, whether Setcenter_BillCityNull wrote it or the row was
        ''' loaded that way.
        ''' </summary>
        Public Function Iscenter_BillCityNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_BillCityColumn)
        End Function
        
        ''' <summary>
        ''' If a DataView sorts on this column, the row moves after this change, because DBNull
        ''' sorts before every non-null value in ascending order.
        ''' </summary>
        Public Sub Setcenter_BillCityNull()
            Me(Me.tableistCenter.center_BillCityColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' The check only reads and changes nothing, so it can be called any number of times before
        ''' reading the billing address column.
        ''' </summary>
        Public Function Iscenter_BillAddressNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_BillAddressColumn)
        End Function
        
        ''' <summary>
        ''' If the column has ReadOnly set, this assignment raises ReadOnlyException for a row
        ''' already in the table. Like every Set…Null here, it needs a writable column.
        ''' </summary>
        Public Sub Setcenter_BillAddressNull()
            Me(Me.tableistCenter.center_BillAddressColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Telephone, fax, email and web each have their own pair. Clearing all four contact fields
        ''' takes four separate Set calls, and each call raises its own change events.
        ''' </summary>
        Public Function Iscenter_TelephoneNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_TelephoneColumn)
        End Function
        
        ''' <summary>
        ''' With no edit open, each assignment is checked against enabled constraints right away.
        ''' Inside BeginEdit the checks wait for EndEdit, so several clears can be grouped into one
        ''' edit.
        ''' </summary>
        Public Sub Setcenter_TelephoneNull()
            Me(Me.tableistCenter.center_TelephoneColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Returns False when the fax column holds an empty string. Code that treats empty and
        ''' missing alike must test for both.
        ''' </summary>
        Public Function Iscenter_FaxNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_FaxColumn)
        End Function
        
        ''' <summary>
        ''' When the dataset is written with WriteXml, a column holding DBNull gets no element for
        ''' that row. After this call the fax element is gone from the output.
        ''' </summary>
        Public Sub Setcenter_FaxNull()
            Me(Me.tableistCenter.center_FaxColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_EmailNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_EmailColumn)
        End Function
        
        ''' <summary>
        ''' After the change the row's state puts it in the result of GetChanges until AcceptChanges
        ''' runs.
        ''' </summary>
        Public Sub Setcenter_EmailNull()
            Me(Me.tableistCenter.center_EmailColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Nothing is cached: each call does a single IsNull on the column, so the answer reflects
        ''' the row's default version at the time of the call.
        ''' </summary>
        Public Function Iscenter_WebNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_WebColumn)
        End Function
        
        Public Sub Setcenter_WebNull()
            Me(Me.tableistCenter.center_WebColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_TaxNumberNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_TaxNumberColumn)
        End Function
        
        ''' <summary>
        ''' Clears only the tax number column. center_EUTaxNumber is a separate column with its own
        ''' pair, and this call leaves it unchanged.
        ''' </summary>
        Public Sub Setcenter_TaxNumberNull()
            Me(Me.tableistCenter.center_TaxNumberColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_EUTaxNumberNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_EUTaxNumberColumn)
        End Function
        
        Public Sub Setcenter_EUTaxNumberNull()
            Me(Me.tableistCenter.center_EUTaxNumberColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Returns True only for DBNull. A licence value that is empty or zero still counts as
        ''' present.
        ''' </summary>
        Public Function Iscenter_LicenceNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_LicenceColumn)
        End Function
        
        Public Sub Setcenter_LicenceNull()
            Me(Me.tableistCenter.center_LicenceColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Any stored value, such as a minimum date or a zero, returns False here. Only DBNull
        ''' counts as a missing date.
        ''' </summary>
        Public Function Iscenter_DateNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_DateColumn)
        End Function
        
        ''' <summary>
        ''' In a DiffGram written after this call and before AcceptChanges, the earlier date stays
        ''' in the before section while the current row has no date.
        ''' </summary>
        Public Sub Setcenter_DateNull()
            Me(Me.tableistCenter.center_DateColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_InvoiceCopyNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_InvoiceCopyColumn)
        End Function
        
        Public Sub Setcenter_InvoiceCopyNull()
            Me(Me.tableistCenter.center_InvoiceCopyColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' A deadline of 0, if stored, is a value and returns False. Only a cleared column returns
        ''' True, so zero and missing stay distinct.
        ''' </summary>
        Public Function Iscenter_InvoiceDeadLineNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_InvoiceDeadLineColumn)
        End Function
        
        Public Sub Setcenter_InvoiceDeadLineNull()
            Me(Me.tableistCenter.center_InvoiceDeadLineColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' A stored profit of 0 returns False and DBNull returns True. Code that reads this column
        ''' must decide for itself how to treat each case.
        ''' </summary>
        Public Function Iscenter_GeneralProfitNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_GeneralProfitColumn)
        End Function
        
        Public Sub Setcenter_GeneralProfitNull()
            Me(Me.tableistCenter.center_GeneralProfitColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_ModifyFeeNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_ModifyFeeColumn)
        End Function
        
        Public Sub Setcenter_ModifyFeeNull()
            Me(Me.tableistCenter.center_ModifyFeeColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' The fee columns are checked one at a time. A row can hold a ModifyFee value while
        ''' CancelFee and StornoFee are null.
        ''' </summary>
        Public Function Iscenter_CancelFeeNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_CancelFeeColumn)
        End Function
        
        Public Sub Setcenter_CancelFeeNull()
            Me(Me.tableistCenter.center_CancelFeeColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_StornoFeeNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_StornoFeeColumn)
        End Function
        
        ''' <summary>
        ''' Clearing StornoFee does not touch StornoNone, StornoInc, StornoAdd or StornoDateFrom.
        ''' Each of those has its own Set call.
        ''' </summary>
        Public Sub Setcenter_StornoFeeNull()
            Me(Me.tableistCenter.center_StornoFeeColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_StornoNoneNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_StornoNoneColumn)
        End Function
        
        Public Sub Setcenter_StornoNoneNull()
            Me(Me.tableistCenter.center_StornoNoneColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_StornoIncNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_StornoIncColumn)
        End Function
        
        Public Sub Setcenter_StornoIncNull()
            Me(Me.tableistCenter.center_StornoIncColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' StornoAdd and StornoAddReq, which is the last pair in this class, are two separate
        ''' columns with separate null states.
        ''' </summary>
        Public Function Iscenter_StornoAddNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_StornoAddColumn)
        End Function
        
        Public Sub Setcenter_StornoAddNull()
            Me(Me.tableistCenter.center_StornoAddColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Like the other checks, this reads the proposed value while an edit is open and the
        ''' current value otherwise.
        ''' </summary>
        Public Function Iscenter_StornoDateFromNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_StornoDateFromColumn)
        End Function
        
        Public Sub Setcenter_StornoDateFromNull()
            Me(Me.tableistCenter.center_StornoDateFromColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' If this column holds a flag, DBNull is a third state beside stored True and False, and
        ''' only that state makes this return True.
        ''' </summary>
        Public Function Iscenter_CurrencyEnabledNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_CurrencyEnabledColumn)
        End Function
        
        Public Sub Setcenter_CurrencyEnabledNull()
            Me(Me.tableistCenter.center_CurrencyEnabledColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_ReceiptRequiredNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_ReceiptRequiredColumn)
        End Function
        
        Public Sub Setcenter_ReceiptRequiredNull()
            Me(Me.tableistCenter.center_ReceiptRequiredColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_DetailedInvoiceNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_DetailedInvoiceColumn)
        End Function
        
        ''' <summary>
        ''' When the row is Detached, this assignment only changes the row's own data. The table
        ''' sees it once the row is added.
        ''' </summary>
        Public Sub Setcenter_DetailedInvoiceNull()
            Me(Me.tableistCenter.center_DetailedInvoiceColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_ShowPaymentInvoiceNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_ShowPaymentInvoiceColumn)
        End Function
        
        Public Sub Setcenter_ShowPaymentInvoiceNull()
            Me(Me.tableistCenter.center_ShowPaymentInvoiceColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_ShowMiteNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_ShowMiteColumn)
        End Function
        
        Public Sub Setcenter_ShowMiteNull()
            Me(Me.tableistCenter.center_ShowMiteColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' If a DataRelation uses this column as a child key, an enabled ForeignKeyConstraint
        ''' accepts DBNull. The row then has no parent, and GetParentRow on that relation returns
        ''' Nothing.
        ''' </summary>
        Public Function Iscenter_defaultcurrency_UniIdNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_defaultcurrency_UniIdColumn)
        End Function
        
        Public Sub Setcenter_defaultcurrency_UniIdNull()
            Me(Me.tableistCenter.center_defaultcurrency_UniIdColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_bookkeeper_UniIdNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_bookkeeper_UniIdColumn)
        End Function
        
        ''' <summary>
        ''' Clearing this identifier column follows the same foreign key rule as
        ''' center_defaultcurrency_UniId when a relation uses it: the null key passes constraint
        ''' checks and links to no parent row.
        ''' </summary>
        Public Sub Setcenter_bookkeeper_UniIdNull()
            Me(Me.tableistCenter.center_bookkeeper_UniIdColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_CRSFilePathNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_CRSFilePathColumn)
        End Function
        
        Public Sub Setcenter_CRSFilePathNull()
            Me(Me.tableistCenter.center_CRSFilePathColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Uses the column name as it stands. The check reports only whether the value is DBNull,
        ''' and says nothing about whether a stored value is well formed.
        ''' </summary>
        Public Function Iscenter_NUraIPNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_NUraIPColumn)
        End Function
        
        Public Sub Setcenter_NUraIPNull()
            Me(Me.tableistCenter.center_NUraIPColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_NALoginNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_NALoginColumn)
        End Function
        
        Public Sub Setcenter_NALoginNull()
            Me(Me.tableistCenter.center_NALoginColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_NAPasswordNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_NAPasswordColumn)
        End Function
        
        Public Sub Setcenter_NAPasswordNull()
            Me(Me.tableistCenter.center_NAPasswordColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' center_FinancialClose and center_FinancialCloseDate are separate columns. Checking one
        ''' gives no answer about the other.
        ''' </summary>
        Public Function Iscenter_FinancialCloseNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_FinancialCloseColumn)
        End Function
        
        Public Sub Setcenter_FinancialCloseNull()
            Me(Me.tableistCenter.center_FinancialCloseColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' A stored value of zero length is still a value, so this returns False for it. Only
        ''' DBNull counts as no logo.
        ''' </summary>
        Public Function Iscenter_CompanyLogoNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_CompanyLogoColumn)
        End Function
        
        Public Sub Setcenter_CompanyLogoNull()
            Me(Me.tableistCenter.center_CompanyLogoColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_LockNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_LockColumn)
        End Function
        
        Public Sub Setcenter_LockNull()
            Me(Me.tableistCenter.center_LockColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_VersionMajorNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_VersionMajorColumn)
        End Function
        
        ''' <summary>
        ''' Major, Minor and Build are three independent columns. Clearing Major leaves Minor and
        ''' Build unchanged, so a row can hold a partly null version.
        ''' </summary>
        Public Sub Setcenter_VersionMajorNull()
            Me(Me.tableistCenter.center_VersionMajorColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_VersionMinorNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_VersionMinorColumn)
        End Function
        
        Public Sub Setcenter_VersionMinorNull()
            Me(Me.tableistCenter.center_VersionMinorColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_VersionBuildNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_VersionBuildColumn)
        End Function
        
        ''' <summary>
        ''' To clear the whole version, call all three Set…Null members. Inside one BeginEdit and
        ''' EndEdit block they commit together and raise RowChanged once.
        ''' </summary>
        Public Sub Setcenter_VersionBuildNull()
            Me(Me.tableistCenter.center_VersionBuildColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_PdfFilesPathNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_PdfFilesPathColumn)
        End Function
        
        Public Sub Setcenter_PdfFilesPathNull()
            Me(Me.tableistCenter.center_PdfFilesPathColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_BookKeepingMarkDeliveredNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_BookKeepingMarkDeliveredColumn)
        End Function
        
        Public Sub Setcenter_BookKeepingMarkDeliveredNull()
            Me(Me.tableistCenter.center_BookKeepingMarkDeliveredColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Column events from this call arrive with DBNull as the proposed value. A ColumnChanging
        ''' handler can see the clear before it is stored.
        ''' </summary>
        Public Function Iscenter_UsePartnerBookingCodeNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_UsePartnerBookingCodeColumn)
        End Function
        
        Public Sub Setcenter_UsePartnerBookingCodeNull()
            Me(Me.tableistCenter.center_UsePartnerBookingCodeColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_InvoiceAdvanceNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_InvoiceAdvanceColumn)
        End Function
        
        Public Sub Setcenter_InvoiceAdvanceNull()
            Me(Me.tableistCenter.center_InvoiceAdvanceColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_InvoicePaymentrequestNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_InvoicePaymentrequestColumn)
        End Function
        
        Public Sub Setcenter_InvoicePaymentrequestNull()
            Me(Me.tableistCenter.center_InvoicePaymentrequestColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_InvoiceOppressNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_InvoiceOppressColumn)
        End Function
        
        Public Sub Setcenter_InvoiceOppressNull()
            Me(Me.tableistCenter.center_InvoiceOppressColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' The invoice number and cash receipt number columns are checked separately, even though
        ''' their names follow the same pattern.
        ''' </summary>
        Public Function Iscenter_InvoiceNumberYearlyNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_InvoiceNumberYearlyColumn)
        End Function
        
        Public Sub Setcenter_InvoiceNumberYearlyNull()
            Me(Me.tableistCenter.center_InvoiceNumberYearlyColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_CashReceiptNumberYearlyNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_CashReceiptNumberYearlyColumn)
        End Function
        
        Public Sub Setcenter_CashReceiptNumberYearlyNull()
            Me(Me.tableistCenter.center_CashReceiptNumberYearlyColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_FinancialCloseDateNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_FinancialCloseDateColumn)
        End Function
        
        ''' <summary>
        ''' Clears only the close date. The center_FinancialClose column keeps its current value.
        ''' </summary>
        Public Sub Setcenter_FinancialCloseDateNull()
            Me(Me.tableistCenter.center_FinancialCloseDateColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_InvoiceMarginNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_InvoiceMarginColumn)
        End Function
        
        Public Sub Setcenter_InvoiceMarginNull()
            Me(Me.tableistCenter.center_InvoiceMarginColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_ClientCodeIsNumberNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_ClientCodeIsNumberColumn)
        End Function
        
        Public Sub Setcenter_ClientCodeIsNumberNull()
            Me(Me.tableistCenter.center_ClientCodeIsNumberColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_InvoiceCheckFulFilmentNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_InvoiceCheckFulFilmentColumn)
        End Function
        
        Public Sub Setcenter_InvoiceCheckFulFilmentNull()
            Me(Me.tableistCenter.center_InvoiceCheckFulFilmentColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_GenerateInvoiceNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_GenerateInvoiceColumn)
        End Function
        
        Public Sub Setcenter_GenerateInvoiceNull()
            Me(Me.tableistCenter.center_GenerateInvoiceColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_GenerateDaysNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_GenerateDaysColumn)
        End Function
        
        Public Sub Setcenter_GenerateDaysNull()
            Me(Me.tableistCenter.center_GenerateDaysColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Ticket and Voucher are two unrelated columns here. Each one's null state is read and set
        ''' by its own pair.
        ''' </summary>
        Public Function Iscenter_TicketNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_TicketColumn)
        End Function
        
        Public Sub Setcenter_TicketNull()
            Me(Me.tableistCenter.center_TicketColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_VoucherNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_VoucherColumn)
        End Function
        
        Public Sub Setcenter_VoucherNull()
            Me(Me.tableistCenter.center_VoucherColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_InvoiceWithoutInsuranceNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_InvoiceWithoutInsuranceColumn)
        End Function
        
        Public Sub Setcenter_InvoiceWithoutInsuranceNull()
            Me(Me.tableistCenter.center_InvoiceWithoutInsuranceColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_DetailedAdvanceInvoiceNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_DetailedAdvanceInvoiceColumn)
        End Function
        
        Public Sub Setcenter_DetailedAdvanceInvoiceNull()
            Me(Me.tableistCenter.center_DetailedAdvanceInvoiceColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_InvoiceRequiredNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_InvoiceRequiredColumn)
        End Function
        
        Public Sub Setcenter_InvoiceRequiredNull()
            Me(Me.tableistCenter.center_InvoiceRequiredColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' UniqueOrder, UniqueOrderForm, UniqueVoucher, UniqueConfirmation and UniqueRequest are
        ''' five separate columns. A True result here covers only the first.
        ''' </summary>
        Public Function Iscenter_UniqueOrderNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_UniqueOrderColumn)
        End Function
        
        Public Sub Setcenter_UniqueOrderNull()
            Me(Me.tableistCenter.center_UniqueOrderColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_UniqueOrderFormNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_UniqueOrderFormColumn)
        End Function
        
        Public Sub Setcenter_UniqueOrderFormNull()
            Me(Me.tableistCenter.center_UniqueOrderFormColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_UniqueVoucherNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_UniqueVoucherColumn)
        End Function
        
        Public Sub Setcenter_UniqueVoucherNull()
            Me(Me.tableistCenter.center_UniqueVoucherColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_UniqueConfirmationNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_UniqueConfirmationColumn)
        End Function
        
        ''' <summary>
        ''' Clears only center_UniqueConfirmation. The other Unique columns keep their values.
        ''' </summary>
        Public Sub Setcenter_UniqueConfirmationNull()
            Me(Me.tableistCenter.center_UniqueConfirmationColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_UniqueRequestNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_UniqueRequestColumn)
        End Function
        
        Public Sub Setcenter_UniqueRequestNull()
            Me(Me.tableistCenter.center_UniqueRequestColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' This default supplier currency column is separate from center_defaultcurrency_UniId.
        ''' Either one can be null while the other is set.
        ''' </summary>
        Public Function Iscenter_DefaultSupplierCurrency_UniIdNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_DefaultSupplierCurrency_UniIdColumn)
        End Function
        
        Public Sub Setcenter_DefaultSupplierCurrency_UniIdNull()
            Me(Me.tableistCenter.center_DefaultSupplierCurrency_UniIdColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_ReservationDeadlineNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_ReservationDeadlineColumn)
        End Function
        
        Public Sub Setcenter_ReservationDeadlineNull()
            Me(Me.tableistCenter.center_ReservationDeadlineColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Among the reservation columns, deadline, conditional and max length each keep their own
        ''' null state. Clearing one leaves the others as they were.
        ''' </summary>
        Public Function Iscenter_ReservationConditionalNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_ReservationConditionalColumn)
        End Function
        
        Public Sub Setcenter_ReservationConditionalNull()
            Me(Me.tableistCenter.center_ReservationConditionalColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_ReservationMaxLengthNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_ReservationMaxLengthColumn)
        End Function
        
        Public Sub Setcenter_ReservationMaxLengthNull()
            Me(Me.tableistCenter.center_ReservationMaxLengthColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Despite the similar names, CashReceiptandInvoice and InvoiceandCashReceipt are different
        ''' columns. This check reads only the first.
        ''' </summary>
        Public Function Iscenter_CashReceiptandInvoiceNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_CashReceiptandInvoiceColumn)
        End Function
        
        Public Sub Setcenter_CashReceiptandInvoiceNull()
            Me(Me.tableistCenter.center_CashReceiptandInvoiceColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_InvoiceandCashReceiptNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_InvoiceandCashReceiptColumn)
        End Function
        
        ''' <summary>
        ''' Clears center_InvoiceandCashReceipt only. center_CashReceiptandInvoice is unaffected.
        ''' </summary>
        Public Sub Setcenter_InvoiceandCashReceiptNull()
            Me(Me.tableistCenter.center_InvoiceandCashReceiptColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_ManualCashRegisterNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_ManualCashRegisterColumn)
        End Function
        
        Public Sub Setcenter_ManualCashRegisterNull()
            Me(Me.tableistCenter.center_ManualCashRegisterColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_CheckonInvoiceNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_CheckonInvoiceColumn)
        End Function
        
        Public Sub Setcenter_CheckonInvoiceNull()
            Me(Me.tableistCenter.center_CheckonInvoiceColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' The Package and NonPackage general profit columns are checked separately. A row can have
        ''' one of them null and the other set.
        ''' </summary>
        Public Function Iscenter_PackageWithGeneralProfitNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_PackageWithGeneralProfitColumn)
        End Function
        
        Public Sub Setcenter_PackageWithGeneralProfitNull()
            Me(Me.tableistCenter.center_PackageWithGeneralProfitColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_NonPackageWithGeneralProfitNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_NonPackageWithGeneralProfitColumn)
        End Function
        
        ''' <summary>
        ''' Clears the non-package column alone. The package column and center_GeneralProfit keep
        ''' their values.
        ''' </summary>
        Public Sub Setcenter_NonPackageWithGeneralProfitNull()
            Me(Me.tableistCenter.center_NonPackageWithGeneralProfitColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_PackageDiscountNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_PackageDiscountColumn)
        End Function
        
        Public Sub Setcenter_PackageDiscountNull()
            Me(Me.tableistCenter.center_PackageDiscountColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_PaySupplierAfterConfirmedNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_PaySupplierAfterConfirmedColumn)
        End Function
        
        Public Sub Setcenter_PaySupplierAfterConfirmedNull()
            Me(Me.tableistCenter.center_PaySupplierAfterConfirmedColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_CurrencyRateImportNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_CurrencyRateImportColumn)
        End Function
        
        Public Sub Setcenter_CurrencyRateImportNull()
            Me(Me.tableistCenter.center_CurrencyRateImportColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' ReservationStornoInvoiceAdvance and ReservationStornoInvoice are distinct columns, each
        ''' with its own pair.
        ''' </summary>
        Public Function Iscenter_ReservationStornoInvoiceAdvanceNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_ReservationStornoInvoiceAdvanceColumn)
        End Function
        
        Public Sub Setcenter_ReservationStornoInvoiceAdvanceNull()
            Me(Me.tableistCenter.center_ReservationStornoInvoiceAdvanceColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_ReservationStornoInvoiceNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_ReservationStornoInvoiceColumn)
        End Function
        
        Public Sub Setcenter_ReservationStornoInvoiceNull()
            Me(Me.tableistCenter.center_ReservationStornoInvoiceColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_GenerateAdvanceInvoiceNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_GenerateAdvanceInvoiceColumn)
        End Function
        
        Public Sub Setcenter_GenerateAdvanceInvoiceNull()
            Me(Me.tableistCenter.center_GenerateAdvanceInvoiceColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Returns False for any stored code, including an empty one. Only DBNull makes this return
        ''' True.
        ''' </summary>
        Public Function Iscenter_ModulesCodeNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_ModulesCodeColumn)
        End Function
        
        Public Sub Setcenter_ModulesCodeNull()
            Me(Me.tableistCenter.center_ModulesCodeColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_EventLogMonthNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_EventLogMonthColumn)
        End Function
        
        Public Sub Setcenter_EventLogMonthNull()
            Me(Me.tableistCenter.center_EventLogMonthColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' If a relation uses this column as a child key, DBNull leaves the row with no parent, and
        ''' an enabled foreign key constraint accepts it.
        ''' </summary>
        Public Function Iscenter_tokeninvtype_UniIdNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_tokeninvtype_UniIdColumn)
        End Function
        
        Public Sub Setcenter_tokeninvtype_UniIdNull()
            Me(Me.tableistCenter.center_tokeninvtype_UniIdColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_StornoAddReqNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_StornoAddReqColumn)
        End Function
        
        ''' <summary>
        ''' This is the last clear in the class and follows the same rules as the others: it changes
        ''' the row state and fires events, and it raises an exception if the column disallows
        ''' DBNull or is read-only.
        ''' </summary>
        Public Sub Setcenter_StornoAddReqNull()
            Me(Me.tableistCenter.center_StornoAddReqColumn) = System.Convert.DBNull
        End Sub
    End Class
    
End Class
