''' <summary>
''' 001's business classes, look-ups and Mitenia client calls on the SQL stand-in (db/ schema and
''' settings rows) and the web-service stand-in; each test inserts the rows it reads.
''' </summary>
Public Class BusinessClassTests

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so the database and version settings
    ''' below are applied again before every test method.
    ''' </summary>
    Public Sub New()
        TestEnv.UseTestDatabase()
        CaltaVik.Globals.Version = New Version(1, 0)
    End Sub

    ''' <summary>An active reservation of the centre's partner, with a new res_TechId.</summary>
    Private Shared Function NewReservation(ByVal status As Integer) As Integer
        ' Taking MAX + 1 gives a res_TechId that no existing row uses, so tests can run on a
        ' database that already holds reservations.
        Dim tech As Integer = CInt(Sql("SELECT ISNULL(MAX(res_TechId), 0) + 1 FROM istReservation"))
        ' The price 1000, brokerage 100 and discount 50 are the figures the reservation sums are
        ' checked against later. The 1234 and 2 become the ResNumber 1234/2, and KOZPONT-260701 is
        ' the position number the insurance invoice reports.
        Insert("istReservation", "res_TechId, res_SysActive, res_ResellerAgent, res_ResellerConsignee, res_Price, res_Brokerage, res_Discount, res_resstat_UniId, res_curr_UniId, res_DateFrom, res_DateTo, res_Number, res_SubNumber, res_PositionNumber, res_ClientName, res_client_TechId_TourOperator, res_client_TechId_Sales", _
               tech, True, True, False, 1000D, 100D, 50D, status, 1, New Date(2026, 7, 1), New Date(2026, 7, 8), "1234", "2", "KOZPONT-260701", "Kiss Anna", 1, 1)
        Return tech
    End Function

    ''' <summary>
    ''' Each call returns a new, unopened connection, so no test shares connection state with
    ''' another object it builds.
    ''' </summary>
    Private Shared Function Connection() As SqlClient.SqlConnection
        Return New SqlClient.SqlConnection(TestEnv.ConnectionString)
    End Function

    <Fact>
    Public Sub InvoiceCorrectionCopiesTheChosenLinesAndChargesTheDifference()
        ' A currency of its own with a rate of 3100 per 10 units, so 310 a unit, gives the HUF
        ' amount the test asserts on the correction.
        Dim curr As Integer = Insert("istCurrency", "curr_SysActive, curr_Name", True, "CHF")
        Insert("istCurrencyRate", "currrate_SysActive, currrate_curr_UniId, currrate_Rate, currrate_Amount, currrate_Date", True, curr, 3100D, 10D, Date.Today)
        Dim inv As Integer = Insert("istInvoice", "inv_invtype_UniId, inv_curr_UniId, inv_Number, inv_Name, inv_Price, inv_PriceHUF, inv_MakeOutDate, inv_FulFilmentDate, inv_user_UniId, inv_office_UniId, inv_center_UniId, inv_paymode_UniId, inv_res_TechId, inv_Printed, inv_PrintCount", _
                                    1, curr, "D1/2020/000007", "Teszt Kft.", 444.5D, 137795D, Date.Today, Date.Today, 1, 1, 1, 2, 0, True, 1)
        ' Each detail line has an amount of 1 and VAT id 1. It points at invoice inv, and the
        ' lambda returns the new invdet_UniId so that chosen lines can refer to it.
        Dim line As Func(Of String, Decimal, Decimal, Integer) = Function(name, net, gross) Insert("istInvoiceDetail", "invdet_inv_UniId, invdet_Name, invdet_Amount, invdet_NetPrice, invdet_GrossPrice, invdet_vat_UniId, invdet_stock_UniId, invdet_realserv_UniId, invdet_ft_UniId", inv, name, 1D, net, gross, 1, 0, 0, 0)
        Dim room As Integer = line("Szállás", 100D, 127D), trip As Integer = line("Utazás", 200D, 254D)
        ' The third line is not added to chosen, so the correction has to leave it out of both the
        ' original and the corrected lines.
        line("Biztosítás", 50D, 63.5D)
        ' These are the columns Correction reads from the chosen lines.
        ' invdet_GrossPrice_Corrected carries the new gross price beside the line's id and name.
        Dim chosen As New DataTable
        For Each c As String In {"invdet_UniId", "invdet_stock_UniId", "invdet_realserv_UniId", "invdet_vat_UniId"}
            chosen.Columns.Add(c, GetType(Integer))
        Next
        For Each c As String In {"invdet_Amount", "invdet_NetPrice", "invdet_GrossPrice_Corrected"}
            chosen.Columns.Add(c, GetType(Decimal))
        Next
        chosen.Columns.Add("invdet_Name", GetType(String))
        ' The accommodation line is corrected from gross 127 to 100. The travel line keeps 254, so
        ' only the first line makes up the difference.
        chosen.Rows.Add(room, 0, 0, 1, 1D, 100D, 100D, "Szállás")
        chosen.Rows.Add(trip, DBNull.Value, 0, 1, 1D, 200D, 254D, "Utazás") ' a pure service line: no stock id

        ' Any message box that appears is answered Cancel. The final Assert.Empty requires that
        ' the correction shows none at all.
        Using d As New Dialogs(Windows.Forms.DialogResult.Cancel)
            Assert.True(New InvoiceClass(inv, Connection()).Correction(chosen))
            ' The original invoice's inv_inv_UniId_Correction gives the new invoice. The next
            ' assert checks that the new invoice points back to the original through the same
            ' column.
            Dim fix As New InvoiceClass(CInt(Sql("SELECT inv_inv_UniId_Correction FROM istInvoice WHERE inv_UniId = @p0", inv)), Connection())
            Assert.Equal(inv, CInt(fix.MainTable.Rows(0)("inv_inv_UniId_Correction")))
            ' (100 + 254) - (127 + 254), at 3100 / 10 a unit.
            Assert.Equal(-27D, fix.Price)
            ' -27 at 310 a unit is -8370.
            Assert.Equal(-8370D, CDec(fix.MainTable.Rows(0)("inv_PriceHUF")))
            ' The correction takes a new number in the current year's D1 series, not the
            ' original's 2020 number.
            Assert.StartsWith("D1/" & Date.Today.Year & "/", fix.Number)
            Assert.Equal("Helyesbített számla sorszáma: D1/2020/000007", fix.MainTable.Rows(0)("inv_CommentFooter"))
            Dim lines As DataTable = CaltaVik.Globals.ExecuteReader("SELECT invdet_Name, invdet_GrossPrice FROM istInvoiceDetail WHERE invdet_inv_UniId = " & fix.InvUniId & " ORDER BY invdet_UniId")
            ' The corrected invoice lists a header, the chosen original lines, a second header and
            ' then the corrected lines. The 63.5 line that was not chosen appears nowhere.
            Assert.Equal("Eredeti tételek:" & vbCr & "Szállás 127|Utazás 254|Helyes tételek:" & vbCr & "Szállás 100|Utazás 254", _
                         String.Join("|", lines.Rows.Cast(Of DataRow).Select(Function(r) r(0) & " " & CDec(r(1)).ToString("0.##"))))
            Dim vat As DataTable = CaltaVik.Globals.ExecuteReader("SELECT invvat_NetPrice, invvat_VATPrice FROM istInvoiceVAT WHERE invvat_inv_UniId = " & fix.InvUniId)
            ' The VAT row sums only the corrected lines: net 100 + 200 = 300 and gross 100 + 254 =
            ' 354, so VAT is 354 - 300 = 54.
            Assert.Equal("300 54", CDec(vat.Rows(0)(0)).ToString("0.##") & " " & CDec(vat.Rows(0)(1)).ToString("0.##"))
            Assert.Empty(d.Seen)
        End Using
    End Sub

    <Fact>
    Public Sub ReservationKnowsItsTypeSumsAndPayments()
        Dim tech As Integer = NewReservation(1)
        Insert("istReservationDetail", "resdet_res_TechId, resdet_SysActive, resdet_Invoiceable, resdet_PriceSum, resdet_Name", tech, True, True, 500D, "Szállás")
        Insert("istReservationDetail", "resdet_res_TechId, resdet_SysActive, resdet_Invoiceable, resdet_PriceSum, resdet_Name", tech, True, True, 200D, "Utazás")
        ' This line is not invoiceable, so its 999 must stay out of the invoiceable sum.
        Insert("istReservationDetail", "resdet_res_TechId, resdet_SysActive, resdet_Invoiceable, resdet_PriceSum, resdet_Name", tech, True, False, 999D, "Jutalék")
        ' The rows are invoice type, price and storno reference. The 200 invoice refers to a
        ' storno (77), so InvoicedSum(1) counts only the other type-1 invoice, 300. The type-2
        ' invoice gives InvoicedSum(2) = 100.
        For Each inv As Object() In {New Object() {1, 300D, 0}, New Object() {1, 200D, 77}, New Object() {2, 100D, 0}}
            Insert("istInvoice", "inv_res_TechId, inv_invtype_UniId, inv_Price, inv_inv_UniId_Storno, inv_curr_UniId, inv_Number, inv_MakeOutDate", tech, inv(0), inv(1), inv(2), 1, "R" & tech, Date.Today)
        Next
        Dim cashIn As Integer = Insert("istCashRegister", "cashreg_cashregtype_UniId, cashreg_InOut", 1, True)
        Dim cashOut As Integer = Insert("istCashRegister", "cashreg_cashregtype_UniId, cashreg_InOut", 1, False)
        ' Each row is a register, an amount and a storno flag. 500 in minus 120 out gives PayedSum
        ' 380, and the 1000 storno receipt is not counted.
        For Each rec As Object() In {New Object() {cashIn, 500D, False}, New Object() {cashOut, 120D, False}, New Object() {cashIn, 1000D, True}}
            Insert("istCashReceipt", "cashrec_res_TechId, cashrec_cashreg_UniId, cashrec_PriceBase, cashrec_PriceSum, cashrec_Storno, cashrec_curr_UniId, cashrec_Number, cashrec_Date, cashrec_SysActive, cashrec_supp_UniId, cashrec_inv_UniId, cashrec_insinv_UniId", _
                   tech, rec(0), rec(1), rec(1), rec(2), 1, "P" & tech, Date.Today, True, 0, 0, 0)
        Next

        ' IsOppressable reads this centre flag. It is set back to 0 in the Finally block so that
        ' other tests see the default.
        Sql("UPDATE istCenter SET center_InvoiceOppress = 1 WHERE center_SysActive = 1")
        Using d As New Dialogs(Windows.Forms.DialogResult.Cancel)
            Try
                Dim res As New ReservationClass(tech, Connection())
                Assert.Equal("2|True|1234/2", res.ReservationType & "|" & res.IsOppressable & "|" & res.ResNumber)
                Assert.Equal(300D, res.InvoicedSum(1))
                Assert.Equal(100D, res.InvoicedSum(2))
                ' Commission reservations charge price - brokerage - discount to passengers (type 3);
                ' customers are charged the invoiceable services less the discount.
                Assert.Equal(850D, res.InvoiceableSum(3))
                ' (500 + 200) - 50 = 650, without the non-invoiceable 999.
                Assert.Equal(650D, res.InvoiceableSum(1))
                Assert.Equal(380D, res.PayedSum(True, True))
                Dim tool As New FinanceToolInitClass(res.ClientName, res.PositionNumber, res.ResPrice, res.PayedSum(True, True), res.CurrencyUniId, "isfReservation", res.ResTechId, 2, res.ReservationType, res.InvoiceableSum(1))
                ' The property is switched off and on again so that both setter paths run before
                ' the values are read back.
                tool.SumEnabled = False
                tool.SumEnabled = True
                Assert.Equal("2|True|650|380", tool.PaymentModeUniId & "|" & tool.SumEnabled & "|" & tool.InvoiceableSum & "|" & tool.Payed)
                Dim finance As DataTable = CaltaVik.Globals.GetFinanceTableFor("isfReservation", tech, "HUF")
                ' Five rows come back: one for each of the three invoices and one for each
                ' non-storno cash receipt. The types are sorted so that the check does not depend
                ' on the row order.
                Assert.Equal("Bevételi pénztárbizonylat|Előlegszámla|Kiadási pénztárbizonylat|Számla|Számla", _
                             String.Join("|", finance.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Type"))).OrderBy(Function(s) s)))
            Finally
                Sql("UPDATE istCenter SET center_InvoiceOppress = 0 WHERE center_SysActive = 1")
            End Try
            Assert.Empty(d.Seen)
        End Using
    End Sub

    <Fact>
    Public Sub SupplierAndInsuranceInvoiceSumTheirOwnReceipts()
        Dim tech As Integer = NewReservation(1)
        Dim kind As Integer = Insert("istSupplierType", "supptype_Name", "Szállítói számla")
        ' The supplier's price of 800 and its link to the reservation let the test reach
        ' Reservation.ResNumber through the supplier.
        Dim supp As Integer = Insert("istSupplier", "supp_supptype_UniId, supp_res_TechId, supp_curr_UniId, supp_Price, supp_Number, supp_Name, supp_PositionNumber, supp_paymode_UniId, supp_MakeOutDate", kind, tech, 1, 800D, "SZ-" & tech, "Hotel Adria", "KOZPONT-260701", 2, Date.Today)
        Dim insinv As Integer = Insert("istInsuranceInvoice", "insinv_res_TechId, insinv_Price, insinv_Name, insinv_Number, insinv_payment_UniId, insinv_curr_UniId", tech, 90D, "Kiss Anna", "B-" & tech, 1, 1)
        Dim cashIn As Integer = Insert("istCashRegister", "cashreg_cashregtype_UniId, cashreg_InOut", 1, True)
        Dim cashOut As Integer = Insert("istCashRegister", "cashreg_cashregtype_UniId, cashreg_InOut", 1, False)
        ' Paid 800 to the supplier, 50 of it refunded; 90 received for the insurance invoice.
        For Each rec As Object() In {New Object() {cashOut, 800D, supp, 0}, New Object() {cashIn, 50D, supp, 0}, New Object() {cashIn, 90D, 0, insinv}}
            Insert("istCashReceipt", "cashrec_cashreg_UniId, cashrec_PriceBase, cashrec_supp_UniId, cashrec_insinv_UniId, cashrec_res_TechId, cashrec_Storno, cashrec_SysActive, cashrec_inv_UniId", rec(0), rec(1), rec(2), rec(3), tech, False, True, 0)
        Next
        Using d As New Dialogs(Windows.Forms.DialogResult.Cancel)
            Dim supplier As New SupplierClass(supp, Connection())
            Assert.Equal("Szállítói számla|1234/2", supplier.SuppTypeName & "|" & supplier.Reservation.ResNumber)
            ' For a supplier the 800 paid out counts as paid and the 50 received back is taken
            ' off, giving 750. The 90 receipt belongs to the insurance invoice and is not counted
            ' here.
            Assert.Equal(750D, supplier.PayedSum(True, True))
            Dim insurance As New InsuranceInvoiceClass(insinv, Connection())
            Assert.Equal("KOZPONT-260701", insurance.ResPositionNumber)
            Assert.Equal(90D, insurance.PayedSum(True, True))
            Assert.Empty(d.Seen)
        End Using
    End Sub

    <Fact>
    Public Sub InsurancePayBackOfThisProductNeedsACancelledTravel()
        ' The reservation starts cancelled, which the first pay-back requires.
        Dim tech As Integer = NewReservation(TravelStatus.Cancelled)
        Dim start As Date = Date.Today.AddDays(10)
        Dim ins As Integer = Insert("istInsurancePolicy", "ins_SysActive, ins_Date, ins_DateFrom, ins_DateTo, ins_insprod_UniId, ins_Number, ins_office_TechId, ins_Price, ins_PriceBase, ins_Storno", _
                                    True, Date.Today, start, start.AddDays(7), 0, "K-" & tech, 1, 5000D, 5000D, False)
        Dim insured As Integer = Insert("istInsuranceDetail", "insdet_ins_UniId, insdet_Name", ins, "Kiss Anna")
        ' The passenger row ties the reservation to the insured person, and through that person to
        ' the policy.
        Insert("istReservationPassenger", "respass_res_TechId, respass_SysActive, respass_insdet_UniId, respass_Name", tech, True, insured, "Kiss Anna")

        ' The confirmation question is answered Yes, so the pay-back goes ahead.
        Using d As New Dialogs(Windows.Forms.DialogResult.Yes)
            Dim copy As Integer = InsurancePolicyPayBackerClass.InsurancePolicyPayBacker(ins, start, "365", 9, "Storno", Connection())
            Assert.Equal(New String() {"Visszatérítés: Biztosan visszatéríti a kötvényt?"}, d.Seen)
            ' The pay-back creates a storno copy of the policy whose price is the negative of the
            ' original 5000.
            Assert.Equal(-5000D, CDec(Sql("SELECT ins_Price FROM istInsurancePolicy WHERE ins_Storno = 1 AND ins_UniId = @p0", copy)))
            Sql("UPDATE istReservation SET res_resstat_UniId = 1 WHERE res_TechId = @p0", tech)
            ' Once the reservation's status is set back to 1 it is no longer cancelled. The call
            ' then returns 0, and a second message is shown.
            Assert.Equal(0, InsurancePolicyPayBackerClass.InsurancePolicyPayBacker(ins, start, "365", 9, "Storno", Connection()))
            Assert.StartsWith("Visszatérítés", d.Seen(1))
        End Using
    End Sub

    <Fact>
    Public Sub VatModelFollowsTheVatChangeByFulfilmentDate()
        ' Two fresh TechIds follow the highest one in use, one for the old VAT and one for the new
        ' VAT.
        Dim oldTech As Integer = CInt(Sql("SELECT ISNULL(MAX(vat_TechId), 0) + 1 FROM istVAT")), newTech As Integer = oldTech + 1
        Dim oldVat As Integer = Insert("istVAT", "vat_TechId, vat_SysActive, vat_Multiply", oldTech, True, 1.25D)
        Dim newVat As Integer = Insert("istVAT", "vat_TechId, vat_SysActive, vat_Multiply", newTech, True, 1.27D)
        Insert("istVATChange", "vatchange_Date, vatchange_vat_TechId_From, vatchange_vat_TechId_To", New Date(2024, 1, 1), oldTech, newTech)
        Dim model As New VatModel(Connection())
        Assert.Equal(oldTech, model.GetVatTechId(oldTech, New Date(2023, 12, 31)))
        ' The change date itself already gives the new VAT. Only fulfilment dates before
        ' 2024-01-01 keep the old one.
        Assert.Equal(newTech, model.GetVatTechId(oldTech, New Date(2024, 1, 1)))
        Assert.Equal(oldVat, model.GetVatUniId(oldVat, New Date(2023, 12, 31)))
        ' The UniId is mapped as well: after the change the old row's UniId yields the new row's
        ' UniId.
        Assert.Equal(newVat, model.GetVatUniId(oldVat, New Date(2024, 3, 1)))
        Assert.Equal(1.27D, model.GetVatMultiply(oldTech, New Date(2024, 3, 1)))
    End Sub

    <Fact>
    Public Sub CurrencyRateIsPerUnitOfTheActiveRow()
        Dim curr As Integer = Insert("istCurrency", "curr_SysActive, curr_Name", True, "JPY")
        Insert("istCurrencyRate", "currrate_SysActive, currrate_curr_UniId, currrate_Rate, currrate_Amount", False, curr, 280D, 100D)
        Insert("istCurrencyRate", "currrate_SysActive, currrate_curr_UniId, currrate_Rate, currrate_Amount", True, curr, 250D, 100D)
        ' The inactive 280 row is ignored. 250 per 100 units gives 2.5 a unit.
        Assert.Equal(2.5D, Currency.GetCurrencyRate(curr))
    End Sub

    <Fact>
    Public Sub TemplateTextIsReadByIdAndEmptyWithout()
        Dim text As Integer = Insert("istTemplateText", "templtext_Name, templtext_Value, templtext_Length", "Üdvözlés", "Kedves Utasunk!", 100)
        Dim empty As Integer = Insert("istTemplateText", "templtext_Name, templtext_Length", "Üres", 0)
        Assert.Equal("Kedves Utasunk!", TemplateTextFiller.GetTemplateText(text, Connection()))
        ' A row with no templtext_Value and a missing id 0 both give an empty string rather than
        ' an error.
        Assert.Equal("", TemplateTextFiller.GetTemplateText(empty, Connection()))
        Assert.Equal("", TemplateTextFiller.GetTemplateText(0, Connection()))
    End Sub

    <Fact>
    Public Sub GlobalsLookUpsReadTheSettingsRows()
        Using d As New Dialogs(Windows.Forms.DialogResult.Cancel)
            Insert("istCity", "city_SysActive, city_Hungarian, city_Name, city_PostCode", True, True, "Tesztfalva", "9999")
            ' With True a post code gives the city name, and with False a city name gives its post
            ' code. An unknown code gives an empty string, so the joined text ends with "|".
            Assert.Equal("Tesztfalva|9999|", CaltaVik.Globals.GetPostCodeOrCity(True, "9999") & "|" & CaltaVik.Globals.GetPostCodeOrCity(False, "Tesztfalva") & "|" & CaltaVik.Globals.GetPostCodeOrCity(True, "0000"))
            Assert.Equal("Központ", CaltaVik.Globals.GetCenterName())
            Dim insco As Integer = CInt(Sql("SELECT ISNULL(MAX(insco_TechId), 0) + 1 FROM istInsuranceCompany"))
            Insert("istInsuranceCompany", "insco_TechId, insco_SysActive, insco_Name, insco_CompanyName", insco, True, "Teszt", "Teszt Biztosító Zrt.")
            Insert("istInsuranceCardRange", "inscardrange_SysActive, inscardrange_insco_TechId, inscardrange_DateFrom", True, insco, Date.Today.AddDays(-1))
            ' The company is listed because it has an active card range that started yesterday.
            Assert.Equal(1, CaltaVik.Globals.GetAvailableInsuranceCompanies().Select("insco_TechId = " & insco).Length)
            Dim client As Integer = CInt(Sql("SELECT ISNULL(MAX(client_TechId), 0) + 1 FROM istClient"))
            Dim older As Integer = Insert("istClient", "client_TechId, client_SysActive, client_Name", client, False, "Régi")
            Dim newer As Integer = Insert("istClient", "client_TechId, client_SysActive, client_Name", client, True, "Új")
            ' Both rows share one TechId. The check is True for the older UniId, since a newer row
            ' exists, and False for the newest row.
            Assert.True(CaltaVik.Globals.CheckConcurrencyForTechId("istClient", "client_TechId", client, "client_UniId", older))
            Assert.False(CaltaVik.Globals.CheckConcurrencyForTechId("istClient", "client_TechId", client, "client_UniId", newer))
            Sql("UPDATE istTravelAgency SET trag_IsMailSendingEnabled = 1 WHERE trag_UniId = 1")
            ' IsMailSendingEnabled is read for the logged-in user, so the user id is set. It is
            ' reset to 0 together with the agency flag in the Finally block because both are
            ' shared state.
            CaltaVik.Globals.UserTechIdLogged = 1
            Try
                Assert.True(CaltaVik.Globals.IsMailSendingEnabled())
            Finally
                Sql("UPDATE istTravelAgency SET trag_IsMailSendingEnabled = 0 WHERE trag_UniId = 1")
                CaltaVik.Globals.UserTechIdLogged = 0
            End Try
            Assert.Empty(d.Seen)
        End Using
    End Sub

    <Fact>
    Public Sub MiteniaCommCallsTheCentralServerAsTheCentre()
        ' TEST_WS_DATA can point to another folder; if it is not set, a folder under the system
        ' temp path is used.
        Dim data As String = TestEnv.Setting("TEST_WS_DATA", IO.Path.Combine(IO.Path.GetTempPath(), "ws-data"))
        IO.Directory.CreateDirectory(data)
        ' Each entry is a call name, a table name and a row name. The DataSet named after the call
        ' is written as <call>.xml with its schema, and the test expects that call to return the
        ' named row.
        For Each f As String() In {New String() {"CatalogProgram", "istProgram", "NYAR"}, New String() {"Services", "istProgramService", "Félpanzió"}, _
                                   New String() {"TransportStages", "istTransportStage", "Budapest-Split"}, New String() {"AccomCont", "istAccomodationCont", "Hotel Adria"}}
            Dim ds As New DataSet(f(0))
            Dim t As DataTable = ds.Tables.Add(f(1))
            t.Columns.Add("UniId", GetType(Integer))
            t.Columns.Add("Name", GetType(String))
            t.Rows.Add(7, f(2))
            ds.WriteXml(IO.Path.Combine(data, f(0) & ".xml"), XmlWriteMode.WriteSchema)
        Next
        ' The centre's server address is pointed at the test web service, so MiteniaComm calls it.
        Sql("UPDATE istCenter SET center_NUraIP = @p0 WHERE center_SysActive = 1", TestEnv.WebServiceUrl)
        ' The keys are the arguments the calls read. ResevationXML keeps that spelling and is sent
        ' as is, as the file check below shows.
        Dim args As New Hashtable From {{"trag_UniId", 1}, {"DateFrom", New Date(2026, 7, 1)}, {"DateTo", New Date(2026, 7, 8)}, {"program_UniId", 7}, _
            {"ServiceFilterType", 1S}, {"DateFilterType", 0S}, {"accomroomtype_UniId", 3}, {"TurnTransGroupId", New String() {"4", "5"}}, {"OnlyTransport", False}, _
            {"ReservationDS", New DataSet("Reservation")}, {"ResevationXML", "<Reservation><res_Number>1234</res_Number></Reservation>"}}

        ' Message boxes are answered OK. Exactly one is expected, the logout notice.
        Using d As New Dialogs(Windows.Forms.DialogResult.OK)
            Dim comm As New MiteniaComm
            Assert.True(comm.Login())
            Dim name As Func(Of DataSet, String, String) = Function(ds, table) CStr(ds.Tables(table).Rows(0)("Name"))
            Assert.Equal("NYAR", name(comm.GetCatalogProgram(), "istProgram"))
            Assert.Equal("Félpanzió", name(comm.GetServices(args), "istProgramService"))
            Assert.Equal("Budapest-Split", name(comm.GetTransportStages(args), "istTransportStage"))
            Assert.Equal("Hotel Adria", name(comm.GetAccomCont(args), "istAccomodationCont"))
            Dim sent As DataRow = comm.ReservationSending(args).Tables("Reservation").Rows(0)
            Assert.Equal(1, CInt(sent("trag_UniId")))
            Assert.Equal(CStr(args("ResevationXML")), IO.File.ReadAllText(IO.Path.Combine(TestEnv.WebServiceOut, "reservations", "reservation-" & CInt(sent("res_Number")) & ".xml")))
            comm.Logout()
            ' MiteniaCommForm is a private field, so reflection is needed to read the status text
            ' the form shows after Logout.
            Dim window As Windows.Forms.Form = CType(GetType(MiteniaComm).GetField("MiteniaCommForm", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(comm), Windows.Forms.Form)
            Assert.Equal("Kijelentkezés a központi szerverről...", window.Controls.Find("MessageLabel", True)(0).Text)
            Assert.Equal(1, d.Seen.Count)
            Assert.EndsWith("Center 1 logged out.", d.Seen(0))
        End Using
        Dim calls As String() = IO.File.ReadAllLines(IO.Path.Combine(TestEnv.WebServiceOut, "calls.log"))
        ' calls.log must record that each call was made for centre 1.
        For Each c As String In {"ClientLogin" & vbTab & "1", "GetServices" & vbTab & "1" & vbTab & "1" & vbTab, "GetAccomCont" & vbTab & "1", "Logout" & vbTab & "1"}
            Assert.Contains(calls, Function(l) l.Contains(c))
        Next
    End Sub

    ''' <summary>
    ''' Answers the modal dialogs a call shows (message boxes, the error form) while it runs, and
    ''' keeps "caption: text" of each.
    ''' </summary>
    Private Class Dialogs
        Implements IDisposable
        ''' <summary>
        ''' The entries are kept in the order the dialogs were answered, so tests can index them.
        ''' </summary>
        Public ReadOnly Seen As New List(Of String)
        Private ReadOnly _answer As Windows.Forms.DialogResult
        ''' <summary>
        ''' A Windows Forms timer ticks only on a running message loop. A modal dialog runs its own
        ''' loop, so Answer can reach the dialog while the call under test is blocked in ShowDialog.
        ''' </summary>
        Private WithEvents _timer As New Windows.Forms.Timer With {.Interval = 100}

        Public Sub New(ByVal answer As Windows.Forms.DialogResult)
            _answer = answer
            _timer.Start()
        End Sub

        Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs) Handles _timer.Tick
            For Each f As Windows.Forms.Form In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).ToList()
                ' Forms that are not modal, or that already have a result from an earlier tick,
                ' are skipped. This way each dialog is recorded only once.
                If Not f.Modal OrElse f.DialogResult <> Windows.Forms.DialogResult.None Then Continue For
                ' The private msgbox_text field holds a message box's text. For forms that have no
                ' such field, only the caption is recorded.
                Dim text As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                If TypeOf f Is ErrorForm Then
                    Seen.Add(f.Text & ": " & CType(f, ErrorForm).MsgL.Text & " " & CType(f, ErrorForm).DetailTB.Text)
                Else
                    Seen.Add(f.Text & ": " & If(text Is Nothing, "", CStr(text.GetValue(f))))
                End If
                ' The error form is always cancelled, whatever answer the test chose.
                f.DialogResult = If(TypeOf f Is ErrorForm, Windows.Forms.DialogResult.Cancel, _answer)
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Disposing the timer stops the ticks, so dialogs in later tests are not answered by
            ' this instance.
            _timer.Dispose()
        End Sub
    End Class

End Class
