''' <summary>
''' The agent's flight-ticket import (006 FlightTicketController) as the service runs it: ticket files
''' from tests/data/flightticket are dropped into a new CRS folder, the agent is started with that
''' folder (import and invoicing on), FlightTicketTimer queues the job and the job runs
''' FT.ImportTickets under hu-HU (decimal commas, as on the agency's machines). Each test uses its
''' own ticket numbers.
''' </summary>
Public Class FlightTicketImportTests
    Implements IDisposable

    Private ReadOnly Crs As String = IO.Path.Combine(IO.Path.GetTempPath(), "crs-" & Guid.NewGuid().ToString("N"))

    Private Shared Function Rows(ByVal text As String, ByVal value As Object) As DataRow()
        Dim table As New DataTable
        Using da As New SqlClient.SqlDataAdapter(text, TestEnv.ConnectionString)
            da.SelectCommand.Parameters.AddWithValue("@p0", value)
            da.Fill(table)
        End Using
        Return table.Select()
    End Function

    ''' <summary>The ticket rows of a number, oldest first.</summary>
    Private Shared Function Tickets(ByVal number As String) As DataRow()
        Return Rows("SELECT * FROM istFlightTicket WHERE ft_Number=@p0 ORDER BY ft_UniId", number)
    End Function

    Private Sub Drop(ByVal ParamArray files() As String)
        IO.Directory.CreateDirectory(Crs)
        For Each f As String In files
            IO.File.Copy(FlightTicketParserTests.DataFile("flightticket", f), IO.Path.Combine(Crs, f))
        Next
    End Sub

    ''' <summary>Starts the agent over Crs holding the given data files.</summary>
    Private Function StartAgent(ByVal ParamArray files() As String) As ServiceFixture
        Drop(files)
        Sql("UPDATE istCenter SET center_CRSFilePath=@p0, center_FlightTicketImport=1, center_FlightTicketInvoicing=1 WHERE center_SysActive=1", Crs)
        Return New ServiceFixture()
    End Function

    ''' <summary>Invoices the active ticket of a number in HUF, a fare and a tax line; returns the invoice.</summary>
    Private Shared Function Invoice(ByVal number As String) As Integer
        Dim t As DataRow = Rows("SELECT * FROM istFlightTicket WHERE ft_SysActive=1 AND ft_Number=@p0", number).Single()
        Dim inv As Integer = CInt(Sql("INSERT INTO istInvoice (inv_invtype_UniId, inv_curr_UniId, inv_Number, inv_Name, inv_Price, inv_PriceHUF, inv_MakeOutDate, inv_center_UniId, inv_user_UniId, inv_office_UniId) VALUES (1, 1, @p0, 'Utas', @p1, @p1, @p2, 1, 1, 1); SELECT CAST(SCOPE_IDENTITY() AS int)", _
                                      "1/2024/" & number.Substring(4), t("ft_PriceHUF") + t("ft_Tax"), Date.Today))
        For Each line As Object() In {New Object() {" jegyár", t("ft_PriceHUF")}, New Object() {" illeték", t("ft_Tax")}}
            Sql("INSERT INTO istInvoiceDetail (invdet_inv_UniId, invdet_ft_UniId, invdet_Name, invdet_Amount, invdet_NetPrice, invdet_GrossPrice, invdet_NetPriceHUF, invdet_GrossPriceHUF) VALUES (@p0, @p1, @p2, 1, @p3, @p3, @p3, @p3)", inv, t("ft_UniId"), number & line(0), line(1))
        Next
        Sql("UPDATE istFlightTicket SET ft_inv_UniId=@p0 WHERE ft_UniId=@p1", inv, t("ft_UniId"))
        Return inv
    End Function

    ''' <summary>The timer sees ticket files and queues the job; the job runs the import.</summary>
    Private Shared Sub RunJob(ByVal fixture As ServiceFixture)
        fixture.Invoke("FlightTicketTimer_Elapsed", Nothing, Nothing)
        Dim jobber As IserverService.JobControl = CType(fixture.Field("jobber"), IserverService.JobControl)
        Dim j As IserverService.Job = jobber.Dequeue()
        While j IsNot Nothing AndAlso j.type <> CaltaVik.Enums.MiteniaNotifyMessageType.NewFlightTicketsAvailable
            j = jobber.Dequeue()
        End While
        Assert.NotNull(j)
        Dim saved As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("hu-HU")
        Try
            Assert.True(CType(fixture.Field("FT"), IserverService.FlightTicketController).ImportTickets())
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = saved
        End Try
    End Sub

    Private Function Archived(ByVal name As String) As Boolean
        Return IO.File.Exists(IO.Path.Combine(Crs, "imported_tickets", name)) AndAlso Not IO.File.Exists(IO.Path.Combine(Crs, name))
    End Function

    <Fact>
    Public Sub NewAirAndMirTicketsAreStoredWithSegmentsTaxesAndPayments()
        ' The AIR's issuing PCC is a client's; the MIR's is also an office of ours, so its client is 0.
        Dim client As Integer = CInt(Sql("SELECT ISNULL(MAX(client_TechId), 0) + 1 FROM istClient"))
        For Each pcc As String In {"BUDHU2100", "CD34"}
            Sql("INSERT INTO istClient (client_TechId, client_SysActive, client_Name, client_PCC) VALUES (@p0, 1, @p1, @p1)", client + If(pcc = "CD34", 1, 0), pcc)
        Next
        Dim office As Integer = CInt(Sql("SELECT ISNULL(MAX(office_TechId), 0) + 1 FROM istOffice"))
        Sql("INSERT INTO istOffice (office_TechId, office_SysActive, office_Name, office_PCC, office_AmadeusCode) VALUES (@p0, 1, 'Galileo iroda', 'CD34', '')", office)

        Using fixture As ServiceFixture = StartAgent("00000041.AIR", "00001235.MIR")
            RunJob(fixture)
        End Using

        Assert.True(Archived("00000041.AIR") And Archived("00001235.MIR"))
        Dim anna As DataRow = Tickets("1234567890").Single(), peter As DataRow = Tickets("1234567891").Single(), eva As DataRow = Tickets("1234567892").Single()
        Assert.Equal(New Object() {True, "N", "Kovacs Anna, Mrs.", "A", 200.5D, 78000D, 14434.5D, 2, 2, "BUD->LHR->BUD", client}, _
                     {anna("ft_SysActive"), anna("ft_Type"), anna("ft_PassangerName"), anna("ft_PassangerType"), anna("ft_Price"), anna("ft_PriceHUF"), anna("ft_Tax"), anna("ft_curr_UniId"), anna("ft_crs_UniId"), anna("ft_Route"), anna("ft_client_TechId")})
        Assert.Equal(New Object() {"Nagy Peter", "C", client}, {peter("ft_PassangerName"), peter("ft_PassangerType"), peter("ft_client_TechId")})
        Assert.Equal(New Object() {True, "N", "Szabo Eva", 78000.5D, 78000.5D, 18835D, 12.5D, 1, 1, 0, office}, _
                     {eva("ft_SysActive"), eva("ft_Type"), eva("ft_PassangerName"), eva("ft_Price"), eva("ft_PriceHUF"), eva("ft_Tax"), eva("ft_CarrierFee"), eva("ft_curr_UniId"), eva("ft_crs_UniId"), eva("ft_client_TechId"), eva("ft_office_TechId")})

        Dim ids As Integer() = {anna("ft_UniId"), peter("ft_UniId"), eva("ft_UniId")}
        Dim detail As Func(Of String, Integer, String) = Function(sqltext, id) String.Join(" | ", Rows(sqltext, id).Select(Function(r) String.Join(" ", r.ItemArray)))
        Assert.Equal("2 BA 0869 M 145 | 3 BA 0868 M 0", detail("SELECT ftseg_Segment, ftseg_Airline, ftseg_FlightNumber, ftseg_Class, ftseg_FlightMinutes FROM istFlightTicketSegments WHERE ftseg_ft_UniId=@p0 ORDER BY ftseg_Segment", ids(0)))
        Dim taxes As String = "SELECT fttax_Type, fttax_Amount FROM istFlightTicketTax WHERE fttax_ft_UniId=@p0 ORDER BY fttax_UniId"
        Assert.Equal("HU 1234.50 | GB 13200.00", detail(taxes, ids(0)).Replace(",", "."))
        Assert.Equal("HU 4400.50 | GB 13200.00 | YQ 1234.50", detail(taxes, ids(2)).Replace(",", "."))
        Dim payments As String = "SELECT ftpay_paymode_UniId, ftpay_Amount, ftpay_CardType, ftpay_CardNumber FROM istFlightTicketPayment WHERE ftpay_ft_UniId=@p0 ORDER BY ftpay_UniId"
        Assert.Equal("1 95600.00  ", detail(payments, ids(0)).Replace(",", "."))
        Assert.Equal("7 95600.00 VI 4111111111111111", detail(payments, ids(1)).Replace(",", "."))
        Assert.Equal("1 30000.00   | 7 67835.50 VI 4111111111111111", detail(payments, ids(2)).Replace(",", "."))
    End Sub

    <Fact>
    Public Sub RefundAirOfAnInvoicedTicketMakesTheRefundRowAndTheCorrectionInvoice()
        ' 00000051.AIR ends without END, so the parser reads on into 00000052.AIR and the walk
        ' goes on after it. The ticket is invoiced, then the refund AIR comes.
        Dim inv As Integer
        Using fixture As ServiceFixture = StartAgent("00000051.AIR", "00000052.AIR")
            RunJob(fixture)
            inv = Invoice("1234567894")
            Drop("00000053.AIR")
            RunJob(fixture)
        End Using

        Assert.True(Archived("00000051.AIR") And Archived("00000052.AIR") And Archived("00000053.AIR"))
        Dim t As DataRow() = Tickets("1234567894")
        Assert.Equal(2, t.Length)
        Assert.Equal(New Object() {False, "R", 100D, 39000D, 6000.5D, "00000052.AIR", inv}, {t(0)("ft_SysActive"), t(0)("ft_Type"), t(0)("ft_Price"), t(0)("ft_PriceHUF"), t(0)("ft_Tax"), t(0)("ft_ImportFile"), t(0)("ft_inv_UniId")})
        ' The refund row: the fare used and the tax less the refunded tax, per tax type too.
        Assert.Equal(New Object() {True, "N", 30.5D, 4000.25D, "00000053.AIR", New Date(2024, 3, 20)}, {t(1)("ft_SysActive"), t(1)("ft_Type"), t(1)("ft_Price"), t(1)("ft_Tax"), t(1)("ft_ImportFile"), t(1)("ft_MakeOutDate")})
        Assert.Equal(4000.25D, CDec(Sql("SELECT fttax_Amount FROM istFlightTicketTax WHERE fttax_ft_UniId=@p0 AND fttax_Type='HU'", t(1)("ft_UniId"))))
        ' The correction takes back the invoiced lines and charges the fare used at the ticket's
        ' HUF rate (30.5 * 390) and the tax: -39000 - 6000.5 + 11895 + 4000.25.
        Dim corr As Integer = t(1)("ft_inv_UniId")
        Assert.Equal(corr, CInt(Sql("SELECT inv_inv_UniId_Correction FROM istInvoice WHERE inv_UniId=@p0", inv)))
        Assert.Equal(-29105.25D, CDec(Sql("SELECT inv_Price FROM istInvoice WHERE inv_UniId=@p0", corr)))
    End Sub

    <Fact>
    Public Sub GalileoRefundOfATicketStoredAtPriceZeroIsSaved()
        ' A copy of 00001236.MIR with its own number, then the same MIR as a refund (type R, with A23).
        Dim mir As String = IO.File.ReadAllText(FlightTicketParserTests.DataFile("flightticket", "00001236.MIR")).Replace("1234567893", "1234567895")
        Using fixture As ServiceFixture = StartAgent()
            IO.File.WriteAllText(IO.Path.Combine(Crs, "00001238.MIR"), mir)
            RunJob(fixture)
            Sql("UPDATE istFlightTicket SET ft_Price=0, ft_PriceHUF=0 WHERE ft_Number=@p0", "1234567895")
            IO.File.WriteAllText(IO.Path.Combine(Crs, "00001239.MIR"), mir.Replace(" YN N5NN   H", " YN N5NN   R") & vbLf & vbLf & _
                              "A23" & vbLf & "CR:00000" & vbLf & "PF:00050000" & vbLf & "RA:00001000        00000500        HUF00002000" & vbLf)
            RunJob(fixture)
        End Using

        Assert.True(Archived("00001239.MIR"))
        Assert.Equal(New Object() {"R", "N"}, Tickets("1234567895").Select(Function(t) t("ft_Type")).ToArray())
    End Sub

    <Fact>
    Public Sub VoidMirMarksTheEarlierTicketVoidAndCancelsItsInvoice()
        Dim inv As Integer
        Using fixture As ServiceFixture = StartAgent("00001236.MIR")
            RunJob(fixture)
            inv = Invoice("1234567893")
            Drop("00001237.MIR")
            RunJob(fixture)
        End Using

        Assert.True(Archived("00001236.MIR") And Archived("00001237.MIR"))
        Dim t As DataRow = Tickets("1234567893").Single()
        Assert.Equal(New Object() {False, "V", 78000.5D}, {t("ft_SysActive"), t("ft_Type"), t("ft_Price")})
        ' The invoice holds only this ticket, so it is cancelled by a storno invoice.
        Dim storno As Object = Sql("SELECT inv_inv_UniId_Storno FROM istInvoice WHERE inv_UniId=@p0", inv)
        Assert.Equal(-96835.5D, CDec(Sql("SELECT inv_Price FROM istInvoice WHERE inv_UniId=@p0 AND inv_inv_UniId_Storno=@p1", storno, inv)))
    End Sub

    <Fact>
    Public Sub FileFailingThreeTimesIsArchivedOnTheFourthRunAndMirsPastTheLimitWait()
        ' The first part of a split AIR whose next part never comes; mirfile.txt names the last
        ' MIR that may be read, so 00001237.MIR is left for later.
        IO.Directory.CreateDirectory(Crs)
        IO.File.WriteAllText(IO.Path.Combine(Crs, "00000071.AIR"), "AIR-BLK207;7A;;244;0400000000;1A1158208;001002" & vbLf)
        IO.File.WriteAllText(IO.Path.Combine(Crs, "mirfile.txt"), "00001236.MIR" & vbLf)
        Using fixture As ServiceFixture = StartAgent("00001237.MIR")
            For run As Integer = 1 To 3
                RunJob(fixture)
                Assert.False(Archived("00000071.AIR"))
            Next
            RunJob(fixture)
        End Using
        Assert.True(Archived("00000071.AIR"))
        Assert.True(IO.File.Exists(IO.Path.Combine(Crs, "mirfile.txt")) And IO.File.Exists(IO.Path.Combine(Crs, "00001237.MIR")))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Sql("UPDATE istCenter SET center_FlightTicketImport=0, center_FlightTicketInvoicing=0, center_CRSFilePath='' WHERE center_SysActive=1")
        If IO.Directory.Exists(Crs) Then IO.Directory.Delete(Crs, True)
    End Sub

End Class
