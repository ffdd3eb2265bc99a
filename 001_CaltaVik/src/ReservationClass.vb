''' <summary>
''' Holds one reservation, selected by its tech id, and the figures related to it.
''' RefreshFromDatabase loads the active reservation row into MyDataTable, its passengers, its two
''' linked clients and its detail rows, and asks two database functions for its type and oppressable
''' flag. Most getters read row 0 of MyDataTable. The client-based getters also need _ClientTable,
''' and InvoiceableSum uses ReservationType, so these values are only valid after a refresh.
''' </summary>
Public Class ReservationClass
    Inherits AbstractDataClass

    'Egyéb Táblák
    Private _ClientTable As DataTable
    ''' <summary>
    ''' Active passenger rows of this reservation, exposed through PassengerTable.
    ''' </summary>
    Private _PassengerTable As DataTable
    ''' <summary>
    ''' Active detail rows of this reservation; DetailByName filters them by resdet_Name.
    ''' </summary>
    Private _ResDetailTable As DataTable
    'Számolt értékek
    Private _ReservationType As Short
    ''' <summary>
    ''' Filled from the IsReservationOppressable database function during the refresh.
    ''' </summary>
    Private _ReservationOppressable As Boolean     'Foglalás fizetetlen összegekkel csökkenthető

    'Getters
    Public ReadOnly Property PassengerTable() As DataTable
        Get
            Return _PassengerTable
        End Get
    End Property
    ''' <summary>
    ''' The tech id handed to the constructor; every query in this class filters on it.
    ''' </summary>
    Public ReadOnly Property ResTechId() As Integer
        Get
            Return Me.MyID
        End Get
    End Property
    ''' <summary>
    ''' Row 0 is the only reservation row, so this getter and the similar ones below throw if no
    ''' active row was found. The time part is dropped here, unlike in BookingDate.
    ''' </summary>
    Public ReadOnly Property ResDateFrom() As Date
        Get
            Return CDate(MyDataTable.Rows(0).Item("res_DateFrom")).Date
        End Get
    End Property
    Public ReadOnly Property ResDateTo() As Date
        Get
            Return CDate(MyDataTable.Rows(0).Item("res_DateTo")).Date
        End Get
    End Property
    Public ReadOnly Property ResNumber() As String
        Get
            ' Joins the number and sub-number with a slash, so "1024" and "3" give "1024/3".
            Return CStr(MyDataTable.Rows(0).Item("res_Number") + "/" + MyDataTable.Rows(0).Item("res_SubNumber"))
        End Get
    End Property
    Public ReadOnly Property PositionNumber() As String
        Get
            Return CStr(MyDataTable.Rows(0).Item("res_PositionNumber"))
        End Get
    End Property
    Public ReadOnly Property CurrencyUniId() As Integer
        Get
            Return CInt(MyDataTable.Rows(0).Item("res_curr_UniId"))
        End Get
    End Property
    Public ReadOnly Property ResPrice() As Decimal
        Get
            Return CDec(MyDataTable.Rows(0).Item("res_Price"))
        End Get
    End Property
    Public ReadOnly Property ResBrokerage() As Decimal
        Get
            Return CDec(MyDataTable.Rows(0).Item("res_Brokerage"))
        End Get
    End Property
    Public ReadOnly Property ClientName() As String
        Get
            Return CStr(MyDataTable.Rows(0).Item("res_ClientName"))
        End Get
    End Property
    Public ReadOnly Property ClientPostCode() As String
        Get
            Return CStr(MyDataTable.Rows(0).Item("res_ClientPostCode"))
        End Get
    End Property
    Public ReadOnly Property ClientCity() As String
        Get
            Return CStr(MyDataTable.Rows(0).Item("res_ClientCity"))
        End Get
    End Property
    Public ReadOnly Property ClientAddress() As String
        Get
            Return CStr(MyDataTable.Rows(0).Item("res_ClientAddress"))
        End Get
    End Property
    Public ReadOnly Property ClientCountryUniId() As Integer
        Get
            Return CInt(MyDataTable.Rows(0).Item("res_ClientCountry_UniId"))
        End Get
    End Property
    Public ReadOnly Property ClientTourOperatorTechId() As Integer
        Get
            Return CInt(MyDataTable.Rows(0).Item("res_client_TechId_TourOperator"))
        End Get
    End Property
    Public ReadOnly Property ClientSalesTechId() As Integer
        Get
            Return CInt(MyDataTable.Rows(0).Item("res_client_TechId_Sales"))
        End Get
    End Property
    Public ReadOnly Property ClientTourOpertatorTragUniId() As Integer
        Get
            ' Finds the tour operator among the loaded client rows. Select(...)(0) throws when
            ' that client had no active row.
            Return CInt(_ClientTable.Select("client_TechId=" + Me.ClientTourOperatorTechId.ToString)(0).Item("client_trag_UniId"))
        End Get
    End Property
    Public ReadOnly Property ClientSalesTragUniId() As Integer
        Get
            Return CInt(_ClientTable.Select("client_TechId=" + Me.ClientSalesTechId.ToString)(0).Item("client_trag_UniId"))
        End Get
    End Property
    Public ReadOnly Property ResellerAgent() As Boolean
        Get
            Return CBool(MyDataTable.Rows(0).Item("res_ResellerAgent"))
        End Get
    End Property
    Public ReadOnly Property ResellerConsignee() As Boolean
        Get
            Return CBool(MyDataTable.Rows(0).Item("res_ResellerConsignee"))
        End Get
    End Property
    Public ReadOnly Property ReservationType() As Short
        Get
            Return _ReservationType
        End Get
    End Property
    ''' <summary>
    ''' Returns an empty array when no detail row has this name.
    ''' </summary>
    Public ReadOnly Property DetailByName(ByVal name As String) As DataRow()
        Get
            Return _ResDetailTable.Select("resdet_Name='" + name + "'")
        End Get
    End Property
    Public ReadOnly Property ResDiscount() As Decimal
        Get
            Return CDec(MyDataTable.Rows(0).Item("res_Discount"))
        End Get
    End Property
    Public ReadOnly Property BookingDate() As Date
        Get
            Return CDate(MyDataTable.Rows(0).Item("res_BookingDate"))
        End Get
    End Property
    Public ReadOnly Property Status() As Integer
        Get
            Return CInt(MyDataTable.Rows(0).Item("res_resstat_UniId"))
        End Get
    End Property
    Public ReadOnly Property IsOppressable() As Boolean
        Get
            Return Me._ReservationOppressable
        End Get
    End Property
    Public ReadOnly Property res_Number() As String
        Get
            Return CStr(MyDataTable.Rows(0).Item("res_Number"))
        End Get
    End Property
    Public ReadOnly Property res_SubNumber() As String
        Get
            Return CStr(MyDataTable.Rows(0).Item("res_SubNumber"))
        End Get
    End Property
    Public ReadOnly Property res_ClientName() As String
        Get
            Return CStr(MyDataTable.Rows(0).Item("res_ClientName"))
        End Get
    End Property
    Public ReadOnly Property res_ClientSalesName() As String
        Get
            ' The sales client's name, looked up in the same client rows as ClientSalesTragUniId.
            Return CStr(_ClientTable.Select("client_TechId=" + Me.ClientSalesTechId.ToString)(0).Item("client_Name"))
        End Get

    End Property

    Public Sub New(ByVal id As Integer, ByVal sql_conn As SqlClient.SqlConnection)
        MyBase.New(id, sql_conn)
    End Sub

    ''' <summary>
    ''' MyDataTable must be loaded first, because the client query reads both client tech ids from
    ''' its row 0.
    ''' </summary>
    Public Overrides Sub RefreshFromDatabase()
        'Define MyDatatable
        MyDataTable = ExecuteReader("SELECT * FROM istReservation WHERE res_SysActive=1 AND res_TechId=" + Me.ResTechId.ToString, Nothing, Nothing, False, Nothing, -1)
        _PassengerTable = ExecuteReader("SELECT * FROM istReservationPassenger WHERE respass_SysActive=1 AND respass_res_TechId=" + Me.ResTechId.ToString, Nothing, Nothing, False, Nothing, -1)
        ' Loads the rows of both clients, the tour operator and the sales client, in one query,
        ' since the getters only need these two.
        _ClientTable = ExecuteReader("SELECT * FROM istClient WHERE client_SysActive=1 AND (client_TechId=" + Me.ClientTourOperatorTechId.ToString + " OR client_TechId=" + Me.ClientSalesTechId.ToString + ")", SqlConn, Nothing, False, Nothing, -1)
        _ResDetailTable = ExecuteReader("SELECT * FROM istReservationDetail WHERE resdet_SysActive=1 AND resdet_res_TechId=" + Me.MyID.ToString, SqlConn, Nothing, False, Nothing, -1)
        ' Stored once per refresh so that ReservationType and InvoiceableSum do not need to query
        ' the database each time.
        _ReservationType = CShort(ExecuteScalar("SELECT [dbo].[GetReservationType](" & Me.ResTechId.ToString & ")", SqlConn, False))
        _ReservationOppressable = CBool(ExecuteScalar("SELECT [dbo].[IsReservationOppressable](" & Me.ResTechId.ToString & ")", SqlConn, False))
    End Sub

    ''' <summary>
    ''' Only builds the two queries and hands them back by reference; it does not run them. _in
    ''' totals cashrec_PriceBase for active, non-storno receipts of this reservation in registers
    ''' with cashreg_InOut=1, and _out does the same for cashreg_InOut=0. ISNULL turns an empty sum
    ''' into 0.
    ''' </summary>
    Public Overrides Sub GetPayedSumInOutSql(ByRef _in As String, ByRef _out As String)
        _in = "SELECT ISNULL(SUM(cashrec_PriceBase), 0) "
        _in += " FROM istCashRegister, istCashReceipt "
        _in += "    LEFT OUTER JOIN istInvoice ON cashrec_inv_UniId=inv_UniId "
        _in += "    LEFT OUTER JOIN istSupplier ON cashrec_supp_UniId=supp_UniId "
        _in += " WHERE cashrec_SysActive=1 AND "
        _in += "    cashrec_Storno=0 AND "
        _in += "    cashreg_InOut=1 AND "
        _in += "    cashrec_cashreg_UniId=cashreg_UniId AND "
        _in += "    cashrec_res_TechId=" & Me.MyID.ToString & " AND "
        ' The outer joins leave the inv_ and supp_ columns NULL for receipts without an invoice or
        ' supplier. The IS NULL tests keep those receipts and drop only premium ones.
        _in += "    (inv_Premium IS NULL OR inv_Premium=0) AND "
        _in += "    (supp_Premium IS NULL OR supp_Premium=0) AND cashrec_supp_UniId=0 "
        _out = "SELECT ISNULL(SUM(cashrec_PriceBase), 0) "
        _out += " FROM istCashRegister, istCashReceipt "
        _out += "   LEFT OUTER JOIN istInvoice ON cashrec_inv_UniId=inv_UniId "
        _out += "   LEFT OUTER JOIN istSupplier ON cashrec_supp_UniId=supp_UniId "
        _out += " WHERE cashrec_supp_UniId=0 AND cashrec_SysActive = 1 "
        _out += "And cashrec_Storno = 0 And cashreg_InOut = 0 And "
        _out += "cashrec_cashreg_UniId = cashreg_UniId And cashrec_res_TechId = " & Me.MyID.ToString & " AND "
        _out += "   (inv_Premium IS NULL OR inv_Premium=0) AND "
        _out += "   (supp_Premium IS NULL OR supp_Premium=0) AND cashrec_supp_UniId=0 "

    End Sub
    ''' <summary>
    ''' Sums inv_Price over this reservation's invoices of the given type that have no storno link.
    ''' It returns 0 when there are none.
    ''' </summary>
    Public Function InvoicedSum(ByVal inv_invtype_UniId As Integer) As Decimal
        Dim sql As String = "SELECT ISNULL(SUM(inv_Price),0)"
        sql += " FROM istInvoice"
        sql += " WHERE inv_inv_UniId_Storno = 0 AND inv_invtype_UniId = " & inv_invtype_UniId.ToString & " AND inv_res_TechId = " & Me.MyID.ToString
        Return CDec(ExecuteScalar(sql, Nothing, False))
    End Function
    Public Function InvoiceableSum(ByVal inv_type As Integer) As Decimal
        ' Types 3 and 4 are computed from the reservation's own fields. For type 2, with price
        ' 100000, brokerage 8000 and discount 2000, the result is 90000. For any other type it is
        ' 98000. All other invoice types come from the GetInvoiceableSum database function.
        If inv_type = 3 Or inv_type = 4 Then
            'Szolgáltatónak és Utasnak közvetlenül a jutalékos értéket kell leszámlázni (illetve sztornó ellenében visszaadni)
            Select Case Me.ReservationType
                Case 2
                    Return Me.ResPrice - Me.ResBrokerage - Me.ResDiscount
                Case Else
                    Return Me.ResPrice - Me.ResDiscount
            End Select
        Else
            'Vevőnek, Beszállítónak nem a jutalékot kell számolni
            Return CDec(ExecuteScalar("SELECT [dbo].[GetInvoiceableSum](" & Me.ResTechId.ToString & ")", SqlConn, False))
        End If
    End Function
    ''' <summary>
    ''' Same lookup as the one made during the refresh, but it needs no loaded instance.
    ''' </summary>
    Public Shared Function ReservationTypeByTechId(ByVal res_techid As Integer, ByVal conn As SqlClient.SqlConnection) As Short
        Return CShort(ExecuteScalar("SELECT [dbo].[GetReservationType](" & res_techid.ToString & ")", conn, False))
    End Function
    ''' <summary>
    ''' Finds the reservation through an active passenger row whose insurance detail belongs to the
    ''' given insurance.
    ''' </summary>
    Public Shared Function CreateFromInsurance(ByVal ins_UniId As Integer, ByVal conn As SqlClient.SqlConnection) As ReservationClass
        Dim sql As String = "SELECT respass_res_TechId FROM istReservationPassenger, istInsuranceDetail WHERE insdet_UniId=respass_insdet_UniId AND respass_SysActive=1 AND insdet_ins_UniId=" & ins_UniId.ToString
        Dim res_techid As Integer = CInt(ExecuteScalar(sql, conn, False))
        ' A non-positive id counts as not found and gives Nothing. Otherwise a new instance is
        ' built on the same connection.
        If res_techid > 0 Then
            Return New ReservationClass(res_techid, conn)
        Else
            Return Nothing
        End If

    End Function


End Class
