' Adds null handling to the istCenterRow typed row of CenterDS. For each listed column, an Is…Null
' function passes that column's DataColumn object, reached through tableistCenter, to
' DataRow.IsNull. For every column except the last, a matching Set…Null sub writes Convert.DBNull
' into that cell through the row indexer. The only shared state is the row's own values. The pairs
' can be called in any order, and a Set…Null followed by its Is…Null returns True unless a
' ColumnChanging handler replaced the proposed value. All of them read or write the row's default
' version: the proposed value during an edit, otherwise the current one.
Imports System

Partial Public Class CenterDS
    Inherits DataSet
    
    Partial Public Class istCenterRow
        Inherits DataRow
        
        ''' <summary>
        ''' IsNull reads the row's default version: the proposed value while a BeginEdit is open,
        ''' otherwise the current value. A null written earlier in the same edit therefore shows up
        ''' here before EndEdit.
        ''' </summary>
        Public Function Iscenter_DutyNumberNull() As Boolean
            ' The lookup uses the DataColumn object from tableistCenter rather than a name string,
            ' so no name lookup happens. DataRow checks that the column belongs to the row's own
            ' table and throws ArgumentException if it does not.
            Return Me.IsNull(Me.tableistCenter.center_DutyNumberColumn)
        End Function
        
        ''' <summary>
        ''' Writing through the row indexer raises the table's ColumnChanging and then ColumnChanged
        ''' events. Outside an edit, a row in the Unchanged state becomes Modified, so
        ''' DataSet.GetChanges and HasChanges pick it up.
        ''' </summary>
        Public Sub Setcenter_DutyNumberNull()
            ' Convert.DBNull is the same object as DBNull.Value, the marker ADO.NET uses for a
            ' missing cell. Storing a zero here would not make Iscenter_DutyNumberNull return
            ' True.
            Me(Me.tableistCenter.center_DutyNumberColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Worked case: a row loaded with no collateral value returns True. After a value is
        ''' assigned it returns False. After Setcenter_CollateralNull it returns True again, and
        ''' RejectChanges before any AcceptChanges restores the loaded state.
        ''' </summary>
        Public Function Iscenter_CollateralNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_CollateralColumn)
        End Function
        
        ''' <summary>
        ''' If the column was defined with AllowDBNull set to False, this write is rejected with
        ''' NoNullAllowedException and the cell keeps its value. A column marked ReadOnly can also
        ''' reject the write with ReadOnlyException.
        ''' </summary>
        Public Sub Setcenter_CollateralNull()
            Me(Me.tableistCenter.center_CollateralColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' A deleted row has no current or proposed version to read, so both this check and its
        ''' setter throw DeletedRowInaccessibleException. Skip rows whose RowState is Deleted when
        ''' looping over the table.
        ''' </summary>
        Public Function Iscenter_ProxyHostNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_ProxyHostColumn)
        End Function
        
        ''' <summary>
        ''' Inside BeginEdit, the DBNull is held only as the proposed value. CancelEdit discards it,
        ''' and EndEdit makes it the current value, which AcceptChanges later turns into the
        ''' original one.
        ''' </summary>
        Public Sub Setcenter_ProxyHostNull()
            Me(Me.tableistCenter.center_ProxyHostColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' While this returns True, converting the stored cell straight to a number fails, because
        ''' DBNull.Value cannot be cast to a numeric type and raises InvalidCastException. Testing
        ''' here first avoids that.
        ''' </summary>
        Public Function Iscenter_ProxyPortNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_ProxyPortColumn)
        End Function
        
        ''' <summary>
        ''' A ColumnChanging handler may replace ProposedValue in its event arguments. The cell then
        ''' ends up holding the handler's value instead of DBNull, and Iscenter_ProxyPortNull can
        ''' return False right after this call.
        ''' </summary>
        Public Sub Setcenter_ProxyPortNull()
            Me(Me.tableistCenter.center_ProxyPortColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Each pair touches exactly one column. Clearing the login leaves the host, port and
        ''' password cells as they were, so clearing a whole group of settings takes one setter call
        ''' per column.
        ''' </summary>
        Public Function Iscenter_ProxyLoginNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_ProxyLoginColumn)
        End Function
        
        Public Sub Setcenter_ProxyLoginNull()
            Me(Me.tableistCenter.center_ProxyLoginColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_ProxyPasswordNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_ProxyPasswordColumn)
        End Function
        
        Public Sub Setcenter_ProxyPasswordNull()
            Me(Me.tableistCenter.center_ProxyPasswordColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Whatever the column's data type, this is the way to tell an absent value from a stored
        ''' False or 0, because DBNull.Value equals neither of them.
        ''' </summary>
        Public Function Iscenter_FlightTicketImportNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_FlightTicketImportColumn)
        End Function
        
        ''' <summary>
        ''' When the row is later saved through a data adapter, the DBNull in this cell is sent to
        ''' the database as NULL.
        ''' </summary>
        Public Sub Setcenter_FlightTicketImportNull()
            Me(Me.tableistCenter.center_FlightTicketImportColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Only the default version is examined. To ask whether the original, last accepted value
        ''' was null, call IsNull with DataRowVersion.Original, which none of these functions pass.
        ''' </summary>
        Public Function Iscenter_UpdateDirNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_UpdateDirColumn)
        End Function
        
        Public Sub Setcenter_UpdateDirNull()
            Me(Me.tableistCenter.center_UpdateDirColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' A row created with NewRow but not yet added to the table is Detached, yet it already
        ''' holds a proposed record, so these checks and setters work on it before Rows.Add.
        ''' </summary>
        Public Function Iscenter_TokenCodeNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_TokenCodeColumn)
        End Function
        
        Public Sub Setcenter_TokenCodeNull()
            Me(Me.tableistCenter.center_TokenCodeColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_IndividualCatalogCodeNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_IndividualCatalogCodeColumn)
        End Function
        
        ''' <summary>
        ''' Any expression column whose formula refers to this column is re-evaluated when the value
        ''' changes, so derived values in the table follow the null.
        ''' </summary>
        Public Sub Setcenter_IndividualCatalogCodeNull()
            Me(Me.tableistCenter.center_IndividualCatalogCodeColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_ReservationRetroNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_ReservationRetroColumn)
        End Function
        
        ''' <summary>
        ''' A DataView filtered or sorted on this column re-evaluates the row after the change. The
        ''' row can move within such a view or drop out of one that excludes nulls.
        ''' </summary>
        Public Sub Setcenter_ReservationRetroNull()
            Me(Me.tableistCenter.center_ReservationRetroColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_InvoiceClientTransferNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_InvoiceClientTransferColumn)
        End Function
        
        Public Sub Setcenter_InvoiceClientTransferNull()
            Me(Me.tableistCenter.center_InvoiceClientTransferColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_StornoInvoiceOnResModNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_StornoInvoiceOnResModColumn)
        End Function
        
        ''' <summary>
        ''' DataSet supports concurrent reads, but these setters write. Calls from more than one
        ''' thread need the caller's own locking around the row.
        ''' </summary>
        Public Sub Setcenter_StornoInvoiceOnResModNull()
            Me(Me.tableistCenter.center_StornoInvoiceOnResModColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_PaymentDeadlineTextNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_PaymentDeadlineTextColumn)
        End Function
        
        ''' <summary>
        ''' When the data set is written with WriteXml, a DBNull cell produces no element for this
        ''' column. Reading that XML back leaves the column null again.
        ''' </summary>
        Public Sub Setcenter_PaymentDeadlineTextNull()
            Me(Me.tableistCenter.center_PaymentDeadlineTextColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Merge copies DBNull cells like any other value. A null set here can therefore replace a
        ''' value in a target CenterDS whose row matches by primary key.
        ''' </summary>
        Public Function Iscenter_MediaOnReportsNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_MediaOnReportsColumn)
        End Function
        
        Public Sub Setcenter_MediaOnReportsNull()
            Me(Me.tableistCenter.center_MediaOnReportsColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_InsuranceInvoiceCopyNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_InsuranceInvoiceCopyColumn)
        End Function
        
        Public Sub Setcenter_InsuranceInvoiceCopyNull()
            Me(Me.tableistCenter.center_InsuranceInvoiceCopyColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_FlightTicketInvoicingNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_FlightTicketInvoicingColumn)
        End Function
        
        Public Sub Setcenter_FlightTicketInvoicingNull()
            Me(Me.tableistCenter.center_FlightTicketInvoicingColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Worked case for a day count: a stored 0 makes Iscenter_StornoDaysNull return False, and
        ''' only DBNull makes it True. Code that wants missing to mean zero must map the two itself.
        ''' </summary>
        Public Function Iscenter_StornoDaysNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_StornoDaysColumn)
        End Function
        
        Public Sub Setcenter_StornoDaysNull()
            Me(Me.tableistCenter.center_StornoDaysColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_PaqReqUseContractPriceNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_PaqReqUseContractPriceColumn)
        End Function
        
        Public Sub Setcenter_PaqReqUseContractPriceNull()
            Me(Me.tableistCenter.center_PaqReqUseContractPriceColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_StornoMustPrintNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_StornoMustPrintColumn)
        End Function
        
        Public Sub Setcenter_StornoMustPrintNull()
            Me(Me.tableistCenter.center_StornoMustPrintColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' The four margin columns are separate cells. Clearing the top margin leaves the bottom,
        ''' left and right values unchanged, and each margin check reports only on its own cell.
        ''' </summary>
        Public Function Iscenter_TopMarginNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_TopMarginColumn)
        End Function
        
        Public Sub Setcenter_TopMarginNull()
            Me(Me.tableistCenter.center_TopMarginColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_BottomMarginNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_BottomMarginColumn)
        End Function
        
        Public Sub Setcenter_BottomMarginNull()
            Me(Me.tableistCenter.center_BottomMarginColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_LeftMarginNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_LeftMarginColumn)
        End Function
        
        Public Sub Setcenter_LeftMarginNull()
            Me(Me.tableistCenter.center_LeftMarginColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_RightMarginNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_RightMarginColumn)
        End Function
        
        Public Sub Setcenter_RightMarginNull()
            Me(Me.tableistCenter.center_RightMarginColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_VoucherDoubleNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_VoucherDoubleColumn)
        End Function
        
        Public Sub Setcenter_VoucherDoubleNull()
            Me(Me.tableistCenter.center_VoucherDoubleColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Calling AcceptChanges after this setter makes DBNull the original value as well. After
        ''' that, RejectChanges can no longer bring back the value the cell held before.
        ''' </summary>
        Public Function Iscenter_TransDayDiffNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_TransDayDiffColumn)
        End Function
        
        Public Sub Setcenter_TransDayDiffNull()
            Me(Me.tableistCenter.center_TransDayDiffColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_FTinvoiceNumberNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_FTinvoiceNumberColumn)
        End Function
        
        Public Sub Setcenter_FTinvoiceNumberNull()
            Me(Me.tableistCenter.center_FTinvoiceNumberColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_FTinvoicePassangerNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_FTinvoicePassangerColumn)
        End Function
        
        Public Sub Setcenter_FTinvoicePassangerNull()
            Me(Me.tableistCenter.center_FTinvoicePassangerColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_FTinvoiceRealizeServiceNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_FTinvoiceRealizeServiceColumn)
        End Function
        
        Public Sub Setcenter_FTinvoiceRealizeServiceNull()
            Me(Me.tableistCenter.center_FTinvoiceRealizeServiceColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_FTinvoicePretenceNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_FTinvoicePretenceColumn)
        End Function
        
        Public Sub Setcenter_FTinvoicePretenceNull()
            Me(Me.tableistCenter.center_FTinvoicePretenceColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_FTinvoiceAskNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_FTinvoiceAskColumn)
        End Function
        
        Public Sub Setcenter_FTinvoiceAskNull()
            Me(Me.tableistCenter.center_FTinvoiceAskColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' In Visual Basic, testing the raw cell with Is Nothing gives False for DBNull. IsDBNull
        ''' on the cell value gives the same answer as these Is…Null functions.
        ''' </summary>
        Public Function Iscenter_FTRegFeeToPriceNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_FTRegFeeToPriceColumn)
        End Function
        
        Public Sub Setcenter_FTRegFeeToPriceNull()
            Me(Me.tableistCenter.center_FTRegFeeToPriceColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_FTRegFeeToTAXNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_FTRegFeeToTAXColumn)
        End Function
        
        Public Sub Setcenter_FTRegFeeToTAXNull()
            Me(Me.tableistCenter.center_FTRegFeeToTAXColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_FTRegFeeSeparateNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_FTRegFeeSeparateColumn)
        End Function
        
        Public Sub Setcenter_FTRegFeeSeparateNull()
            Me(Me.tableistCenter.center_FTRegFeeSeparateColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' For a column typed with a System.Data.SqlTypes structure, IsNull also returns True when
        ''' the stored structure is its own Null value, not only when the cell holds DBNull.
        ''' </summary>
        Public Function Iscenter_ftpricerealserv_TechIdNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_ftpricerealserv_TechIdColumn)
        End Function
        
        Public Sub Setcenter_ftpricerealserv_TechIdNull()
            Me(Me.tableistCenter.center_ftpricerealserv_TechIdColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_fttaxrealserv_TechIdNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_fttaxrealserv_TechIdColumn)
        End Function
        
        Public Sub Setcenter_fttaxrealserv_TechIdNull()
            Me(Me.tableistCenter.center_fttaxrealserv_TechIdColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_ftregfeerealserv_TechIdNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_ftregfeerealserv_TechIdColumn)
        End Function
        
        Public Sub Setcenter_ftregfeerealserv_TechIdNull()
            Me(Me.tableistCenter.center_ftregfeerealserv_TechIdColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_fthandlingfeerealserv_TechIdNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_fthandlingfeerealserv_TechIdColumn)
        End Function
        
        Public Sub Setcenter_fthandlingfeerealserv_TechIdNull()
            Me(Me.tableistCenter.center_fthandlingfeerealserv_TechIdColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' DataTable.Select with a filter of the form column IS NULL finds exactly the rows for
        ''' which this function returns True.
        ''' </summary>
        Public Function Iscenter_InvoiceInHeaderNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_InvoiceInHeaderColumn)
        End Function
        
        Public Sub Setcenter_InvoiceInHeaderNull()
            Me(Me.tableistCenter.center_InvoiceInHeaderColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_ServiceCommentOnContractNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_ServiceCommentOnContractColumn)
        End Function
        
        Public Sub Setcenter_ServiceCommentOnContractNull()
            Me(Me.tableistCenter.center_ServiceCommentOnContractColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_CheckSupplierNumberNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_CheckSupplierNumberColumn)
        End Function
        
        Public Sub Setcenter_CheckSupplierNumberNull()
            Me(Me.tableistCenter.center_CheckSupplierNumberColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' In an ascending DataView sort on this column, rows holding DBNull come before rows
        ''' holding values, so clearing a cell can move its row to the top of such a view.
        ''' </summary>
        Public Function Iscenter_Accompic_UrlNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_Accompic_UrlColumn)
        End Function
        
        Public Sub Setcenter_Accompic_UrlNull()
            Me(Me.tableistCenter.center_Accompic_UrlColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_PaypromptTextOnReservationNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_PaypromptTextOnReservationColumn)
        End Function
        
        Public Sub Setcenter_PaypromptTextOnReservationNull()
            Me(Me.tableistCenter.center_PaypromptTextOnReservationColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_inv_PriceIsZeroNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_inv_PriceIsZeroColumn)
        End Function
        
        Public Sub Setcenter_inv_PriceIsZeroNull()
            Me(Me.tableistCenter.center_inv_PriceIsZeroColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_GenerateInvoiceWithBrokerageNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_GenerateInvoiceWithBrokerageColumn)
        End Function
        
        Public Sub Setcenter_GenerateInvoiceWithBrokerageNull()
            Me(Me.tableistCenter.center_GenerateInvoiceWithBrokerageColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_tokenstat_UniId_OnInvoiceNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_tokenstat_UniId_OnInvoiceColumn)
        End Function
        
        Public Sub Setcenter_tokenstat_UniId_OnInvoiceNull()
            Me(Me.tableistCenter.center_tokenstat_UniId_OnInvoiceColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Worked case across rows: if 3 of 10 rows hold DBNull in this column, a loop counting
        ''' True results gives 3, the same 3 rows an IS NULL filter returns.
        ''' </summary>
        Public Function Iscenter_tokenstat_UniId_OnReceiptNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_tokenstat_UniId_OnReceiptColumn)
        End Function
        
        Public Sub Setcenter_tokenstat_UniId_OnReceiptNull()
            Me(Me.tableistCenter.center_tokenstat_UniId_OnReceiptColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_FTInvoiceRouteNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_FTInvoiceRouteColumn)
        End Function
        
        Public Sub Setcenter_FTInvoiceRouteNull()
            Me(Me.tableistCenter.center_FTInvoiceRouteColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_FTInvoiceCommentNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_FTInvoiceCommentColumn)
        End Function
        
        Public Sub Setcenter_FTInvoiceCommentNull()
            Me(Me.tableistCenter.center_FTInvoiceCommentColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_ftdiscountrealserv_TechIdNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_ftdiscountrealserv_TechIdColumn)
        End Function
        
        Public Sub Setcenter_ftdiscountrealserv_TechIdNull()
            Me(Me.tableistCenter.center_ftdiscountrealserv_TechIdColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_FTDiscountToPriceNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_FTDiscountToPriceColumn)
        End Function
        
        Public Sub Setcenter_FTDiscountToPriceNull()
            Me(Me.tableistCenter.center_FTDiscountToPriceColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Worked case: in a freshly loaded table with 10 Unchanged rows, calling this setter on 2
        ''' rows whose cell held a value makes GetChanges(DataRowState.Modified) return those 2
        ''' rows.
        ''' </summary>
        Public Function Iscenter_FTDiscountSeparateNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_FTDiscountSeparateColumn)
        End Function
        
        Public Sub Setcenter_FTDiscountSeparateNull()
            Me(Me.tableistCenter.center_FTDiscountSeparateColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_UseCorrectionInvoiceNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_UseCorrectionInvoiceColumn)
        End Function
        
        Public Sub Setcenter_UseCorrectionInvoiceNull()
            Me(Me.tableistCenter.center_UseCorrectionInvoiceColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_Default_realserv_TechIdNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_Default_realserv_TechIdColumn)
        End Function
        
        Public Sub Setcenter_Default_realserv_TechIdNull()
            Me(Me.tableistCenter.center_Default_realserv_TechIdColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_DefaultFT_office_TechIdNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_DefaultFT_office_TechIdColumn)
        End Function
        
        Public Sub Setcenter_DefaultFT_office_TechIdNull()
            Me(Me.tableistCenter.center_DefaultFT_office_TechIdColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_ReservationMustInsuredNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_ReservationMustInsuredColumn)
        End Function
        
        Public Sub Setcenter_ReservationMustInsuredNull()
            Me(Me.tableistCenter.center_ReservationMustInsuredColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_fprealserv_TechIdNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_fprealserv_TechIdColumn)
        End Function
        
        Public Sub Setcenter_fprealserv_TechIdNull()
            Me(Me.tableistCenter.center_fprealserv_TechIdColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_DefaultBSPPretence_UniIdNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_DefaultBSPPretence_UniIdColumn)
        End Function
        
        Public Sub Setcenter_DefaultBSPPretence_UniIdNull()
            Me(Me.tableistCenter.center_DefaultBSPPretence_UniIdColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' A row that is still in the Added state stays Added after this call. Only Unchanged rows
        ''' turn Modified, so an insert is not turned into an update.
        ''' </summary>
        Public Function Iscenter_SMTPHostNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_SMTPHostColumn)
        End Function
        
        Public Sub Setcenter_SMTPHostNull()
            Me(Me.tableistCenter.center_SMTPHostColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_SMTPPortNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_SMTPPortColumn)
        End Function
        
        Public Sub Setcenter_SMTPPortNull()
            Me(Me.tableistCenter.center_SMTPPortColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_SMTPUserNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_SMTPUserColumn)
        End Function
        
        Public Sub Setcenter_SMTPUserNull()
            Me(Me.tableistCenter.center_SMTPUserColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_SMTPPasswordNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_SMTPPasswordColumn)
        End Function
        
        Public Sub Setcenter_SMTPPasswordNull()
            Me(Me.tableistCenter.center_SMTPPasswordColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_AtlasDailyNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_AtlasDailyColumn)
        End Function
        
        Public Sub Setcenter_AtlasDailyNull()
            Me(Me.tableistCenter.center_AtlasDailyColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_AtlasMonthlyNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_AtlasMonthlyColumn)
        End Function
        
        Public Sub Setcenter_AtlasMonthlyNull()
            Me(Me.tableistCenter.center_AtlasMonthlyColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_AtlasEmailNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_AtlasEmailColumn)
        End Function
        
        Public Sub Setcenter_AtlasEmailNull()
            Me(Me.tableistCenter.center_AtlasEmailColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_AtlasSubjectNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_AtlasSubjectColumn)
        End Function
        
        Public Sub Setcenter_AtlasSubjectNull()
            Me(Me.tableistCenter.center_AtlasSubjectColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_InsuranceSendingNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_InsuranceSendingColumn)
        End Function
        
        Public Sub Setcenter_InsuranceSendingNull()
            Me(Me.tableistCenter.center_InsuranceSendingColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' The value is stored between the ColumnChanging and ColumnChanged events. A ColumnChanged
        ''' handler that calls Iscenter_AtlasFromNull already sees True.
        ''' </summary>
        Public Function Iscenter_AtlasFromNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_AtlasFromColumn)
        End Function
        
        Public Sub Setcenter_AtlasFromNull()
            Me(Me.tableistCenter.center_AtlasFromColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_user_TechId_ColombusNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_user_TechId_ColombusColumn)
        End Function
        
        Public Sub Setcenter_user_TechId_ColombusNull()
            Me(Me.tableistCenter.center_user_TechId_ColombusColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_office_TechId_ColombusNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_office_TechId_ColombusColumn)
        End Function
        
        Public Sub Setcenter_office_TechId_ColombusNull()
            Me(Me.tableistCenter.center_office_TechId_ColombusColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_ColombusFolderNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_ColombusFolderColumn)
        End Function
        
        Public Sub Setcenter_ColombusFolderNull()
            Me(Me.tableistCenter.center_ColombusFolderColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_ColombusNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_ColombusColumn)
        End Function
        
        Public Sub Setcenter_ColombusNull()
            Me(Me.tableistCenter.center_ColombusColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' If a ColumnChanging handler throws, the write is abandoned, the cell keeps its previous
        ''' value, and the exception reaches the caller of this setter.
        ''' </summary>
        Public Function Iscenter_InsuranceInvoicePassengerNameNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_InsuranceInvoicePassengerNameColumn)
        End Function
        
        Public Sub Setcenter_InsuranceInvoicePassengerNameNull()
            Me(Me.tableistCenter.center_InsuranceInvoicePassengerNameColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_FPinvoiceRealizeServiceNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_FPinvoiceRealizeServiceColumn)
        End Function
        
        Public Sub Setcenter_FPinvoiceRealizeServiceNull()
            Me(Me.tableistCenter.center_FPinvoiceRealizeServiceColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_FPinvoiceNumberNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_FPinvoiceNumberColumn)
        End Function
        
        Public Sub Setcenter_FPinvoiceNumberNull()
            Me(Me.tableistCenter.center_FPinvoiceNumberColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_FPinvoicePassangerNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_FPinvoicePassangerColumn)
        End Function
        
        Public Sub Setcenter_FPinvoicePassangerNull()
            Me(Me.tableistCenter.center_FPinvoicePassangerColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_FPinvoiceAirlineNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_FPinvoiceAirlineColumn)
        End Function
        
        Public Sub Setcenter_FPinvoiceAirlineNull()
            Me(Me.tableistCenter.center_FPinvoiceAirlineColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_FPinvoiceRouteNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_FPinvoiceRouteColumn)
        End Function
        
        Public Sub Setcenter_FPinvoiceRouteNull()
            Me(Me.tableistCenter.center_FPinvoiceRouteColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_FPinvoiceAskNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_FPinvoiceAskColumn)
        End Function
        
        Public Sub Setcenter_FPinvoiceAskNull()
            Me(Me.tableistCenter.center_FPinvoiceAskColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' As with the shorter names, the column object comes from tableistCenter. A null stored
        ''' here by Merge from another CenterDS is reported by this check just as a null stored by
        ''' the setter is.
        ''' </summary>
        Public Function Iscenter_DefaultBSPWithPositionNumberPretence_UniIdNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_DefaultBSPWithPositionNumberPretence_UniIdColumn)
        End Function
        
        Public Sub Setcenter_DefaultBSPWithPositionNumberPretence_UniIdNull()
            Me(Me.tableistCenter.center_DefaultBSPWithPositionNumberPretence_UniIdColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_InvoiceMustPrintNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_InvoiceMustPrintColumn)
        End Function
        
        Public Sub Setcenter_InvoiceMustPrintNull()
            Me(Me.tableistCenter.center_InvoiceMustPrintColumn) = System.Convert.DBNull
        End Sub
        
        Public Function Iscenter_FTInvoiceAirlineNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_FTInvoiceAirlineColumn)
        End Function
        
        Public Sub Setcenter_FTInvoiceAirlineNull()
            Me(Me.tableistCenter.center_FTInvoiceAirlineColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Worked case: a row loaded with a value here returns False. After
        ''' Setcenter_CustomerInteriorBeginNull it returns True, and CancelEdit inside an open edit
        ''' returns it to False.
        ''' </summary>
        Public Function Iscenter_CustomerInteriorBeginNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_CustomerInteriorBeginColumn)
        End Function
        
        Public Sub Setcenter_CustomerInteriorBeginNull()
            Me(Me.tableistCenter.center_CustomerInteriorBeginColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Like the other checks, this one only reads: it raises no column events and leaves
        ''' RowState as it was.
        ''' </summary>
        Public Function Iscenter_CustomerExteriorBeginNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_CustomerExteriorBeginColumn)
        End Function
        
    End Class
    
End Class
