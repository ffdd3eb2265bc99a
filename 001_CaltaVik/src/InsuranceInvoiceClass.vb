' Wraps one istInsuranceInvoice row, which RefreshFromDatabase loads into MyDataTable by MyID. Its
' columns are exposed as read-only properties that each read row 0, so they fail while no row is
' loaded. ResPositionNumber runs its own query for the active reservation with the stored tech id.
' GetPayedSumInOutSql hands back two SQL strings that sum this invoice's receipts, one for each
' cash-register direction (cashreg_InOut 1 and 0).
Imports System.Data.SqlClient
Public Class InsuranceInvoiceClass
    Inherits AbstractDataClass

#Region "PROPERTIES"
    Public ReadOnly Property Price() As Decimal
        Get
            Return MyDataTable.Rows(0)("insinv_Price")
        End Get
    End Property
    Public ReadOnly Property ClientName() As String
        Get
            Return MyDataTable.Rows(0)("insinv_Name")
        End Get
    End Property
    Public ReadOnly Property Number() As String
        Get
            Return MyDataTable.Rows(0)("insinv_Number")
        End Get
    End Property
    Public ReadOnly Property UniId() As Integer
        Get
            Return MyID
        End Get
    End Property
    Public ReadOnly Property ResTechId() As Integer
        Get
            Return MyDataTable.Rows(0)("insinv_res_TechId")
        End Get
    End Property
    Public ReadOnly Property ResPositionNumber() As String
        Get
            ' A tech id of zero or less returns an empty string without querying the database.
            If ResTechId > 0 Then
                Return CStr(ExecuteScalar("SELECT res_PositionNumber FROM istReservation WHERE res_SysActive=1 AND res_TechId=" & ResTechId.ToString, SqlConn, False))
            Else
                Return ""
            End If
        End Get
    End Property
    Public ReadOnly Property PaymentMode() As Integer
        Get
            Return MyDataTable.Rows(0)("insinv_payment_UniId")
        End Get
    End Property
    Public ReadOnly Property CurrencyUniId() As Integer
        Get
            Return MyDataTable.Rows(0)("insinv_curr_UniId")
        End Get
    End Property

#End Region

#Region "CONSTRUCTOR"
    Public Sub New(ByVal id As Integer, ByVal sql_conn As SqlConnection)
        MyBase.New(id, sql_conn)
    End Sub
#End Region

#Region "REFRESH"
    Public Overrides Sub RefreshFromDatabase()
        MyDataTable = ExecuteReader("SELECT * FROM istInsuranceInvoice WHERE insinv_UniId=" & MyID.ToString, Nothing, Nothing, False, Nothing, -1)
    End Sub
#End Region

#Region "GetPayedSumInOutSql"
    Public Overrides Sub GetPayedSumInOutSql(ByRef _in As String, ByRef _out As String)
        ' ISNULL turns an empty sum into 0. Only receipts with SysActive=1 and Storno=0 count, and
        ' the implicit join to istCashRegister supplies the InOut direction the two strings differ
        ' on.
        _in = "SELECT ISNULL(SUM(cashrec_PriceBase), 0) FROM istCashReceipt, istCashRegister WHERE cashrec_SysActive=1 AND cashreg_InOut=1 AND cashrec_cashreg_UniId=cashreg_UniId AND cashrec_Storno=0 AND cashrec_insinv_UniId=" & MyID.ToString
        _out = "SELECT ISNULL(SUM(cashrec_PriceBase), 0) FROM istCashReceipt, istCashRegister WHERE cashrec_SysActive=1 AND cashreg_InOut=0 AND cashrec_cashreg_UniId=cashreg_UniId AND cashrec_Storno=0 AND cashrec_insinv_UniId=" & MyID.ToString
    End Sub
#End Region

End Class
