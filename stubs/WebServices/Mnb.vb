' Stand-in for the MNB exchange-rate web service, for running the project here:
' GetCurrentExchangeRates answers the rates of the latest day in the data folder's mnb-rates.txt,
' as the MNB service does: <MNBCurrentExchangeRates><Day date="yyyy-MM-dd"><Rate unit="1"
' curr="EUR">385,12</Rate>...</Day></MNBCurrentExchangeRates>.
' mnb-rates.txt: one rate a line, "date;currency;unit;rate" (2024-01-15;EUR;1;385,12), the rate
' written as the service writes it (decimal comma); empty lines and lines starting with # are skipped.
Module Mnb
    Public Const Ns As String = "http://www.mnb.hu/webservices/"

    Public Function Invoke(ByVal method As String, ByVal r As SoapRequest) As Object
        If method = "GetCurrentExchangeRates" Then Return CurrentExchangeRates()
        Throw New NotSupportedException("Web method not served by the stand-in: " & method)
    End Function

    Private Function CurrentExchangeRates() As String
        Dim rates As New List(Of String())
        Dim p As String = Path.Combine(DataDir, "mnb-rates.txt")
        If File.Exists(p) Then
            For Each line As String In File.ReadAllLines(p)
                Dim parts() As String = line.Trim.Split(";"c)
                If line.Trim.StartsWith("#") OrElse parts.Length < 4 Then Continue For
                rates.Add(parts)
            Next
        End If
        Dim day As String = Nothing
        For Each rate As String() In rates
            If IsNothing(day) OrElse String.CompareOrdinal(rate(0).Trim, day) > 0 Then day = rate(0).Trim
        Next

        Dim sb As New StringBuilder
        Dim w As XmlWriter = XmlWriter.Create(sb, New XmlWriterSettings With {.OmitXmlDeclaration = True})
        w.WriteStartElement("MNBCurrentExchangeRates")
        If Not IsNothing(day) Then
            w.WriteStartElement("Day")
            w.WriteAttributeString("date", day)
            For Each rate As String() In rates
                If rate(0).Trim <> day Then Continue For
                w.WriteStartElement("Rate")
                w.WriteAttributeString("unit", rate(2).Trim)
                w.WriteAttributeString("curr", rate(1).Trim)
                w.WriteString(rate(3).Trim)
                w.WriteEndElement()
            Next
            w.WriteEndElement()
        End If
        w.WriteEndElement()
        w.Close()
        LogCall("GetCurrentExchangeRates", -1, day)
        Return sb.ToString
    End Function
End Module
