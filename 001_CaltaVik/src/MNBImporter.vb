Imports System.Data.SqlClient

''' <summary>
''' Downloads the current exchange rates from the MNB web service (address: istCenter's
''' center_MNBUrl) into the MNBCurrExchangeRates table and stores, for each active istCurrency
''' that the service quotes, a rate that differs from its active one through
''' istCurrencyRateCheckSP_Insert. Throws NoUpdatedCurrencyRateAvailableException when no rate
''' is new.
''' </summary>
Public Class MNBImporter
    ''' <summary>
    ''' Import opens this connection only around its store loop, and the Finally closes it again
    ''' even when a command throws.
    ''' </summary>
    Private connection As SqlConnection
    ''' <summary>
    ''' Import only adds rows to this table and never clears it. Running Import twice on the same
    ''' table therefore sends the first download's rows through the store loop again.
    ''' </summary>
    Private rates As MNBCurrExRates.MNBCurrExchangeRatesDataTable
    Private proxy As System.Net.IWebProxy

    Public Sub New(ByVal connection As SqlConnection, ByVal rates As MNBCurrExRates.MNBCurrExchangeRatesDataTable, ByVal proxy As System.Net.IWebProxy)
        Me.connection = connection
        Me.rates = rates
        Me.proxy = proxy
    End Sub

    Public Sub Import()
        Dim service As New MNBWebService.MNBArfolyamService
        Dim url As Object = Globals.ExecuteScalar("SELECT center_MNBUrl FROM istCenter WHERE center_SysActive = 1", connection, True)
        ' The service keeps its own default address unless istCenter gives a value that is neither
        ' null nor empty.
        If Not IsDBNull(url) AndAlso Not IsNothing(url) AndAlso CStr(url) <> "" Then service.Url = CStr(url)
        service.Proxy = proxy
        Dim doc As New Xml.XmlDocument
        doc.LoadXml(service.GetCurrentExchangeRates())
        ' If a date, unit or rate text is missing, ParseExact, CInt or Decimal.Parse throws.
        ' Import then stops before anything is stored.
        For Each day As Xml.XmlElement In doc.DocumentElement.SelectNodes("Day")
            For Each rate As Xml.XmlElement In day.SelectNodes("Rate")
                Dim row As MNBCurrExRates.MNBCurrExchangeRatesRow = rates.NewMNBCurrExchangeRatesRow
                row.Day = Date.ParseExact(day.GetAttribute("date"), "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture)
                row.Curr = rate.GetAttribute("curr")
                row.Unit = CInt(rate.GetAttribute("unit"))
                ' A decimal comma is turned into a point so the invariant culture can parse it:
                ' "301,25" gives 301.25.
                row.Rate = Decimal.Parse(rate.InnerText.Replace(",", "."), Globalization.CultureInfo.InvariantCulture)
                rates.AddMNBCurrExchangeRatesRow(row)
            Next
        Next

        Dim stored As Integer = 0
        Dim currencies As DataTable = Globals.ExecuteReader("SELECT curr_UniId, curr_Name FROM istCurrency WHERE curr_SysActive = 1", connection, Nothing, True, Nothing, -1)
        ' Opened only after the two Globals calls, and the commands below all run on this open
        ' connection.
        connection.Open()
        Try
            For Each row As MNBCurrExRates.MNBCurrExchangeRatesRow In rates
                ' Doubling single quotes keeps a name like A'B a literal in the filter. If two
                ' active currencies share a name, each is checked and stored separately.
                For Each curr As DataRow In currencies.Select("curr_Name = '" & row.Curr.Replace("'", "''") & "'")
                    Dim check As New SqlCommand("SELECT COUNT(*) FROM istCurrencyRate WHERE currrate_SysActive = 1 AND currrate_curr_UniId = @curr AND currrate_Rate = @rate AND currrate_Amount = @amount", connection)
                    check.Parameters.AddWithValue("@curr", curr("curr_UniId"))
                    check.Parameters.AddWithValue("@rate", row.Rate)
                    check.Parameters.AddWithValue("@amount", row.Unit)
                    ' Example: if the active rate is 300.5 for unit 1 and the service also sends
                    ' 300.5 for 1, the count is 1 and nothing is stored. If the service sends 301,
                    ' the count is 0 and the stored procedure runs.
                    If CInt(check.ExecuteScalar()) = 0 Then
                        Dim cmd As New SqlCommand("istCurrencyRateCheckSP_Insert", connection)
                        cmd.CommandType = CommandType.StoredProcedure
                        cmd.Parameters.AddWithValue("@currrate_curr_UniId", curr("curr_UniId"))
                        cmd.Parameters.AddWithValue("@currrate_Rate", row.Rate)
                        cmd.Parameters.AddWithValue("@currrate_Amount", row.Unit)
                        cmd.ExecuteNonQuery()
                        stored += 1
                    End If
                Next
            Next
        Finally
            connection.Close()
        End Try
        ' Raised after the connection is closed. This also happens when the service returned no
        ' rates or when no currency name matched.
        If stored = 0 Then Throw New NoUpdatedCurrencyRateAvailableException
    End Sub
End Class
