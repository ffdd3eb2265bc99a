''' <summary>
''' The agent service started over the stand-ins, with the rows its XML mailbox job looks up: a
''' program with one accommodation service whose room type has one room a night from 1 to 3 July
''' 2025 (B2C), an import user for individual reservations (007) and the unit types they name.
''' </summary>
Public Class XmlMailboxFixture
    Inherits ServiceFixture

    ''' <summary>
    ''' Identities of the program service, its service price and the room type. Tests paste them
    ''' into b2c.xml and use RoomType to sum the booked contingent.
    ''' </summary>
    Public ProgServ, ServPrice, RoomType As Integer

    Public Sub New()
        ' Service rule 1 is added with that exact identity only when missing, since the database
        ' may already hold it. IDENTITY_INSERT must be on to write the identity column and is
        ' switched off again in the same batch.
        If CInt(Sql("SELECT COUNT(*) FROM istServiceRule WHERE servrule_UniId = @p0", 1)) = 0 Then
            Sql("SET IDENTITY_INSERT istServiceRule ON; INSERT INTO istServiceRule (servrule_UniId, servrule_Name) VALUES (@p0, @p1); SET IDENTITY_INSERT istServiceRule OFF", 1, "Szállás")
        End If
        ' Each Insert returns the new identity, which the following rows take as their foreign
        ' key: catalog, program, accommodation, room type, daily contingent, then the program
        ' service and its price.
        Dim catalog As Integer = Insert("istCatalog", "catalog_Code", "PF")
        Dim prog As Integer = Insert("istProgram", "prog_SysActive, prog_catalog_UniId, prog_Code, prog_Name", True, catalog, "PF25", "Postafiok program")
        Dim accom As Integer = Insert("istAccomodation", "accom_SysActive, accom_Code, accom_Name", True, "HP", "Hotel Postafiok")
        RoomType = Insert("istAccomodationRoomType", "accomroomtype_accom_UniId, accomroomtype_Bed, accomroomtype_DateHandler, accomroomtype_ExtraBed, accomroomtype_Name", accom, 2, True, 0, "Kétágyas")
        ' One contingent row per night, each with an amount of 1 and nothing booked, so a single
        ' room fits every night and two rooms fit none.
        For day As Integer = 1 To 3
            Insert("istAccomodationCont", "accomcont_SysActive, accomcont_accomroomtype_UniId, accomcont_Amount, accomcont_Booked, accomcont_Date, accomcont_Deleted", True, RoomType, 1, 0, New Date(2025, 7, day), False)
        Next
        ' The unit type flagged per person and per night is the one the service price uses. The
        ' second unit type gets only a name.
        Dim unit As Integer = Insert("istUnitType", "unittype_SysActive, unittype_Name, unittype_Person, unittype_Night", True, "fo/ej", True, True)
        Insert("istUnitType", "unittype_SysActive, unittype_Name", True, "FŐ/TURNUS")
        ProgServ = Insert("istProgramService", "progserv_prog_UniId, progserv_accom_UniId, progserv_Name, progserv_servtype_UniId, progserv_client_TechId, progserv_realizeservice_TechId, progserv_Invoiceable, progserv_Insured, progserv_headcount_UniId, progserv_supply_UniId, progserv_transgroup_UniId", _
            prog, accom, "Kétágyas szoba", 1, 1, 1, True, False, 0, 0, 0)
        ' The gross price is 30000 per unit. The 180000 expected in the B2C test equals 30000 × 2
        ' passengers × 3 nights.
        ServPrice = Insert("istServicePrice", "servprice_progserv_UniId, servprice_servrule_UniId, servprice_unittype_UniId, servprice_accomroomtype_UniId, servprice_PriceGross, servprice_PriceVAT, servprice_Margin, servprice_SupplyPrice, servprice_pricecurr_UniId, servprice_supplycurr_UniId, servprice_PricePercentBit, servprice_PricePercent", _
            ProgServ, 1, unit, RoomType, 30000D, 0D, 0D, 25000D, 1, 1, False, 0)
        ' Individual reservations are imported in the name of this user, whose office's agency allows it.
        Insert("istUser", "user_TechId, user_SysActive, user_Name, user_EmailAddress, user_office_TechId", 9651, True, "Postafiok", "postafiok@agency.example", 1)
        ' Every active center is pointed at import user 9651 and given 1 for its default
        ' realization service, trag link and B2C user.
        Sql("UPDATE istCenter SET center_ImportUser_TechId = @p0, center_Default_realserv_TechId = @p1, center_trag_UniId = @p2, center_user_TechId_B2C = @p3 WHERE center_SysActive = 1", 9651, 1, 1, 1)
    End Sub

End Class

''' <summary>
''' The XML mailbox job (ReadXmlMailbox) on one istXmlMailbox row of each type, hand-made under
''' tests/data/xmlmailbox: 1 Netbook booking, 2 B2B ReservationXML, 3 B2C order, 4 individual
''' reservation (007); then a type the job does not know and broken XML, queued by its timer.
''' </summary>
Public Class XmlMailboxTests
    Implements IClassFixture(Of XmlMailboxFixture)

    Private ReadOnly fixture As XmlMailboxFixture

    Public Sub New(ByVal fixture As XmlMailboxFixture)
        Me.fixture = fixture
    End Sub

    Private Shared Function Xml(ByVal name As String) As String
        Return IO.File.ReadAllText(FlightTicketParserTests.DataFile("xmlmailbox", name))
    End Function

    ''' <summary>Puts a message into the mailbox; returns its xmlmail_UniId.</summary>
    Private Shared Function Post(ByVal typeCode As Integer, ByVal data As String) As Integer
        ' No status row is written here. The job adds one to istXmlMailboxStatus when it handles
        ' the message.
        Return CInt(Sql("INSERT INTO istXmlMailbox (xmlmail_TypeCode, xmlmail_XmlData) VALUES (@p0, @p1); SELECT SCOPE_IDENTITY()", typeCode, data))
    End Function

    Private Shared Function Status(ByVal mail As Integer) As Integer
        ' ExecuteScalar gives Nothing when there is no status row, and CInt turns that into 0.
        Return CInt(Sql("SELECT xmlmailstat_Status FROM istXmlMailboxStatus WHERE xmlmailstat_xmlmail_UniId = @p0", mail))
    End Function

    ''' <summary>res_TechId of the active reservation of the client, or Nothing.</summary>
    Private Shared Function Reservation(ByVal client As String) As Object
        Return Sql("SELECT res_TechId FROM istReservation WHERE res_SysActive = 1 AND res_ClientName = @p0", client)
    End Function

    Private Shared Function Count(ByVal table As String, ByVal column As String, ByVal id As Object) As Integer
        ' Only the id is bound as a parameter; the table and column names go into the SQL text as
        ' given.
        Return CInt(Sql("SELECT COUNT(*) FROM " & table & " WHERE " & column & " = @p0", id))
    End Function

    <Fact>
    Public Sub NetbookBookingIsSavedAsAFapadTicketAndANonLowCostOneIgnored()
        Dim mail As Integer = Post(1, Xml("netbook.xml"))
        ' The copy differs in the LCC value and the record locator, so the ignored message can be
        ' told apart from the saved one in istFapadTicket.
        Dim notLcc As Integer = Post(1, Xml("netbook.xml").Replace("<LCC>FR</LCC>", "<LCC>0</LCC>").Replace("MBXNB1", "MBXNB2"))
        ' Both messages are in the mailbox before the single run of the job, which is expected to
        ' handle each.
        fixture.Invoke("ReadXmlMailbox")

        Assert.Equal(CInt(Enums.XmlMailboxStatus.Success), Status(mail))
        Assert.Equal(CInt(Enums.XmlMailboxStatus.Ignored), Status(notLcc))
        Assert.Null(Sql("SELECT fp_UniId FROM istFapadTicket WHERE fp_RecordLocator = @p0", "MBXNB2"))
        Dim fp As Object = Sql("SELECT fp_UniId FROM istFapadTicket WHERE fp_RecordLocator = @p0", "MBXNB1")
        Assert.Equal("FR", Sql("SELECT fp_LCC FROM istFapadTicket WHERE fp_UniId = @p0", fp))
        Assert.Equal("NAGY/EVA", Sql("SELECT fppass_Name FROM istFapadTicketPassenger WHERE fppass_fp_UniId = @p0", fp))
        Assert.Equal(1, Count("istFapadTicketSegment", "fpseg_fp_UniId", fp))
    End Sub

    <Fact>
    Public Sub B2BReservationIsImportedWithItsPassengerTurnAndService()
        Dim mail As Integer = Post(2, Xml("b2b.xml"))
        fixture.Invoke("ReadXmlMailbox")

        Assert.Equal(CInt(Enums.XmlMailboxStatus.Success), Status(mail))
        Dim res As Object = Reservation("Partner Pál")
        Assert.Equal("P-4711", Sql("SELECT res_NumberSales FROM istReservation WHERE res_TechId = @p0", res))
        Assert.Equal(3, CInt(Sql("SELECT res_restype_UniId FROM istReservation WHERE res_TechId = @p0", res)))
        Assert.Equal("Partner Pál", Sql("SELECT respass_Name FROM istReservationPassenger WHERE respass_res_TechId = @p0", res))
        Dim turn As Object = Sql("SELECT resturn_UniId FROM istReservationTurn WHERE resturn_res_TechId = @p0", res)
        ' The detail and the passenger's turn link must both point at the single turn row of the
        ' reservation.
        Assert.Equal(turn, Sql("SELECT resdet_resturn_UniId FROM istReservationDetail WHERE resdet_res_TechId = @p0", res))
        Assert.Equal(10D, CDec(Sql("SELECT resdet_DiscountPercent FROM istReservationDetail WHERE resdet_res_TechId = @p0", res)))
        Assert.Equal(turn, Sql("SELECT respassturn_resturn_UniId FROM istReservationPassengerTurn WHERE respassturn_res_TechId = @p0", res))
        Assert.Equal(1, Count("istImportedReservationXML", "impresxml_res_TechId", res))
    End Sub

    <Fact>
    Public Sub B2BReservationOfAPartnerWithNoActiveClientIsRefused()
        ' The class fixture shares one database across these tests, so the client name is changed
        ' as well. Otherwise Reservation could find the row the other B2B test imported from the
        ' same file.
        Dim mail As Integer = Post(2, Xml("b2b.xml").Replace("<res_client_TechId_TourOperator>1<", "<res_client_TechId_TourOperator>999<").Replace("Partner Pál", "Idegen Ida"))
        fixture.Invoke("ReadXmlMailbox")

        Assert.Equal(CInt(Enums.XmlMailboxStatus.IserverError), Status(mail))
        Assert.Null(Reservation("Idegen Ida"))
    End Sub

    <Fact>
    Public Sub B2COrderBooksTheContingentAndAShortOneIsRolledBackAndReported()
        Dim order As String = Xml("b2c.xml").Replace("#PROGSERV#", fixture.ProgServ.ToString).Replace("#SERVPRICE#", fixture.ServPrice.ToString)
        Dim booked As Integer = Post(3, order.Replace("#CLIENT#", "Posta Bea").Replace("#MAIL#", "posta.bea@example.com").Replace("#ROOMS#", "1"))
        ' The second order asks for two rooms while each night holds only one.
        Dim isShort As Integer = Post(3, order.Replace("#CLIENT#", "Rövid Róbert").Replace("#MAIL#", "rovid.robert@example.com").Replace("#ROOMS#", "2"))
        fixture.Invoke("ReadXmlMailbox")

        Assert.Equal(CInt(Enums.XmlMailboxStatus.Success), Status(booked))
        Dim res As Object = Reservation("Posta Bea")
        ' The catalog code PF and program code PF25 from the fixture appear in the position
        ' number, followed by the two dates as yyMMdd.
        Assert.Equal("KOZPONT-PF-PF25-250701-250704", Sql("SELECT res_PositionNumber FROM istReservation WHERE res_TechId = @p0", res))
        Assert.Equal(180000D, CDec(Sql("SELECT res_Price FROM istReservation WHERE res_TechId = @p0", res)))
        Assert.Equal(2, Count("istReservationPassenger", "respass_res_TechId", res))
        Dim det As Object = Sql("SELECT resdet_UniId FROM istReservationDetail WHERE resdet_res_TechId = @p0", res)
        Assert.Equal(3, CInt(Sql("SELECT COUNT(*) FROM istReservationDetailCont WHERE resdetcont_resdet_UniId = @p0 AND resdetcont_Status = @p1", det, "OK")))
        ' The booked sum of 3 is one room on each of three nights from the successful order, so
        ' nothing the short order tried to book is left.
        Assert.Equal(3, CInt(Sql("SELECT SUM(accomcont_Booked) FROM istAccomodationCont WHERE accomcont_accomroomtype_UniId = @p0", fixture.RoomType)))

        Assert.Equal(CInt(Enums.XmlMailboxStatus.Ignored), Status(isShort))
        Assert.Null(Reservation("Rövid Róbert"))
        ' The refusal is reported through the web service call log, on a line naming
        ' UnsuccessfulReservationMessage and ending with that client's mail address.
        Assert.Contains(IO.File.ReadAllLines(IO.Path.Combine(TestEnv.WebServiceOut, "calls.log")),
            Function(l) l.Contains("UnsuccessfulReservationMessage") AndAlso l.EndsWith("rovid.robert@example.com"))
    End Sub

    <Fact>
    Public Sub B2COrderListingAPercentServiceBeforeItsBaseServiceIsPricedFromTheBase()
        If CInt(Sql("SELECT COUNT(*) FROM istServiceRule WHERE servrule_UniId = @p0", 2)) = 0 Then
            Sql("SET IDENTITY_INSERT istServiceRule ON; INSERT INTO istServiceRule (servrule_UniId, servrule_Name) VALUES (@p0, @p1); SET IDENTITY_INSERT istServiceRule OFF", 2, "Kedvezmény")
        End If
        ' Without a room type, so no contingent is booked; the percent-priced one is 10% off the base.
        Dim price As Func(Of Integer, Decimal, Boolean, Decimal, Integer) = Function(rule, gross, percentBit, percent) Insert("istServicePrice", _
            "servprice_progserv_UniId, servprice_servrule_UniId, servprice_unittype_UniId, servprice_accomroomtype_UniId, servprice_PriceGross, servprice_PriceVAT, servprice_Margin, servprice_SupplyPrice, servprice_pricecurr_UniId, servprice_supplycurr_UniId, servprice_PricePercentBit, servprice_PricePercent", _
            fixture.ProgServ, rule, 0, 0, gross, 0D, 0D, 0D, 1, 1, percentBit, percent)
        ' The base price is rule 1 at 20000 gross. The other has no gross but the percent bit with
        ' 10, so it is expected at 20000 × (100 − 10) / 100 = 18000.
        Dim base As Integer = price(1, 20000D, False, 0D), off As Integer = price(2, 0D, True, 10D)
        Dim order As String = Xml("b2c.xml").Replace("#PROGSERV#", fixture.ProgServ.ToString).Replace("#CLIENT#", "Százalék Sára").Replace("#MAIL#", "szazalek.sara@example.com").Replace("#ROOMS#", "0")
        ' The lazy match takes only the first istReservationDetail block of the order.
        Dim detail As String = Text.RegularExpressions.Regex.Match(order, "<istReservationDetail>[\s\S]*?</istReservationDetail>").Value
        ' That block is replaced by two copies, the percent-priced one first and the base after
        ' it, so the job has to find the base even though it comes later.
        Dim mail As Integer = Post(3, order.Replace(detail, detail.Replace("#SERVPRICE#", off.ToString) & detail.Replace("#SERVPRICE#", base.ToString)))
        fixture.Invoke("ReadXmlMailbox")

        Assert.Equal(CInt(Enums.XmlMailboxStatus.Success), Status(mail))
        Assert.Equal(18000D, CDec(Sql("SELECT resdet_PriceGross FROM istReservationDetail WHERE resdet_res_TechId = @p0 AND resdet_servprice_UniId = @p1", Reservation("Százalék Sára"), off)))
    End Sub

    <Fact>
    Public Sub IndividualReservationIsImportedAndMailedToTheImportUser()
        Dim mail As Integer = Post(4, Xml("individual.xml"))
        fixture.Invoke("ReadXmlMailbox")

        Assert.Equal(CInt(Enums.XmlMailboxStatus.Success), Status(mail))
        Dim res As Object = Reservation("Egyedi Edit")
        Assert.Equal(2, Count("istReservationDetail", "resdet_res_TechId", res))
        Assert.Equal(2, Count("istReservationPassenger", "respass_res_TechId", res))
        ' The mail is found in the mail directory by the import user's address and the
        ' reservation's ResTechId line.
        Assert.Contains(IO.Directory.GetFiles(TestEnv.MailDir), Function(f) IO.File.ReadAllText(f).Contains("postafiok@agency.example") AndAlso IO.File.ReadAllText(f).Contains("ResTechId: " & res.ToString))
    End Sub

    <Fact>
    Public Sub TimerQueuesTheJobWhichMarksUnknownTypesAndBrokenXmlAndQueuesTheStatusUpload()
        ' Type code 9 is not one the job handles, and the second message breaks off after its
        ' opening tags.
        Dim unknown As Integer = Post(9, "<valami/>")
        Dim broken As Integer = Post(2, "<ReservationXML><istReservation>")
        ' The timer handler is called directly with no sender or arguments, then the job is run.
        ' Afterwards the queue must hold both the mailbox job and the status upload.
        fixture.Invoke("XmlMailTimer_Elapsed", Nothing, Nothing)
        fixture.Invoke("ReadXmlMailbox")

        Assert.Equal(CInt(Enums.XmlMailboxStatus.UnkownTypeCode), Status(unknown))
        Assert.Equal(CInt(Enums.XmlMailboxStatus.ErrorInXml), Status(broken))
        ' jobber is read by name from the service. Dequeue returns Nothing once the queue is
        ' empty, so draining it collects every queued job as type:message.
        Dim jobber As IserverService.JobControl = CType(fixture.Field("jobber"), IserverService.JobControl)
        Dim jobs As New List(Of String)
        Dim j As IserverService.Job = jobber.Dequeue()
        Do Until j Is Nothing
            jobs.Add(j.type.ToString & ":" & j.message)
            j = jobber.Dequeue()
        Loop
        ' The mailbox job carries an empty message, hence the colon at the end.
        Assert.Contains("YouHaveXmlMail:", jobs)
        Assert.Contains("TableUpload:XmlMailboxStatus", jobs)
    End Sub
End Class
