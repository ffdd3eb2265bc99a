''' <summary>
''' Gives data objects a base that loads rows for one id over a given SqlConnection and totals
''' payments with SQL supplied by each subclass. The constructor stores the id and connection, then
''' calls RefreshFromDatabase, which is expected to fill MyDataTable for MainTable and NotEmpty.
''' PayedSum gets an income query and an outcome query from GetPayedSumInOutSql and narrows both
''' with the same optional conditions. It then runs them in one transaction, opening the connection
''' and closing it again.
''' </summary>
Public MustInherit Class AbstractDataClass
    Protected SqlConn As System.Data.SqlClient.SqlConnection
    Protected MyID As Integer
    Protected MyDataTable As System.Data.DataTable

    Public ReadOnly Property MainTable() As System.Data.DataTable
        Get
            Return MyDataTable
        End Get
    End Property

    Public Sub New(ByVal id As Integer, ByVal sql_conn As System.Data.SqlClient.SqlConnection)
        MyID = id
        SqlConn = sql_conn
        ' This call comes from the base constructor, so an override runs before the subclass
        ' constructor body. It can rely on MyID and SqlConn, but not on fields the subclass sets
        ' in its own constructor.
        RefreshFromDatabase()
    End Sub

    Public Function NotEmpty() As Boolean
        ' Needs RefreshFromDatabase to have assigned MyDataTable; a table with zero rows gives
        ' False.
        Return MyDataTable.Rows.Count > 0
    End Function

    Public Overridable Function GetCashReceiptDatatable() As DataTable

    End Function

    Public Function PayedSum(ByVal income As Boolean, ByVal outcome As Boolean, Optional ByVal PaymentMode As Integer = 0, Optional ByVal PaymentModeNot As Integer = 0, Optional ByVal InvoiceTypeNot As Integer = 0) As Decimal
        Dim conn As System.Data.SqlClient.SqlConnection
        Dim sql_in, sql_out As String
        Dim sum As Decimal
        Dim cmd As System.Data.SqlClient.SqlCommand
        Dim regTr As System.Data.SqlClient.SqlTransaction

        Try
            sum = 0
            conn = SqlConn
            conn.Open()
            cmd = conn.CreateCommand()
            regTr = conn.BeginTransaction("PayedSum")
            cmd.Connection = conn
            cmd.Transaction = regTr

            'skládání SQL, ten by mìl být v každé tøídì jiný
            GetPayedSumInOutSql(sql_in, sql_out)

            Dim addStr As String = ""
            If PaymentMode > 0 Then
                addStr &= " AND cashreg_cashregtype_UniId=" & PaymentMode.ToString
            End If
            If PaymentModeNot > 0 Then
                addStr &= " AND cashreg_cashregtype_UniId<>" & PaymentModeNot.ToString
            End If
            If InvoiceTypeNot > 0 Then
                addStr &= " AND inv_invtype_UniId<>" & InvoiceTypeNot.ToString
            End If

            If addStr.Length > 0 Then
                ' A filter argument of zero or less adds no condition. Every condition starts with
                ' " AND ", so Substring(5) drops the first one. For example, PaymentMode 3 and
                ' InvoiceTypeNot 2 append " AND (cashreg_cashregtype_UniId=3 AND
                ' inv_invtype_UniId<>2)" to both queries.
                addStr = addStr.Substring(5)
                sql_in &= " AND (" & addStr & ")"
                sql_out &= " AND (" & addStr & ")"
            End If

            'pøíjmy
            If income Then
                cmd.CommandText = sql_in
                sum += cmd.ExecuteScalar
            End If

            'výdaje
            If outcome Then
                cmd.CommandText = sql_out
                sum -= cmd.ExecuteScalar
            End If

            'commit
            regTr.Commit()
        Finally
            'rollback
            Try
                ' After a successful Commit, Rollback throws InvalidOperationException, which is
                ' swallowed here; if an earlier step failed, this call undoes the transaction.
                If Not regTr Is Nothing Then regTr.Rollback()
            Catch ex As System.InvalidOperationException
            End Try

            'close connection
            If conn.State <> ConnectionState.Closed Then
                conn.Close()
            End If
        End Try

        'vrácení vypoètené sumy
        Return sum
    End Function

    Public MustOverride Sub RefreshFromDatabase()
    Public MustOverride Sub GetPayedSumInOutSql(ByRef _in As String, ByRef _out As String)
End Class
