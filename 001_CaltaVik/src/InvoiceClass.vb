' Represents one istInvoice row together with its invoice-type row and linked reservation, and
' builds correcting invoices. RefreshFromDatabase loads the invoice by MyID, then its type row and
' a ReservationClass for inv_res_TechId, and the read-only properties read row 0 of these tables.
' GetCashReceiptDatatable and GetPayedSumInOutSql share one receipt filter, so the listed receipts
' and the in/out sums agree. Correction works in one transaction on SqlConn: it duplicates the
' invoice as a zero-priced correction, links the two both ways, copies the chosen detail lines and
' adds corrected lines with VAT entries. It then prices the new invoice at the
' corrected-minus-original gross difference.
Imports System.Data.SqlClient
Public Class InvoiceClass
    Inherits AbstractDataClass

#Region "MEMBERS"
    ''' <summary>
    ''' Set only by RefreshFromDatabase; neither field is reassigned when the invoice row is
    ''' missing, because the IndexOutOfRangeException from Rows(0) is caught and ignored.
    ''' </summary>
    Private _InvoiceTypeTable As DataTable
    Private _Reservation As ReservationClass

    Public ReadOnly Property InvoiceTypeTable() As DataTable
        Get
            Return _InvoiceTypeTable
        End Get
    End Property

    Public ReadOnly Property Reservation() As ReservationClass
        Get
            Return _Reservation
        End Get
    End Property

#End Region

#Region "PROPERTIES"
    Public ReadOnly Property InvUniId() As Integer
        Get
            Return MyDataTable.Rows(0)("inv_UniId")
        End Get
    End Property
    Public ReadOnly Property Name() As String
        Get
            Return CStr(MyDataTable.Rows(0)("inv_Name"))
        End Get
    End Property
    Public ReadOnly Property PositionNumber() As String
        Get
            ' A NULL position number comes back as an empty string instead of failing CStr.
            Return CStr(IIf(IsDBNull(MyDataTable.Rows(0)("inv_PositionNumber")), "", MyDataTable.Rows(0)("inv_PositionNumber")))
        End Get
    End Property
    Public ReadOnly Property Number() As String
        Get
            Return CStr(MyDataTable.Rows(0)("inv_Number"))
        End Get
    End Property
    Public ReadOnly Property CurrencyUniId() As Integer
        Get
            Return MyDataTable.Rows(0)("inv_curr_UniId")
        End Get
    End Property
    Public ReadOnly Property Price() As Decimal
        Get
            Return MyDataTable.Rows(0)("inv_Price")
        End Get
    End Property
    Public ReadOnly Property InvTypeUniId() As Integer
        Get
            Return MyDataTable.Rows(0)("inv_invtype_UniId")
        End Get
    End Property
    ''' <summary>
    ''' Reads the type row loaded by RefreshFromDatabase, not MyDataTable.
    ''' </summary>
    Public ReadOnly Property InvTypeName() As String
        Get
            Return _InvoiceTypeTable.Rows(0)("invtype_Name")
        End Get
    End Property
    Public ReadOnly Property InvResTechId() As Integer
        Get
            Return MyDataTable.Rows(0)("inv_res_TechId")
        End Get
    End Property
    Public ReadOnly Property UserUniId() As Integer
        Get
            Return MyDataTable.Rows(0)("inv_user_UniId")
        End Get
    End Property
    Public ReadOnly Property OfficeUniId() As Integer
        Get
            Return MyDataTable.Rows(0)("inv_office_UniId")
        End Get
    End Property
    Public ReadOnly Property CenterUniId() As Integer
        Get
            Return MyDataTable.Rows(0)("inv_center_UniId")
        End Get
    End Property
    Public ReadOnly Property PaymentModeUniId() As Integer
        Get
            Return MyDataTable.Rows(0)("inv_paymode_UniId")
        End Get
    End Property
#End Region

#Region "CONSTRUCTOR"
    Public Sub New(ByVal id As Integer, ByVal sql_conn As SqlConnection)
        MyBase.New(id, sql_conn)
    End Sub
#End Region

#Region "GetCashReceiptDatatable"
    Public Overrides Function GetCashReceiptDatatable() As System.Data.DataTable
        Dim Sqlstr As String

        Sqlstr = "SELECT tokentype_Name, cashreg_cashregtype_UniId, cashreg_InOut, cashrec_UniId, cashrec_Number, cashrec_Date, cashrec_PriceSum, cashrec_PriceBase, cashrec_Storno, curr_Name, cashrec_BankReceiptNumber, cashrec_Name, cashrec_BankReceiptDate"
        Sqlstr &= " FROM  istCashRegister, istCurrency, istInvoice, istCashReceipt"
        Sqlstr &= " LEFT OUTER JOIN istTokenType ON tokentype_UniId=cashrec_tokentype_techId"
        ' The OR takes receipts posted to this invoice and also receipts of invoices whose
        ' inv_inv_UniId_Advance is this id, listed together by date with cancelled (storno)
        ' receipts left out. Comma joins make register, currency and invoice mandatory, while the
        ' token type is optional through the LEFT JOIN.
        Sqlstr &= " WHERE cashrec_inv_UniId=inv_UniId AND cashrec_storno=0 AND cashrec_cashreg_UniId=cashreg_UniId AND cashrec_curr_UniId=curr_UniId AND (cashrec_inv_UniId=" & MyID.ToString & " OR inv_inv_UniId_Advance=" & MyID.ToString & ")"
        Sqlstr &= " ORDER BY cashrec_Date"
        Return ExecuteReader(Sqlstr, Nothing, Nothing, False, Nothing, -1)
    End Function
#End Region

#Region "GetPayedSumInOutSql"
    ''' <summary>
    ''' Uses the same FROM and WHERE as GetCashReceiptDatatable, so the two sums cover exactly the
    ''' rows it lists, split by cashreg_InOut 1 and 0; ISNULL yields 0 when nothing matches.
    ''' </summary>
    Public Overrides Sub GetPayedSumInOutSql(ByRef _in As String, ByRef _out As String)
        _in = "SELECT ISNULL(SUM(cashrec_PriceBase), 0)"
        _in &= " FROM  istCashRegister, istCurrency, istInvoice, istCashReceipt"
        _in &= " LEFT OUTER JOIN istTokenType ON tokentype_UniId=cashrec_tokentype_techId"
        _in &= " WHERE cashrec_inv_UniId=inv_UniId AND cashrec_storno=0 AND cashrec_cashreg_UniId=cashreg_UniId AND cashrec_curr_UniId=curr_UniId AND (cashrec_inv_UniId=" & MyID.ToString & " OR inv_inv_UniId_Advance=" & MyID.ToString & ")"
        _in &= "    AND cashreg_InOut=1"
        _out = "SELECT ISNULL(SUM(cashrec_PriceBase), 0)"
        _out &= " FROM  istCashRegister, istCurrency, istInvoice, istCashReceipt"
        _out &= " LEFT OUTER JOIN istTokenType ON tokentype_UniId=cashrec_tokentype_techId"
        _out &= " WHERE cashrec_inv_UniId=inv_UniId AND cashrec_storno=0 AND cashrec_cashreg_UniId=cashreg_UniId AND cashrec_curr_UniId=curr_UniId AND (cashrec_inv_UniId=" & MyID.ToString & " OR inv_inv_UniId_Advance=" & MyID.ToString & ")"
        _out &= "    AND cashreg_InOut=0"
    End Sub
#End Region

#Region "REFRESH"
    Public Overrides Sub RefreshFromDatabase()
        MyDataTable = ExecuteReader("SELECT * FROM istInvoice WHERE inv_UniId=" & MyID.ToString, SqlConn, Nothing, False, Nothing, -1)

        Try
            ' Rows(0) throws IndexOutOfRangeException on a missing invoice row, which skips both
            ' dependent loads.
            _InvoiceTypeTable = ExecuteReader("SELECT * FROM istInvoiceType WHERE invtype_UniId=" & MyDataTable.Rows(0)("inv_invtype_UniId").ToString, SqlConn, Nothing, False, Nothing, -1)
            _Reservation = New CaltaVik.ReservationClass(MyDataTable.Rows(0)("inv_res_TechId"), SqlConn)
        Catch ex As System.IndexOutOfRangeException
        End Try
    End Sub
#End Region

#Region "HASRESERVATION"
    ''' <summary>
    ''' True only when a reservation object was created and it reports NotEmpty; IsNothing covers a
    ''' refresh that stopped on a missing invoice row.
    ''' </summary>
    Public Function HasReservation() As Boolean
        Return Not IsNothing(_Reservation) AndAlso _Reservation.NotEmpty()
    End Function
#End Region

#Region "Correction"
    ''' <summary>
    ''' Expects CorrectionTable rows with invdet_UniId, invdet_vat_UniId, invdet_Amount,
    ''' invdet_NetPrice, invdet_GrossPrice_Corrected, invdet_Name, invdet_stock_UniId and
    ''' invdet_realserv_UniId, and reads this invoice's loaded row for number, type, currency and
    ''' ownership ids. It returns True after the commit. On any failure it rolls back, logs the last
    ''' SQL text and rethrows instead of returning False.
    ''' </summary>
    Public Function Correction(ByVal CorrectionTable As DataTable) As Boolean
        Dim Result As Boolean = False
        Dim SQLStr, InvoiceCommentFooter As String
        Dim SQLTran As SqlTransaction
        Dim ExchangeRate As Double
        Dim NewInvUniId As Integer
        Dim GrossPriceOriginalSum, GrossPriceCorrectedSum As Double
        Dim SQLCmd As SqlCommand

        Try
            ' SqlConn must be closed on entry, since Open throws on an open connection.
            SqlConn.Open()
            SQLCmd = SqlConn.CreateCommand
            SQLTran = SqlConn.BeginTransaction
            SQLCmd.Connection = SqlConn
            SQLCmd.Transaction = SQLTran

            ' Types 1 to 4 each pick a footer naming the corrected invoice's number; any other
            ' type leaves the footer Nothing, which concatenates as an empty string.
            Select Case Me.InvTypeUniId
                Case 1
                    InvoiceCommentFooter = "Helyesbített számla sorszáma: " & Number
                Case 2
                    InvoiceCommentFooter = "Helyesbített előlegszámla sorszáma: " & Number
                Case 3
                    InvoiceCommentFooter = "Helyesbített fizetésbekérő sorszáma: " & Number
                Case 4
                    InvoiceCommentFooter = "Helyesbített átterhelő számla sorszáma: " & Number
            End Select

            'Alapértelmezett értékek megadása
            SQLStr = "EXEC [dbo].[istInvoiceSP_Duplicate] " & MyID.ToString & ", '"

            'Számla sorszám beírása
            SQLStr &= "inv_Number=[dbo].[GenerateInvoiceNumber] (" & InvTypeUniId.ToString & ", " & " GETDATE(), " & CurrencyUniId.ToString & "),"

            'Számla kelte beírása
            SQLStr &= "inv_MakeOutDate=cast(convert(nvarchar,GETDATE(),102) as datetime),"

            'Számla teljesítési ideje beírása
            SQLStr &= "inv_FulFilmentDate=cast(convert(nvarchar,GETDATE(),102) as datetime),"

            ' Points the new invoice back at this one; the UPDATE after the EXEC points this one
            ' at the new invoice, so the two rows reference each other.
            SQLStr &= "inv_inv_UniId_Correction=" & MyID.ToString & ","

            ' The price starts at 0 and is replaced by the difference once all lines are in place.
            SQLStr &= "inv_Price=0,"
            SQLStr &= "inv_PriceHUF=0,"
            ' The whole list is one quoted procedure argument, so quotes are doubled: '''' becomes
            ' an empty string literal and ''footer'' a quoted one.
            SQLStr &= "inv_CommentHeader='''',"
            SQLStr &= "inv_CommentFooter=''" & InvoiceCommentFooter & "'',"

            'nem nyomtatása
            SQLStr &= "inv_Printed=0,"
            SQLStr &= "inv_PrintCount=0,"

            'nem sztornózott
            SQLStr &= "inv_StornoDate=NULL,"

            'nem szállított, nem készített
            SQLStr &= "inv_Delivered=0,"
            SQLStr &= "inv_DeliveredDate=NULL,"
            SQLStr &= "inv_Generated=1,"

            SQLStr &= "inv_user_UniId=" & UserUniId.ToString & ","
            SQLStr &= "inv_office_UniId=" & OfficeUniId.ToString & ","
            SQLStr &= "inv_center_UniId=" & CenterUniId.ToString & ","

            'nem található file-ban a számla
            SQLStr &= "inv_Report=NULL"

            SQLStr &= "'"

            SQLCmd.CommandText = SQLStr
            ' The duplicate procedure's scalar result is the new invoice id used by every later
            ' statement.
            NewInvUniId = SQLCmd.ExecuteScalar

            'A helyesbítés helyesbítése beállítása
            SQLStr = "UPDATE istInvoice SET inv_inv_UniId_Correction=" & NewInvUniId.ToString & " WHERE inv_UniId=" & MyID.ToString
            SQLCmd.CommandText = SQLStr
            SQLCmd.ExecuteNonQuery()

            'Tételek másolása a forrás számlából az ideiglenes táblába
            Dim strW As String = " "
            ' Gives " AND (invdet_UniId=5 OR invdet_UniId=6)" for the selected rows. An empty
            ' table leaves a single space.
            For n As Integer = 0 To CorrectionTable.Rows.Count - 1
                Dim r As DataRow
                r = CorrectionTable.Rows(n)
                strW &= IIf(n = 0, " AND (", " OR ") & "invdet_UniId=" & r("invdet_UniId").ToString
            Next
            If CorrectionTable.Rows.Count > 0 Then strW &= ")"

            SQLStr = "EXEC [dbo].[istInvoiceDetailSP_Duplicate] " & Me.MyID.ToString & ", " & NewInvUniId.ToString() & ", '" & strW & "'"

            SQLCmd.CommandText = SQLStr
            SQLCmd.ExecuteNonQuery()

            'Az első helyesbített tétel legyen az EredetiTétel
            SQLStr = "UPDATE istInvoiceDetail SET invdet_Name='Eredeti tételek:'+CHAR(13)+invdet_Name WHERE invdet_UniId IN (SELECT TOP 1 invdet_UniId FROM istInvoiceDetail WHERE invdet_inv_UniId=" & NewInvUniId.ToString & ")"
            SQLCmd.CommandText = SQLStr
            SQLCmd.ExecuteNonQuery()

            ' Read before any corrected line is inserted, so this is the gross total of the copied
            ' original lines alone.
            SQLStr = "SELECT ISNULL(SUM(invdet_GrossPrice),0) FROM istInvoiceDetail WHERE invdet_inv_UniId=" & NewInvUniId.ToString()
            SQLCmd.CommandText = SQLStr
            GrossPriceOriginalSum = SQLCmd.ExecuteScalar

            ' Rate per single unit (Rate divided by Amount), multiplied into every ...HUF value
            ' below.
            SQLStr = "SELECT currrate_Rate/currrate_Amount FROM istCurrencyRate WHERE currrate_SysActive=1 AND currrate_curr_UniId=" & CurrencyUniId.ToString
            SQLCmd.CommandText = SQLStr
            ExchangeRate = SQLCmd.ExecuteScalar

            GrossPriceCorrectedSum = 0

            'Helyesbített tételek hozzáadása az ideiglenes táblához
            For n As Integer = 0 To CorrectionTable.Rows.Count - 1
                ' Each corrected row adds one detail line and one VAT entry, and its corrected
                ' gross goes into GrossPriceCorrectedSum.
                Dim row As DataRow
                row = CorrectionTable.Rows(n)
                SQLStr = "EXEC [dbo].[istInvoiceDetailSP_Insert] "
                SQLStr &= " @invdet_inv_UniId=" & NewInvUniId.ToString & ","
                SQLStr &= " @invdet_stock_UniId=@invdet_stock_UniId,"
                SQLStr &= " @invdet_realserv_UniId=@invdet_realserv_UniId,"
                SQLStr &= " @invdet_vat_UniId=" & row("invdet_vat_UniId").ToString & ","
                SQLStr &= " @invdet_Amount=" & row("invdet_Amount").ToString & ","
                ' Replace turns a comma decimal separator into the dot SQL literals need, for
                ' example 1234,5 becomes 1234.5.
                SQLStr &= " @invdet_NetPrice=" & row("invdet_NetPrice").ToString.Replace(",", ".") & ","
                SQLStr &= " @invdet_NetPriceHUF=" & (row("invdet_NetPrice") * ExchangeRate).ToString.Replace(",", ".") & ","
                SQLStr &= " @invdet_GrossPrice=" & row("invdet_GrossPrice_Corrected").ToString.Replace(",", ".") & ","
                SQLStr &= " @invdet_GrossPriceHUF=" & (row("invdet_GrossPrice_Corrected") * ExchangeRate).ToString.Replace(",", ".") & ","

                ' The name and the stock and service ids, which may be NULL, go in as real
                ' parameters. Parameters are cleared before and after, so the VAT EXEC below runs
                ' with none.
                SQLStr &= " @invdet_Name=@invdet_Name,"
                Dim DetailName As String = ""
                ' Only the first inserted line gets the heading prefix, matching the heading put
                ' on the first copied line.
                If n = 0 Then DetailName = "Helyes tételek:" & Chr(13)
                DetailName &= row("invdet_Name")

                SQLStr &= " @invdet_ft_UniId=0"
                SQLCmd.CommandText = SQLStr
                SQLCmd.Parameters.Clear()
                SQLCmd.Parameters.AddWithValue("@invdet_Name", DetailName)
                SQLCmd.Parameters.AddWithValue("@invdet_stock_UniId", row("invdet_stock_UniId"))
                SQLCmd.Parameters.AddWithValue("@invdet_realserv_UniId", row("invdet_realserv_UniId"))
                SQLCmd.ExecuteNonQuery()
                SQLCmd.Parameters.Clear()

                ' The VAT amount is corrected gross minus net, for example 127 - 100 = 27.
                SQLStr = "EXEC [dbo].[istInvoiceVATCheckFromSP_Insert] "
                SQLStr &= " @invvat_inv_UniId=" & NewInvUniId.ToString & ","
                SQLStr &= " @invvat_vat_UniId=" & row("invdet_vat_UniId").ToString & ","
                SQLStr &= " @invvat_NetPrice=" & row("invdet_NetPrice").ToString.Replace(",", ".") & ","
                SQLStr &= " @invvat_VATPrice=" & (row("invdet_GrossPrice_Corrected") - row("invdet_NetPrice")).ToString.Replace(",", ".")
                SQLCmd.CommandText = SQLStr
                SQLCmd.ExecuteNonQuery()

                GrossPriceCorrectedSum += row("invdet_GrossPrice_Corrected")
            Next

            ' The variable is reused for corrected minus original: corrected lines totalling 80
            ' against originals of 100 give -20, which becomes the new invoice's price.
            GrossPriceOriginalSum = GrossPriceCorrectedSum - GrossPriceOriginalSum

            SQLStr = "UPDATE istInvoice SET inv_Price=" & GrossPriceOriginalSum.ToString.Replace(",", ".") & ",inv_PriceHUF=" & (GrossPriceOriginalSum * ExchangeRate).ToString.Replace(",", ".") & " WHERE inv_UniId=" & NewInvUniId.ToString
            SQLCmd.CommandText = SQLStr
            SQLCmd.ExecuteNonQuery()

            ' Committed only after every statement has run, so a failure anywhere undoes the
            ' duplicate, both links and all lines.
            SQLTran.Commit()
            Result = True
        Catch ex As System.Exception
            ' SQLTran is Nothing when Open or BeginTransaction failed, leaving nothing to roll
            ' back.
            If Not IsNothing(SQLTran) Then SQLTran.Rollback()
            Log(ex, "Hiba történt a számla helyesbítése során.", "isfInvoice", SQLStr)
            Throw ex
        Finally
            ' Leaves SqlConn closed on every path, which the Open at the start of the next call
            ' relies on.
            If SqlConn.State <> ConnectionState.Closed Then
                SqlConn.Close()
            End If
        End Try

        Return Result
    End Function
#End Region

End Class
