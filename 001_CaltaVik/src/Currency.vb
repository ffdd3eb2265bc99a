Public Class Currency
    Const SQL_GET_CURRENCYRATE As String = "SELECT currrate_Rate/currrate_Amount FROM istCurrencyRate WHERE currrate_curr_UniId=@curr_UniId AND currrate_SysActive=1"

    ''' <summary>
    ''' Returns the rate of one unit (currrate_Rate/currrate_Amount) from the currency's active rate
    ''' row only (currrate_SysActive=1).
    ''' </summary>
    Public Shared Function GetCurrencyRate(ByVal curr_UniId As Integer) As Decimal
        Dim SQL As String = SQL_GET_CURRENCYRATE
        SQL = SQL.Replace("@curr_UniId", curr_UniId)
        Return CDec(ExecuteScalar(SQL, Nothing, False))
    End Function

End Class
