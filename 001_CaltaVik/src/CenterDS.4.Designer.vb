Option Strict Off
Option Explicit On

Partial Public Class CenterDS
    Inherits Global.System.Data.DataSet

    Partial Public Class istCenterRow
        Inherits Global.System.Data.DataRow

        Public Property center_VATDetailVisible() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_VATDetailVisibleColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_VATDetailVisibleColumn) = value
            End Set
        End Property

        Public Property center_ExitInvoiceIfHaveCashreceipt() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_ExitInvoiceIfHaveCashreceiptColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_ExitInvoiceIfHaveCashreceiptColumn) = value
            End Set
        End Property

        Public Property center_DefaultRegistrationFee() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_DefaultRegistrationFeeColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_DefaultRegistrationFeeColumn) = value
            End Set
        End Property

        Public Property center_DefaultHandlingFee() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_DefaultHandlingFeeColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_DefaultHandlingFeeColumn) = value
            End Set
        End Property

        Public Property center_SetTripDateFromFlightTicket() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_SetTripDateFromFlightTicketColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_SetTripDateFromFlightTicketColumn) = value
            End Set
        End Property

        Public Property center_DefaultStornoInsInvPaymode_UniId() As Integer
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_DefaultStornoInsInvPaymode_UniIdColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_DefaultStornoInsInvPaymode_UniIdColumn) = value
            End Set
        End Property

        Public Property center_UniqueVoucherPrintCount() As Integer
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_UniqueVoucherPrintCountColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_UniqueVoucherPrintCountColumn) = value
            End Set
        End Property

        Public Property center_EInvoiceCerificate() As Byte()
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_EInvoiceCerificateColumn),Byte())
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_EInvoiceCerificateColumn) = value
            End Set
        End Property

        Public Property center_EInvoiceServerTimeout() As Integer
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_EInvoiceServerTimeoutColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_EInvoiceServerTimeoutColumn) = value
            End Set
        End Property

        Public Property center_EInvoiceEMailAccess() As String
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_EInvoiceEMailAccessColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_EInvoiceEMailAccessColumn) = value
            End Set
        End Property

        Public Property center_ResClientOnOrder() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_ResClientOnOrderColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_ResClientOnOrderColumn) = value
            End Set
        End Property

        Public Property center_ImportUser_TechId() As Integer
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_ImportUser_TechIdColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_ImportUser_TechIdColumn) = value
            End Set
        End Property

        Public Property center_IsPassengerAddressOnOrder() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_IsPassengerAddressOnOrderColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_IsPassengerAddressOnOrderColumn) = value
            End Set
        End Property

        Public Property center_DeadlineDateDifference() As Integer
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_DeadlineDateDifferenceColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_DeadlineDateDifferenceColumn) = value
            End Set
        End Property

        Public Property center_ConnectionTimeout() As Integer
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_ConnectionTimeoutColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_ConnectionTimeoutColumn) = value
            End Set
        End Property

        Public Property center_MaxAmountB2B() As Integer
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_MaxAmountB2BColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_MaxAmountB2BColumn) = value
            End Set
        End Property

        Public Property center_MaxAmountB2C() As Integer
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_MaxAmountB2CColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_MaxAmountB2CColumn) = value
            End Set
        End Property

        Public Property center_user_TechId_B2B() As Integer
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_user_TechId_B2BColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_user_TechId_B2BColumn) = value
            End Set
        End Property

        Public Property center_user_TechId_B2C() As Integer
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_user_TechId_B2CColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_user_TechId_B2CColumn) = value
            End Set
        End Property

        Public Property center_EInvoiceTestMode() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_EInvoiceTestModeColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_EInvoiceTestModeColumn) = value
            End Set
        End Property

        Public Property center_ChangeAccentOnSuiteTicket() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_ChangeAccentOnSuiteTicketColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_ChangeAccentOnSuiteTicketColumn) = value
            End Set
        End Property

        Public Property center_EInvoiceCertificateKeyID() As String
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_EInvoiceCertificateKeyIDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_EInvoiceCertificateKeyIDColumn) = value
            End Set
        End Property

        Public Property center_EInvoiceEmailSubject() As String
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_EInvoiceEmailSubjectColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_EInvoiceEmailSubjectColumn) = value
            End Set
        End Property

        Public Property center_EInvoiceTemplateId() As Integer
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_EInvoiceTemplateIdColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_EInvoiceTemplateIdColumn) = value
            End Set
        End Property

        Public Property center_CommandTimeoutBackup() As Integer
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_CommandTimeoutBackupColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_CommandTimeoutBackupColumn) = value
            End Set
        End Property

        Public Property center_ProgramCommentOnContract() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_ProgramCommentOnContractColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_ProgramCommentOnContractColumn) = value
            End Set
        End Property

        Public Property center_PassengerOnInvoiceComment() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_PassengerOnInvoiceCommentColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_PassengerOnInvoiceCommentColumn) = value
            End Set
        End Property

        Public Property center_ShowAdvanceInvoicesOnCustomerInvoice() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_ShowAdvanceInvoicesOnCustomerInvoiceColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_ShowAdvanceInvoicesOnCustomerInvoiceColumn) = value
            End Set
        End Property

        Public Property center_VoucherDoubleUnique() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_VoucherDoubleUniqueColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_VoucherDoubleUniqueColumn) = value
            End Set
        End Property

        Public Property center_Realserv_NameChangable() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_Realserv_NameChangableColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_Realserv_NameChangableColumn) = value
            End Set
        End Property

        Public Property center_defaultcurrency_UniId_ApplyOnSeveralReservation() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_defaultcurrency_UniId_ApplyOnSeveralReservationColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_defaultcurrency_UniId_ApplyOnSeveralReservationColumn) = value
            End Set
        End Property

        Public Property center_IsSupplierPretenceMustSet() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_IsSupplierPretenceMustSetColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_IsSupplierPretenceMustSetColumn) = value
            End Set
        End Property

        Public Property center_DisplayPaymentTimingOnContract() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_DisplayPaymentTimingOnContractColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_DisplayPaymentTimingOnContractColumn) = value
            End Set
        End Property

        Public Property center_DisplayPaymentTimingOnConfirmation() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_DisplayPaymentTimingOnConfirmationColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_DisplayPaymentTimingOnConfirmationColumn) = value
            End Set
        End Property

        Public Property center_ShowTranslineCommentOnContract() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_ShowTranslineCommentOnContractColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_ShowTranslineCommentOnContractColumn) = value
            End Set
        End Property

        Public Property center_ClientCodeIsManual() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_ClientCodeIsManualColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_ClientCodeIsManualColumn) = value
            End Set
        End Property

        Public Property center_EInvoiceEmailSubjectEnglish() As String
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_EInvoiceEmailSubjectEnglishColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_EInvoiceEmailSubjectEnglishColumn) = value
            End Set
        End Property

        Public Property center_EInvoiceTemplateIdEnglish() As Integer
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_EInvoiceTemplateIdEnglishColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_EInvoiceTemplateIdEnglishColumn) = value
            End Set
        End Property

        Public Property center_EInvoiceLanguageCodeEnglish() As String
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_EInvoiceLanguageCodeEnglishColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_EInvoiceLanguageCodeEnglishColumn) = value
            End Set
        End Property

        Public Property center_fpservicefeerealserv_TechId() As Integer
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_fpservicefeerealserv_TechIdColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_fpservicefeerealserv_TechIdColumn) = value
            End Set
        End Property

        Public Property center_fptaxrealserv_TechId() As Integer
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_fptaxrealserv_TechIdColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_fptaxrealserv_TechIdColumn) = value
            End Set
        End Property

        Public Property center_FPTaxSeparate() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_FPTaxSeparateColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_FPTaxSeparateColumn) = value
            End Set
        End Property

        Public Property center_FPServiceFeeSeparate() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_FPServiceFeeSeparateColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_FPServiceFeeSeparateColumn) = value
            End Set
        End Property

        Public Property center_ChangeTicketPriceAndTaxModify() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableistCenter.center_ChangeTicketPriceAndTaxModifyColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableistCenter.center_ChangeTicketPriceAndTaxModifyColumn) = value
            End Set
        End Property

        Public Function Iscenter_TechIdNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_TechIdColumn)
        End Function

        Public Sub Setcenter_TechIdNull()
            Me(Me.tableistCenter.center_TechIdColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_SysActiveNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_SysActiveColumn)
        End Function

        Public Sub Setcenter_SysActiveNull()
            Me(Me.tableistCenter.center_SysActiveColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_MiteNia_UniIdNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_MiteNia_UniIdColumn)
        End Function

        Public Sub Setcenter_MiteNia_UniIdNull()
            Me(Me.tableistCenter.center_MiteNia_UniIdColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_trag_UniIdNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_trag_UniIdColumn)
        End Function

        Public Sub Setcenter_trag_UniIdNull()
            Me(Me.tableistCenter.center_trag_UniIdColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function Iscenter_NameNull() As Boolean
            Return Me.IsNull(Me.tableistCenter.center_NameColumn)
        End Function

    End Class

End Class
