' Loads one supplier row by id, its supplier type row and any linked reservation, and exposes the
' columns as typed read-only properties. RefreshFromDatabase loads the supplier row first because
' the type lookup and the reservation both read from it. The properties read row 0 of these
' tables, so they need a completed refresh. GetPayedSumInOutSql builds the incoming and outgoing
' cash receipt totals for this supplier.
Imports System.Data.SqlClient
Imports GaldaVel
Public Class SupplierClass
    Inherits AbstractDataClass


    ''' <summary>
    ''' Holds the istSupplierType row whose id matches supp_supptype_UniId.
    ''' </summary>
    Private _SupplierTypeTable As DataTable

    Private _Reservation As ReservationClass


    Public ReadOnly Property SupplierTypeTable() As DataTable
        Get
            Return Me._SupplierTypeTable
        End Get
    End Property


    Public ReadOnly Property Reservation() As ReservationClass
        Get
            Return Me._Reservation
        End Get
    End Property

    Public ReadOnly Property SuppUniId() As Integer
        Get
            ' The inherited id, used as supp_UniId in each query below.
            Return MyBase.MyID
        End Get
    End Property

    Public ReadOnly Property CurrencyUniId() As Integer
        Get
            ' These conversions throw if the column holds DBNull.
            Return CInt(MyBase.MyDataTable.Rows(0)("supp_curr_UniId"))
        End Get
    End Property

    Public ReadOnly Property SuppPrice() As Decimal
        Get
            Return CDec(MyBase.MyDataTable.Rows(0)("supp_Price"))
        End Get
    End Property

    Public ReadOnly Property SuppPositionNumber() As String
        Get
            Return CStr(MyBase.MyDataTable.Rows(0)("supp_PositionNumber"))
        End Get
    End Property

    Public ReadOnly Property SuppNumber() As String
        Get
            Return CStr(MyBase.MyDataTable.Rows(0)("supp_Number"))
        End Get
    End Property

    Public ReadOnly Property SuppName() As String
        Get
            Return CStr(MyBase.MyDataTable.Rows(0)("supp_Name"))
        End Get
    End Property

    Public ReadOnly Property SuppTypeName() As String
        Get
            ' Comes from the type table, not the supplier row.
            Return CStr(Me._SupplierTypeTable.Rows(0)("supptype_Name"))
        End Get
    End Property

    Public ReadOnly Property SuppResTechId() As Integer
        Get
            Return CInt(MyBase.MyDataTable.Rows(0)("supp_res_TechId"))
        End Get
    End Property

    Public ReadOnly Property SuppPaymodeUniId() As Integer
        Get
            Return CInt(MyBase.MyDataTable.Rows(0)("supp_paymode_UniId"))
        End Get
    End Property

    Public Sub New(ByVal id As Integer, ByVal sql_conn As SqlConnection)
        MyBase.New(id, sql_conn)
    End Sub 'New

    Public Overrides Sub GetPayedSumInOutSql(ByRef _in As String, ByRef _out As String)
        ' Registers with cashreg_InOut=1 feed the outgoing sum and those with 0 feed the incoming
        ' sum. Both count only active receipts that are not storno, and ISNULL turns an empty sum
        ' into 0.
        _out = "SELECT ISNULL(SUM(cashrec_PriceBase), 0) FROM istCashReceipt, istCashRegister WHERE cashrec_SysActive=1 AND cashreg_InOut=1 AND cashrec_cashreg_UniId=cashreg_UniId AND cashrec_storno=0 AND cashrec_supp_UniId=" & MyBase.MyID.ToString
        _in = "SELECT ISNULL(SUM(cashrec_PriceBase), 0) FROM istCashReceipt, istCashRegister WHERE cashrec_SysActive=1 AND cashreg_InOut=0 AND cashrec_cashreg_UniId=cashreg_UniId AND cashrec_storno=0 AND cashrec_supp_UniId=" & MyBase.MyID.ToString
    End Sub

    Public Overrides Sub RefreshFromDatabase()
        MyBase.MyDataTable = Globals.ExecuteReader("SELECT * FROM istSupplier WHERE supp_UniId=" & MyBase.MyID.ToString, Nothing, Nothing, False, Nothing, -1)
        ' Needs the supplier row loaded above; with no such row, Rows(0) throws.
        Me._SupplierTypeTable = Globals.ExecuteReader("SELECT * FROM istSupplierType WHERE supptype_UniId=" & MyBase.MyDataTable.Rows(0)("supp_supptype_UniId").ToString, Nothing, Nothing, False, Nothing, -1)

        ' A reservation is only built when the row links one; otherwise _Reservation is
        ' cleared to Nothing.
        If MyBase.MyDataTable.Rows(0)("supp_res_TechId") > 0 Then
            Me._Reservation = New ReservationClass(CInt(MyBase.MyDataTable.Rows(0)("supp_res_TechId")), MyBase.SqlConn)
        Else
            Me._Reservation = Nothing
        End If
    End Sub

End Class
