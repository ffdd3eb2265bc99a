' Exposes one row of the istCenter table as typed properties, so callers read and write center
' settings without indexing columns by hand. Each getter fetches the cell through the DataRow
' indexer, using a column object held by tableistCenter, and converts it with CType. A DBNull cell
' makes that conversion throw InvalidCastException, which the getter rethrows as
' StrongTypingException. Each setter writes back through the same indexer, so DataRow's change
' tracking, validation and events apply. No property accepts or returns DBNull, so callers must
' test a nullable column with DataRow.IsNull before reading it.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data


Partial Public Class CenterDS
    Inherits DataSet
    
    Partial Public Class istCenterRow
        Inherits DataRow
        
        ''' <summary>
        ''' Integer view of its column. A cell holding 42 reads back as 42, but a DBNull cell makes
        ''' the getter throw rather than return 0.
        ''' </summary>
        Public Property center_ftdiscountrealserv_TechId() As Integer
            Get
                ' Only InvalidCastException is caught. Other failures from the indexer pass
                ' through unchanged, such as DeletedRowInaccessibleException when the row has been
                ' deleted.
                Try 
                    ' The indexer reads the row's Default version. Between BeginEdit and EndEdit
                    ' that is the proposed value, so a value just assigned but not yet committed
                    ' is what this returns.
                    Return CType(Me(Me.tableistCenter.center_ftdiscountrealserv_TechIdColumn),Integer)
                Catch e As InvalidCastException
                    ' The cast exception is kept as InnerException, so the underlying conversion
                    ' message stays available to whoever catches the StrongTypingException.
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' Writing through the indexer raises the table's column-changing events and marks
                ' an Unchanged row as Modified. Inside BeginEdit the value is held as proposed
                ' instead. DBNull cannot be stored through this typed setter; use the indexer with
                ' DBNull.Value for that.
                Me(Me.tableistCenter.center_ftdiscountrealserv_TechIdColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Boolean getter. A DBNull cell throws instead of reading as False, so code that wants a
        ''' default must check IsNull on this column first.
        ''' </summary>
        Public Property center_FTDiscountToPrice() As Boolean
            Get
                Try 
                    ' CType on the Object returned by the indexer converts at run time. A DBNull
                    ' value therefore fails only when the property is read, not when the code
                    ' compiles.
                    Return CType(Me(Me.tableistCenter.center_FTDiscountToPriceColumn),Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_FTDiscountToPriceColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Has its own column, separate from center_FTDiscountToPrice. The row class does not keep
        ''' the two flags consistent, so any rule linking them must be enforced by the caller.
        ''' </summary>
        Public Property center_FTDiscountSeparate() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_FTDiscountSeparateColumn),Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_FTDiscountSeparateColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Once True or False is written here, the column holds a non-null Boolean. It stays that
        ''' way until RejectChanges restores the original or the indexer stores DBNull directly.
        ''' </summary>
        Public Property center_UseCorrectionInvoice() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_UseCorrectionInvoiceColumn),Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_UseCorrectionInvoiceColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Returns the integer exactly as stored. No range check is applied, so 0 or a negative
        ''' number comes back unchanged.
        ''' </summary>
        Public Property center_Default_realserv_TechId() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_Default_realserv_TechIdColumn),Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_Default_realserv_TechIdColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Read and written independently of center_Default_realserv_TechId. Nothing in this row
        ''' class checks a relation between the two values.
        ''' </summary>
        Public Property center_DefaultFT_office_TechId() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_DefaultFT_office_TechIdColumn),Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_DefaultFT_office_TechIdColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Follows the same DBNull rule as the other flags. Reading an unset cell raises
        ''' StrongTypingException instead of yielding False.
        ''' </summary>
        Public Property center_ReservationMustInsured() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_ReservationMustInsuredColumn),Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_ReservationMustInsuredColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer getter. A value written by the setter, say 7, is returned as 7 by the next read,
        ''' even before AcceptChanges, because the current version is updated on assignment.
        ''' </summary>
        Public Property center_fprealserv_TechId() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_fprealserv_TechIdColumn),Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_fprealserv_TechIdColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer column read through the same cast-and-wrap pattern. An unset cell surfaces only
        ''' as an exception, so callers that allow it to be empty must call IsNull beforehand.
        ''' </summary>
        Public Property center_DefaultBSPPretence_UniId() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_DefaultBSPPretence_UniIdColumn),Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_DefaultBSPPretence_UniIdColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' String getter. A zero-length string is returned normally and only DBNull throws, so
        ''' callers that treat both as unset need their own check.
        ''' </summary>
        Public Property center_SMTPHost() As String
            Get
                Try 
                    ' In Visual Basic, CType of a DBNull object to String raises
                    ' InvalidCastException, which is what routes the unset case into the catch
                    ' below.
                    Return CType(Me(Me.tableistCenter.center_SMTPHostColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' If the column is marked ReadOnly, the indexer rejects this assignment with
                ' ReadOnlyException, which the setter does not catch.
                Me(Me.tableistCenter.center_SMTPHostColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Stored as Integer. A cell holding 587 reads back as 587, and the getter does not check
        ''' the value against the 0 to 65535 port range.
        ''' </summary>
        Public Property center_SMTPPort() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_SMTPPortColumn),Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' The Integer is boxed and handed to DataRow. DataRow converts it to the column's
                ' DataType or refuses it with an exception from the indexer.
                Me(Me.tableistCenter.center_SMTPPortColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Plain string accessor with no trimming or validation, so surrounding spaces in the
        ''' stored text are returned as they are.
        ''' </summary>
        Public Property center_SMTPUser() As String
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_SMTPUserColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_SMTPUserColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Returned and stored as-is. Neither the getter nor the setter transforms the text between
        ''' the caller and the row.
        ''' </summary>
        Public Property center_SMTPPassword() As String
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_SMTPPasswordColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_SMTPPasswordColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Boolean flag read with CType. An unset cell raises StrongTypingException, so schedulers
        ''' reading it must handle the unset state explicitly.
        ''' </summary>
        Public Property center_AtlasDaily() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_AtlasDailyColumn),Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_AtlasDailyColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Kept in its own column beside center_AtlasDaily. Both can be True at once because
        ''' nothing here makes them exclusive.
        ''' </summary>
        Public Property center_AtlasMonthly() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_AtlasMonthlyColumn),Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_AtlasMonthlyColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Text column with no format check. Whatever the row holds is returned, and the setter
        ''' stores any string it is given.
        ''' </summary>
        Public Property center_AtlasEmail() As String
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_AtlasEmailColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_AtlasEmailColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' String getter. Like its neighbours, it throws for DBNull rather than returning Nothing,
        ''' so a missing subject surfaces as an exception on read.
        ''' </summary>
        Public Property center_AtlasSubject() As String
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_AtlasSubjectColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_AtlasSubjectColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Boolean flag on its own column. Setting it changes only this cell; no other property of
        ''' the row reacts to it.
        ''' </summary>
        Public Property center_InsuranceSending() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_InsuranceSendingColumn),Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_InsuranceSendingColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Read with the same DBNull-to-StrongTypingException rule as the other text properties.
        ''' Check IsNull when the column is optional.
        ''' </summary>
        Public Property center_AtlasFrom() As String
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_AtlasFromColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_AtlasFromColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer getter. The value is not looked up or validated against any other table by this
        ''' class.
        ''' </summary>
        Public Property center_user_TechId_Colombus() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_user_TechId_ColombusColumn),Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_user_TechId_ColombusColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer read independently of center_user_TechId_Colombus. The two are separate columns
        ''' with no check between them here.
        ''' </summary>
        Public Property center_office_TechId_Colombus() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_office_TechId_ColombusColumn),Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_office_TechId_ColombusColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Returns raw text. Nothing here checks that it names an existing folder or normalises
        ''' separators.
        ''' </summary>
        Public Property center_ColombusFolder() As String
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_ColombusFolderColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_ColombusFolderColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Flag column read through CType to Boolean. An unset cell throws instead of being treated
        ''' as off.
        ''' </summary>
        Public Property center_Colombus() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_ColombusColumn),Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_ColombusColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Boolean read from the current or proposed value, depending on whether an edit is open on
        ''' the row.
        ''' </summary>
        Public Property center_InsuranceInvoicePassengerName() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_InsuranceInvoicePassengerNameColumn),Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_InsuranceInvoicePassengerNameColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' First of a run of Boolean columns read and written one by one. Each has its own DBNull
        ''' check, so one unset cell makes only its own getter throw.
        ''' </summary>
        Public Property center_FPinvoiceRealizeService() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_FPinvoiceRealizeServiceColumn),Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_FPinvoiceRealizeServiceColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Typed as Boolean despite the name. Reading it yields True or False, never a number, and
        ''' DBNull throws.
        ''' </summary>
        Public Property center_FPinvoiceNumber() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_FPinvoiceNumberColumn),Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_FPinvoiceNumberColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Independent flag. Assigning it does not touch the neighbouring invoice flags.
        ''' </summary>
        Public Property center_FPinvoicePassanger() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_FPinvoicePassangerColumn),Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_FPinvoicePassangerColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Independent flag. Only this column changes when the property is set.
        ''' </summary>
        Public Property center_FPinvoiceAirline() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_FPinvoiceAirlineColumn),Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_FPinvoiceAirlineColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Boolean getter following the same rule. An unset cell surfaces as StrongTypingException
        ''' with the cast exception inside.
        ''' </summary>
        Public Property center_FPinvoiceRoute() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_FPinvoiceRouteColumn),Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_FPinvoiceRouteColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Last of this group of flags. Like the others, it is stored per row with no dependency on
        ''' the rest of the group.
        ''' </summary>
        Public Property center_FPinvoiceAsk() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_FPinvoiceAskColumn),Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_FPinvoiceAskColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer column distinct from center_DefaultBSPPretence_UniId. The two are read and
        ''' written separately and can hold different values.
        ''' </summary>
        Public Property center_DefaultBSPWithPositionNumberPretence_UniId() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_DefaultBSPWithPositionNumberPretence_UniIdColumn),Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_DefaultBSPWithPositionNumberPretence_UniIdColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Boolean column. Reading during an open edit returns the proposed value, so a check made
        ''' mid-edit sees the uncommitted setting.
        ''' </summary>
        Public Property center_InvoiceMustPrint() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_InvoiceMustPrintColumn),Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_InvoiceMustPrintColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Separate column from center_FPinvoiceAirline, though the names are alike. Setting one
        ''' leaves the other unchanged.
        ''' </summary>
        Public Property center_FTInvoiceAirline() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_FTInvoiceAirlineColumn),Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_FTInvoiceAirlineColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer getter for the first of six paired Begin columns. Each pair is read
        ''' independently, so nothing stops the two numbers of a pair from being equal or
        ''' overlapping.
        ''' </summary>
        Public Property center_CustomerInteriorBegin() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_CustomerInteriorBeginColumn),Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_CustomerInteriorBeginColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Pairs with center_CustomerInteriorBegin. A value such as 1000 here is stored without any
        ''' comparison to its partner.
        ''' </summary>
        Public Property center_CustomerExteriorBegin() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_CustomerExteriorBeginColumn),Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_CustomerExteriorBeginColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer column with no range check. Negative or zero values are returned exactly as
        ''' stored.
        ''' </summary>
        Public Property center_AdvanceInteriorBegin() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_AdvanceInteriorBeginColumn),Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_AdvanceInteriorBeginColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Partner of center_AdvanceInteriorBegin. Writing one does not update or validate the
        ''' other.
        ''' </summary>
        Public Property center_AdvanceExteriorBegin() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_AdvanceExteriorBeginColumn),Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_AdvanceExteriorBeginColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer read through the same cast. A DBNull cell throws instead of yielding 0.
        ''' </summary>
        Public Property center_PaymentrequestInteriorBegin() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_PaymentrequestInteriorBeginColumn),Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_PaymentrequestInteriorBeginColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Partner of center_PaymentrequestInteriorBegin, stored in its own column with no
        ''' cross-check.
        ''' </summary>
        Public Property center_PaymentrequestExteriorBegin() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_PaymentrequestExteriorBeginColumn),Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_PaymentrequestExteriorBeginColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer getter. Reading it on a deleted row raises DeletedRowInaccessibleException,
        ''' which passes through the catch untouched.
        ''' </summary>
        Public Property center_OppressInteriorBegin() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_OppressInteriorBeginColumn),Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_OppressInteriorBeginColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Last of the paired Begin columns. Like its partner, it accepts any Integer the setter
        ''' receives.
        ''' </summary>
        Public Property center_OppressExteriorBegin() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_OppressExteriorBeginColumn),Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_OppressExteriorBeginColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Boolean flag. An unset cell must be tested with IsNull, because reading it here raises
        ''' an exception.
        ''' </summary>
        Public Property center_IsResdetDateOnVoucher() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_IsResdetDateOnVoucherColumn),Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_IsResdetDateOnVoucherColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Text returned as stored. The getter does not format it or supply a default when the cell
        ''' is unset.
        ''' </summary>
        Public Property center_XAirplusTextOnInvoice() As String
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_XAirplusTextOnInvoiceColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_XAirplusTextOnInvoiceColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Boolean flag read and written like the other settings, with no effect on any other
        ''' column of the row.
        ''' </summary>
        Public Property center_RouteToComment() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_RouteToCommentColumn),Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_RouteToCommentColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' String column with no address validation. Any text, including text that is not an
        ''' address, is stored and returned.
        ''' </summary>
        Public Property center_EuromondialFrom() As String
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_EuromondialFromColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_EuromondialFromColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Independent text column. Assigning it marks the row Modified but leaves the neighbouring
        ''' text columns as they were.
        ''' </summary>
        Public Property center_EuromondialEmail() As String
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_EuromondialEmailColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_EuromondialEmailColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Final text accessor. An unset cell throws StrongTypingException on read, so callers
        ''' should check IsNull when the value is optional.
        ''' </summary>
        Public Property center_EuromondialSubject() As String
            Get
                Try 
                    Return CType(Me(Me.tableistCenter.center_EuromondialSubjectColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_EuromondialSubjectColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
