''' <summary>
''' The Netbook jobs of 002 on tests/data/netbook/booking.xml (one passenger, two legs, one fare):
''' parsing it into NetbookDS, whose code look-ups go to the test database, and saving it through
''' NetbookSQL into istFapadTicket and its child tables.
''' </summary>
Public Class NetbookTests

    ''' <summary>
    ''' Codes writes this into the HU0501V office row, so the parsed ticket's fp_office_TechId can
    ''' be checked against a known value.
    ''' </summary>
    Private Const OfficeTechId As Integer = 9051

    ''' <summary>Runs sql with the values as @v0, @v1 ...; returns the first column of the first row.</summary>
    Private Shared Function Scalar(ByVal conn As SqlClient.SqlConnection, ByVal sql As String, ByVal ParamArray values() As Object) As Object
        ' Scalar neither opens nor closes conn, so the caller opens it first. ExecuteScalar gives
        ' Nothing when the query returns no row, which CodeRow relies on, and also for INSERT or
        ' UPDATE statements, which return no result set.
        Dim cmd As New SqlClient.SqlCommand(sql, conn)
        For i As Integer = 0 To values.Length - 1
            ' Each value becomes @v followed by its index, so sql names the first value @v0, the
            ' second @v1 and so on.
            cmd.Parameters.AddWithValue("@v" & i, values(i))
        Next
        Return cmd.ExecuteScalar()
    End Function

    ''' <summary>The key of the row whose column holds value, inserting the row when there is none.</summary>
    Private Shared Function CodeRow(ByVal conn As SqlClient.SqlConnection, ByVal table As String, ByVal key As String, ByVal column As String, ByVal value As String) As Integer
        ' Only the value is a parameter; table, key and column are joined into the SQL text. TOP 1
        ' reuses an existing row, so repeated runs do not add another.
        Dim id As Object = Scalar(conn, "SELECT TOP 1 " & key & " FROM " & table & " WHERE " & column & "=@v0", value)
        If id Is Nothing Then
            ' When no row matched, a row holding only that column is inserted, and its key is read
            ' back with the same SELECT rather than from the INSERT.
            Scalar(conn, "INSERT INTO " & table & " (" & column & ") VALUES (@v0)", value)
            id = Scalar(conn, "SELECT TOP 1 " & key & " FROM " & table & " WHERE " & column & "=@v0", value)
        End If
        Return CInt(id)
    End Function

    ''' <summary>The airports, airline, title and office the booking names; returns their ids by code.</summary>
    Private Shared Function Codes() As Dictionary(Of String, Integer)
        Dim ids As New Dictionary(Of String, Integer)
        Using conn As New SqlClient.SqlConnection(TestEnv.ConnectionString)
            conn.Open()
            ' The parser looks codes up in the test database, so these rows must exist before
            ' Parse. The ids kept here are the expected values for the ticket, segment and
            ' passenger id columns.
            ids("BUD") = CodeRow(conn, "istAirport", "airport_UniId", "airport_Code", "BUD")
            ids("LTN") = CodeRow(conn, "istAirport", "airport_UniId", "airport_Code", "LTN")
            ids("W6") = CodeRow(conn, "istAirline", "airline_UniId", "airline_CRSCode", "W6")
            ids("MR") = CodeRow(conn, "istMister", "mist_UniId", "mist_Name", "MR")
            ids("EUR") = CodeRow(conn, "istCurrency", "curr_UniId", "curr_Name", "EUR")
            ' Only the office row is needed here, not its key; the next statement gives it
            ' OfficeTechId by PCC.
            CodeRow(conn, "istOffice", "office_UniId", "office_PCC", "HU0501V")
            Scalar(conn, "UPDATE istOffice SET office_TechId=@v0 WHERE office_PCC=@v1", OfficeTechId, "HU0501V")
        End Using
        Return ids
    End Function

    Private Shared Function Parse(ByVal conn As SqlClient.SqlConnection) As Netbook.NetbookDS
        ' The parser receives the connection for its code look-ups; it is handed over unopened.
        Return New Netbook.NetBookParser(conn).StartParseFile(FlightTicketParserTests.DataFile("netbook", "booking.xml"))
    End Function

    <Fact>
    Public Sub BookingFillsTicketPassengerLegsAndFare()
        ' Codes runs before parsing so the look-ups find their rows.
        Dim ids As Dictionary(Of String, Integer) = Codes()
        Dim ds As Netbook.NetbookDS = Parse(New SqlClient.SqlConnection(TestEnv.ConnectionString))

        Assert.Equal(1, ds.istFapadTicket.Rows.Count)
        Dim t As Netbook.NetbookDS.istFapadTicketRow = CType(ds.istFapadTicket.Rows(0), Netbook.NetbookDS.istFapadTicketRow)
        Assert.Equal("VM240505a", t.fp_Reference)
        Assert.Equal("POVNCB", t.fp_RecordLocator)
        Assert.Equal("W6", t.fp_LCC)
        Assert.Equal(New Date(2024, 5, 5, 13, 46, 59), t.fp_BookDate)
        Assert.Equal(New Date(2024, 5, 20, 18, 0, 0), t.fp_LTkDay)
        Assert.True(t.fp_Way)
        Assert.True(t.fp_ElectronicTicket)
        Assert.Equal(ids("W6"), t.fp_airline_UniId)
        Assert.Equal(OfficeTechId, t.fp_office_TechId)
        Assert.Equal("Kiss Janos", t.fp_BookerName)
        Assert.Equal("Kiss Kft.", t.fp_InvoiceName)
        Assert.True(t.fp_InvoiceBill)
        Assert.Equal(5, t.fp_paymode_UniId)
        Assert.Equal("TR778899", t.fp_TrId)
        ' The fare adds (Total + Svc) * Num to GTotal; the Summary beside Fare sets it and the currency.
        Assert.Equal(75.49D, t.fp_GTotal)
        Assert.Equal(ids("EUR"), t.fp_curr_UniId)
        ' The LCCTax under Booking, as in the parser's sample, comes before the fares, which add their tax to it.
        Assert.Equal(23.5D, t.fp_TAX)
        Assert.Equal(5D, t.fp_ServiceFee)
        ' One ticket holds the outbound and return legs, so its route lists three airports for 2
        ' segments.
        Assert.Equal("BUD->LTN->BUD", t.fp_Route)
        Assert.Equal(2, t.fp_Segments)

        Dim p As Netbook.NetbookDS.istFapadTicketPassengerRow = CType(ds.istFapadTicketPassenger.Rows(0), Netbook.NetbookDS.istFapadTicketPassengerRow)
        Assert.Equal(1, ds.istFapadTicketPassenger.Rows.Count)
        Assert.Equal("KISS/JANOS", p.fppass_Name)
        Assert.Equal(ids("MR"), p.fppass_mister_UniId)
        Assert.Equal(New Date(1980, 5, 17), p.fppass_BirthDate)

        Assert.Equal(2, ds.istFapadTicketSegment.Rows.Count)
        Dim s0 As Netbook.NetbookDS.istFapadTicketSegmentRow = CType(ds.istFapadTicketSegment.Rows(0), Netbook.NetbookDS.istFapadTicketSegmentRow)
        Dim s1 As Netbook.NetbookDS.istFapadTicketSegmentRow = CType(ds.istFapadTicketSegment.Rows(1), Netbook.NetbookDS.istFapadTicketSegmentRow)
        Assert.Equal(ids("BUD"), s0.fpseg_departureairport_UniId)
        Assert.Equal(ids("LTN"), s0.fpseg_arrivalairport_UniId)
        Assert.Equal(New Date(2024, 6, 3, 14, 45, 0), s0.fpseg_Date)
        Assert.Equal(ids("W6"), s0.fpseg_airline_UniId)
        Assert.Equal("A321", s0.fpseg_Plane)
        Assert.Equal(New Date(2024, 6, 10, 6, 10, 0), s1.fpseg_Date)
        ' The second segment's Airline and Stops follow its Leg, as in the parser's sample.
        Assert.Equal("A320", s1.fpseg_Plane)
        ' 1S makes the expected value a Short, the type of fpseg_Stops.
        Assert.Equal(1S, s1.fpseg_Stops)

        Assert.Equal(1, ds.istFapadTicketFare.Rows.Count)
        Dim f As Netbook.NetbookDS.istFapadTicketFareRow = CType(ds.istFapadTicketFare.Rows(0), Netbook.NetbookDS.istFapadTicketFareRow)
        ' CByte makes the expected value a Byte, the type of fpfare_Num.
        Assert.Equal(CByte(1), f.fpfare_Num)
        Assert.Equal(49.99D, f.fpfare_BaseFare)
        Assert.Equal(70.49D, f.fpfare_Total)
    End Sub

    <Fact>
    Public Sub EachBookingOfAListGetsTheRouteOfItsOwnLegs()
        ' Only the code rows are needed here; the ids are not compared.
        Codes()
        Dim doc As New Xml.XmlDocument
        doc.Load(FlightTicketParserTests.DataFile("netbook", "booking.xml"))
        ' A deep copy of the first Booking loses its second Segment (XPath counts from 1) and is
        ' appended to the same document as a one-way BUD->LTN booking.
        Dim oneWay As Xml.XmlNode = doc.DocumentElement.SelectSingleNode("Booking").CloneNode(True)
        oneWay.SelectSingleNode("Bookdata/Flight").RemoveChild(oneWay.SelectSingleNode("Bookdata/Flight/Segment[2]"))
        doc.DocumentElement.AppendChild(oneWay)
        ' StartParseString parses the edited document from memory instead of the file.
        Dim ds As Netbook.NetbookDS = New Netbook.NetBookParser(New SqlClient.SqlConnection(TestEnv.ConnectionString)).StartParseString(doc.OuterXml)
        ' Each ticket row becomes its route and segment count, in document order: the round trip
        ' with 2 segments, then the copy with 1. If the second booking took the first booking's
        ' route, it would show BUD->LTN->BUD.
        Assert.Equal(New String() {"BUD->LTN->BUD 2", "BUD->LTN 1"}, ds.istFapadTicket.Rows.Cast(Of Netbook.NetbookDS.istFapadTicketRow)().Select(Function(r) r.fp_Route & " " & r.fp_Segments).ToArray())
    End Sub

    <Fact>
    Public Sub SaveWritesTheTicketAndItsChildRowsLinked()
        Codes()
        Using conn As New SqlClient.SqlConnection(TestEnv.ConnectionString)
            ' Parse, Save and the checks share one connection, which is not open at this point.
            Dim ds As Netbook.NetbookDS = Parse(conn)
            Dim nbsql As New Netbook.NetbookSQL(conn, ds)
            nbsql.Init()

            ' Save is expected to return 1 for the single ticket of this booking.
            Assert.Equal(1, nbsql.Save())
            ' The key is read from the dataset row, so Save has to store the new fp_UniId there.
            ' The child rows are then counted by their link to that key.
            Dim id As Integer = CInt(ds.istFapadTicket.Rows(0)("fp_UniId"))
            Assert.True(id > 0)
            ' The connection is opened only after Save, because Scalar needs it open.
            conn.Open()
            Assert.Equal("POVNCB", Scalar(conn, "SELECT fp_RecordLocator FROM istFapadTicket WHERE fp_UniId=@v0", id))
            ' Scalar returns a boxed Decimal, and Assert.Equal of objects would not match it to a
            ' Double literal, hence the D suffix.
            Assert.Equal(75.49D, Scalar(conn, "SELECT fp_GTotal FROM istFapadTicket WHERE fp_UniId=@v0", id))
            Assert.Equal(True, Scalar(conn, "SELECT fp_SysActive FROM istFapadTicket WHERE fp_UniId=@v0", id))
            Assert.Equal(1, CInt(Scalar(conn, "SELECT COUNT(*) FROM istFapadTicketPassenger WHERE fppass_fp_UniId=@v0", id)))
            Assert.Equal(1, CInt(Scalar(conn, "SELECT COUNT(*) FROM istFapadTicketFare WHERE fpfare_fp_UniId=@v0", id)))
            Assert.Equal(2, CInt(Scalar(conn, "SELECT COUNT(*) FROM istFapadTicketSegment WHERE fpseg_fp_UniId=@v0", id)))

            ' A plane edited after the save goes out with the segment's update.
            Dim leg As Netbook.NetbookDS.istFapadTicketSegmentRow = CType(ds.istFapadTicketSegment.Rows(0), Netbook.NetbookDS.istFapadTicketSegmentRow)
            leg.fpseg_Plane = "A319"
            ' The second Save on the same dataset must update the existing segment row, found by
            ' the fpseg_UniId that the first Save stored.
            nbsql.Save()
            ' Open would throw if Save had left the connection open.
            conn.Open()
            Assert.Equal("A319", Scalar(conn, "SELECT fpseg_Plane FROM istFapadTicketSegment WHERE fpseg_UniId=@v0", leg("fpseg_UniId")))
        End Using
    End Sub

End Class
