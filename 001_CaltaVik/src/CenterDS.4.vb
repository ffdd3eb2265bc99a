Option Strict Off
Option Explicit On

Partial Public Class CenterDS
    Inherits Global.System.Data.DataSet
    
    Partial Public Class istCenterRow
        Inherits Global.System.Data.DataRow
        
        ''' <summary>
        ''' Byte limits the stored minor version to 0 through 255. A minor version of 256 cannot be
        ''' represented by this property at all.
        ''' </summary>
        Public Property center_VersionMinor() As Byte
            Get
                ' Every getter in this class repeats this Try shape and differs only in the column
                ' and the target type. A change to the error handling therefore has to be made in
                ' each property separately.
                Try 
                    ' The indexer returns the value of the row's default version. That is the
                    ' proposed value while the row is being edited, and the current value
                    ' otherwise. A null column comes back as DBNull.Value, which CType cannot turn
                    ' into a Byte, so InvalidCastException is raised.
                    Return CType(Me(Me.tableistCenter.center_VersionMinorColumn),Byte)
                Catch e As Global.System.InvalidCastException
                    ' Only InvalidCastException is translated here, and the original is kept as
                    ' the inner exception. The message names DBNull, but any stored value that
                    ' cannot be cast ends up here too. Other exceptions pass through unchanged,
                    ' such as OverflowException for a number outside 0 to 255 or
                    ' DeletedRowInaccessibleException once the row has been deleted.
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' The write only changes the row in memory, and it goes through the table's
                ' column-changing events and constraints. Nothing reaches the database until the
                ' data set is saved. Because the property type is a value type, this setter can
                ' never store a null, so clearing the setting has to go through the row's indexer
                ' directly.
                Me(Me.tableistCenter.center_VersionMinorColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same 0 to 255 range as center_VersionMinor. The two are separate columns, so writing one
        ''' never changes the other.
        ''' </summary>
        Public Property center_VersionBuild() As Byte
            Get
                ' The conversion to Byte rounds a fractional stored value to the nearest even
                ' whole number. A stored 2.5 reads as 2 and a stored 3.5 reads as 4. Neither case
                ' throws.
                Try 
                    ' The column is given as a DataColumn object taken from the owning table, not
                    ' as a name string. The indexer throws ArgumentException if that column
                    ' belongs to a different table than this row.
                    Return CType(Me(Me.tableistCenter.center_VersionBuildColumn),Byte)
                Catch e As Global.System.InvalidCastException
                    ' StrongTypingException derives from DataException, so a caller that catches
                    ' DataException also catches this. The cast failure that caused it stays
                    ' available through InnerException.
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' The Byte is boxed, and the column converts it to its own DataType. If the
                ' conversion fails, the indexer raises ArgumentException and the row keeps its old
                ' value. Between BeginEdit and EndEdit the value goes only into the proposed
                ' version, and CancelEdit throws it away.
                Me(Me.tableistCenter.center_VersionBuildColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Unlike the Byte and Boolean properties, this String property accepts Nothing as a value
        ''' type could not. What the column does with Nothing depends on its own settings, not on
        ''' this accessor.
        ''' </summary>
        Public Property center_PdfFilesPath() As String
            Get
                ' A stored value that is not a string is converted rather than rejected. For
                ' example, an Integer 42 read through this getter comes back as the text "42".
                Try 
                    ' A null path still throws here rather than returning Nothing or an empty
                    ' string, because Visual Basic treats converting DBNull.Value to String as an
                    ' invalid cast. Callers that allow an unset path must check the column for
                    ' DBNull before reading.
                    Return CType(Me(Me.tableistCenter.center_PdfFilesPathColumn),String)
                Catch e As Global.System.InvalidCastException
                    ' The message is fixed text and does not name the column. A caller that needs
                    ' to know which setting failed has to tell it from the property it was
                    ' reading.
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' The text is stored as given and is not trimmed or checked here. If the column
                ' sets a MaxLength, a longer string fails in the indexer with ArgumentException
                ' and the old path stays.
                Me(Me.tableistCenter.center_PdfFilesPathColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is one of many Boolean flags in the row. None of them is read or written by any
        ''' other property here, so each can be set on its own and in any order.
        ''' </summary>
        Public Property center_BookKeepingMarkDelivered() As Boolean
            Get
                Try 
                    ' CType performs a Visual Basic conversion, not a plain unbox. A stored value
                    ' of another convertible type is converted rather than rejected, so for
                    ' Boolean any nonzero number reads as True.
                    Return CType(Me(Me.tableistCenter.center_BookKeepingMarkDeliveredColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    ' The translation mirrors the other getters. For a Boolean column, reaching
                    ' this Catch in practice means the stored value is DBNull or text that is not
                    ' a recognisable truth value.
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' Because Boolean is a value type, this setter always stores True or False. Once
                ' written, a flag that held DBNull can be returned to DBNull only through the
                ' indexer, never through this property.
                Me(Me.tableistCenter.center_BookKeepingMarkDeliveredColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Each read goes back to the row and nothing is cached. A value written through another
        ''' reference to the same row is therefore seen at the next get.
        ''' </summary>
        Public Property center_UsePartnerBookingCode() As Boolean
            Get
                Try 
                    ' The value comes from the row's default version, so a read during an edit
                    ' returns the pending value even though it is not yet accepted.
                    Return CType(Me(Me.tableistCenter.center_UsePartnerBookingCodeColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_UsePartnerBookingCodeColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The conversion of a stored number follows the nonzero rule. A stored 2 reads as True and
        ''' a stored 0 reads as False, and only DBNull or unconvertible content reaches the Catch.
        ''' </summary>
        Public Property center_InvoiceAdvance() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_InvoiceAdvanceColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' Assigning the same value that is already stored still goes through the indexer,
                ' so the table's change events fire even when nothing differs.
                Me(Me.tableistCenter.center_InvoiceAdvanceColumn) = value
            End Set
        End Property
        
        Public Property center_InvoicePaymentrequest() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_InvoicePaymentrequestColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_InvoicePaymentrequestColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' This flag is independent of the invoice flags around it. Setting it does not clear or
        ''' change any of them.
        ''' </summary>
        Public Property center_InvoiceOppress() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_InvoiceOppressColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_InvoiceOppressColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' This flag and center_CashReceiptNumberYearly live in separate columns. Turning one on
        ''' leaves the other exactly as it was.
        ''' </summary>
        Public Property center_InvoiceNumberYearly() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_InvoiceNumberYearlyColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_InvoiceNumberYearlyColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The same DBNull rule holds here. A fresh row whose column has no default value throws on
        ''' the first read until something sets this flag.
        ''' </summary>
        Public Property center_CashReceiptNumberYearly() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_CashReceiptNumberYearlyColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_CashReceiptNumberYearlyColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Date is a value type, so this property cannot report a missing date except by throwing.
        ''' That is why reading it needs the DBNull test described inside the getter.
        ''' </summary>
        Public Property center_FinancialCloseDate() As Date
            Get
                Try 
                    ' There is no sentinel date standing in for "not set". A null close date
                    ' throws like every other column, so code that must run before a close date
                    ' exists has to test for DBNull first.
                    Return CType(Me(Me.tableistCenter.center_FinancialCloseDateColumn),Date)
                Catch e As Global.System.InvalidCastException
                    ' The translated exception carries no hint of which date was missing. The
                    ' inner InvalidCastException is the only link back to the failed conversion.
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' The full Date is stored, including its time of day. Nothing here cuts it down to
                ' midnight, so callers comparing against a plain date must allow for a time part.
                Me(Me.tableistCenter.center_FinancialCloseDateColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is one more independent Boolean column. Reads and writes follow the same DBNull and
        ''' conversion rules as the other flags.
        ''' </summary>
        Public Property center_InvoiceMargin() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_InvoiceMarginColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_InvoiceMarginColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Despite its name, this flag is only a stored True or False. The accessor itself does no
        ''' checking of any client code.
        ''' </summary>
        Public Property center_ClientCodeIsNumber() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_ClientCodeIsNumberColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_ClientCodeIsNumberColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Reading this flag has no side effects. The getter only converts and returns the column
        ''' value.
        ''' </summary>
        Public Property center_InvoiceCheckFulFilment() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_InvoiceCheckFulFilmentColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_InvoiceCheckFulFilmentColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' This flag and center_GenerateDays are separate columns. Setting this to False does not
        ''' clear the day count, and a zero count does not switch the flag off.
        ''' </summary>
        Public Property center_GenerateInvoice() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_GenerateInvoiceColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_GenerateInvoiceColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Byte caps this count at 255. With integer overflow checks on, which is the Visual Basic
        ''' default, assigning an Integer such as 300 fails with OverflowException in the caller. In
        ''' that case the row is left unchanged.
        ''' </summary>
        Public Property center_GenerateDays() As Byte
            Get
                Try 
                    ' A stored value that fits in 0 to 255 reads unchanged; for example, a stored
                    ' 7 returns 7. A stored 256 raises OverflowException, which is not translated
                    ' and reaches the caller as is.
                    Return CType(Me(Me.tableistCenter.center_GenerateDaysColumn),Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' Zero is accepted like any other Byte. The only limits on the count are the Byte
                ' range and whatever the column itself enforces.
                Me(Me.tableistCenter.center_GenerateDaysColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Like the other flags, this one is read through the default row version and throws
        ''' StrongTypingException when the column holds DBNull.
        ''' </summary>
        Public Property center_Ticket() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_TicketColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_TicketColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' This flag is separate from center_UniqueVoucher further down. Each has its own column,
        ''' and neither accessor reads the other.
        ''' </summary>
        Public Property center_Voucher() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_VoucherColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_VoucherColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is stored as a plain flag. No other property in this row changes when it is
        ''' written.
        ''' </summary>
        Public Property center_InvoiceWithoutInsurance() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_InvoiceWithoutInsuranceColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_InvoiceWithoutInsuranceColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' This flag is independent of center_GenerateAdvanceInvoice and center_InvoiceAdvance. All
        ''' three can be set in any combination.
        ''' </summary>
        Public Property center_DetailedAdvanceInvoice() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_DetailedAdvanceInvoiceColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_DetailedAdvanceInvoiceColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' When the column holds DBNull, reading this flag throws rather than returning False. Code
        ''' that treats an unset flag as False must test for DBNull first.
        ''' </summary>
        Public Property center_InvoiceRequired() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_InvoiceRequiredColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_InvoiceRequiredColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Nothing in this accessor compares the value with other rows. The setter writes only to
        ''' this row's own column.
        ''' </summary>
        Public Property center_UniqueOrder() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_UniqueOrderColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_UniqueOrderColumn) = value
            End Set
        End Property
        
        Public Property center_UniqueOrderForm() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_UniqueOrderFormColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_UniqueOrderFormColumn) = value
            End Set
        End Property
        
        Public Property center_UniqueVoucher() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_UniqueVoucherColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_UniqueVoucherColumn) = value
            End Set
        End Property
        
        Public Property center_UniqueConfirmation() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_UniqueConfirmationColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_UniqueConfirmationColumn) = value
            End Set
        End Property
        
        Public Property center_UniqueRequest() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_UniqueRequestColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_UniqueRequestColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The setter stores the number without checking that it matches any other row. Only a
        ''' constraint on the table, if one exists, would reject an unmatched value.
        ''' </summary>
        Public Property center_DefaultSupplierCurrency_UniId() As Integer
            Get
                Try 
                    ' When the stored value is a wider integer, a number outside the Integer range
                    ' raises OverflowException. That exception is not converted to
                    ' StrongTypingException.
                    Return CType(Me(Me.tableistCenter.center_DefaultSupplierCurrency_UniIdColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_DefaultSupplierCurrency_UniIdColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The three reservation settings starting here are Integer columns, so each holds any
        ''' value from -2147483648 to 2147483647. Nothing in this row rejects zero or negative
        ''' values; any range rule comes from the table's constraints or from the callers.
        ''' </summary>
        Public Property center_ReservationDeadline() As Integer
            Get
                Try 
                    ' A fractional stored value is rounded to the nearest even integer rather than
                    ' cut off. For example, 2.5 reads as 2 and 3.5 reads as 4.
                    Return CType(Me(Me.tableistCenter.center_ReservationDeadlineColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_ReservationDeadlineColumn) = value
            End Set
        End Property
        
        Public Property center_ReservationConditional() As Integer
            Get
                Try 
                    ' The read follows the same rules as center_ReservationDeadline: DBNull throws
                    ' StrongTypingException, and an out-of-range stored number throws
                    ' OverflowException.
                    Return CType(Me(Me.tableistCenter.center_ReservationConditionalColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_ReservationConditionalColumn) = value
            End Set
        End Property
        
        Public Property center_ReservationMaxLength() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_ReservationMaxLengthColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' Negative numbers and zero are written without complaint. For example, assigning
                ' -1 stores -1 unless the column or table rejects it.
                Me(Me.tableistCenter.center_ReservationMaxLengthColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' This flag and center_InvoiceandCashReceipt are separate columns. Nothing here stops both
        ''' from being True at the same time.
        ''' </summary>
        Public Property center_CashReceiptandInvoice() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_CashReceiptandInvoiceColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_CashReceiptandInvoiceColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' This flag is read and written independently of center_CashReceiptandInvoice. Any rule
        ''' tying the two together must live in calling code.
        ''' </summary>
        Public Property center_InvoiceandCashReceipt() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_InvoiceandCashReceiptColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_InvoiceandCashReceiptColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is a plain Boolean column with the same DBNull behaviour as every other flag in the
        ''' row.
        ''' </summary>
        Public Property center_ManualCashRegister() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_ManualCashRegisterColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_ManualCashRegisterColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Writing this flag changes only this row in memory. Nothing else happens until the data
        ''' set is saved.
        ''' </summary>
        Public Property center_CheckonInvoice() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_CheckonInvoiceColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_CheckonInvoiceColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' This flag and center_NonPackageWithGeneralProfit are independent. Both can be True, both
        ''' can be False, or one of each.
        ''' </summary>
        Public Property center_PackageWithGeneralProfit() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_PackageWithGeneralProfitColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_PackageWithGeneralProfitColumn) = value
            End Set
        End Property
        
        Public Property center_NonPackageWithGeneralProfit() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_NonPackageWithGeneralProfitColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_NonPackageWithGeneralProfitColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Byte keeps this value between 0 and 255, so it can never be negative. As with
        ''' center_GenerateDays, an out-of-range Integer assignment fails before the row is touched.
        ''' </summary>
        Public Property center_PackageDiscount() As Byte
            Get
                Try 
                    ' A stored value outside 0 to 255 fails with OverflowException, not
                    ' StrongTypingException. A caller that catches only StrongTypingException will
                    ' miss that case.
                    Return CType(Me(Me.tableistCenter.center_PackageDiscountColumn),Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' Assigning 0 is accepted. Because the type is Byte, no negative value can reach
                ' this setter.
                Me(Me.tableistCenter.center_PackageDiscountColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is an independent flag with no link, at the row level, to the currency or
        ''' reservation settings.
        ''' </summary>
        Public Property center_PaySupplierAfterConfirmed() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_PaySupplierAfterConfirmedColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_PaySupplierAfterConfirmedColumn) = value
            End Set
        End Property
        
        Public Property center_CurrencyRateImport() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_CurrencyRateImportColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_CurrencyRateImportColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' This flag and center_ReservationStornoInvoice are two separate columns. Setting one
        ''' leaves the other unchanged.
        ''' </summary>
        Public Property center_ReservationStornoInvoiceAdvance() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_ReservationStornoInvoiceAdvanceColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_ReservationStornoInvoiceAdvanceColumn) = value
            End Set
        End Property
        
        Public Property center_ReservationStornoInvoice() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_ReservationStornoInvoiceColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_ReservationStornoInvoiceColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Reading this flag has no side effects and does not depend on center_GenerateInvoice.
        ''' </summary>
        Public Property center_GenerateAdvanceInvoice() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_GenerateAdvanceInvoiceColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_GenerateAdvanceInvoiceColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Stored as a single Integer. Any meaning given to individual values is decided by the
        ''' code that reads it, not by this row.
        ''' </summary>
        Public Property center_ModulesCode() As Integer
            Get
                Try 
                    ' The whole Integer is returned as stored. No bits or parts of it are pulled
                    ' out here.
                    Return CType(Me(Me.tableistCenter.center_ModulesCodeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' Any Integer, including 0 and negative values, is written as given. Callers that
                ' give the value meaning must also check it.
                Me(Me.tableistCenter.center_ModulesCodeColumn) = value
            End Set
        End Property
        
        Public Property center_EventLogMonth() As Integer
            Get
                Try 
                    ' The number is returned as stored. This accessor does not limit it to any
                    ' range beyond Integer's own.
                    Return CType(Me(Me.tableistCenter.center_EventLogMonthColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_EventLogMonthColumn) = value
            End Set
        End Property
        
        Public Property center_tokeninvtype_UniId() As Integer
            Get
                Try 
                    ' This works like the other Integer getters: DBNull becomes
                    ' StrongTypingException, and any other conversion failure passes through.
                    Return CType(Me(Me.tableistCenter.center_tokeninvtype_UniIdColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' The setter stores the number without checking that it refers to anything else in
                ' the data set.
                Me(Me.tableistCenter.center_tokeninvtype_UniIdColumn) = value
            End Set
        End Property
        
        Public Property center_StornoAddReq() As Boolean
            Get
                Try 
                    ' This is a plain flag. It is read through the row's default version like all
                    ' the others.
                    Return CType(Me(Me.tableistCenter.center_StornoAddReqColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_StornoAddReqColumn) = value
            End Set
        End Property
        
        Public Property center_DutyNumber() As String
            Get
                Try 
                    ' The text is returned exactly as stored, without any numeric conversion, so
                    ' leading zeros and non-digit characters are kept.
                    Return CType(Me(Me.tableistCenter.center_DutyNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    ' An empty string is a stored value, not DBNull, so it is returned without
                    ' throwing. Only a truly null column reaches this Catch.
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' The text is written without trimming or reformatting, so whatever the caller
                ' passes is exactly what a later read returns.
                Me(Me.tableistCenter.center_DutyNumberColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
