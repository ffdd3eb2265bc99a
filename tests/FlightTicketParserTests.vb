''' <summary>
''' The ticket-file jobs of 005 on the small files under tests/data/flightticket: an Amadeus AIR, a
''' Galileo MIR and a CRS folder listing. The files write amounts with '.' decimals, so each parse
''' runs under hu-HU (',' decimals, as on the agency's machines) and en-US alike.
''' </summary>
Public Class FlightTicketParserTests

    ''' <summary>A file under tests/data.</summary>
    Friend Shared Function DataFile(ByVal part As String, ByVal name As String) As String
        ' The path is built from TestEnv.RepoRoot, not from the working folder, so it holds
        ' whatever directory the runner starts in; FlightTicketImportTests also copies its CRS
        ' files from here.
        Return IO.Path.Combine(TestEnv.RepoRoot, "tests", "data", part, name)
    End Function

    ''' <summary>
    ''' StartParse runs with the thread culture switched, so any culture-dependent number reading
    ''' inside the parser sees ',' decimals under hu-HU and '.' under en-US.
    ''' </summary>
    Private Shared Function ParseUnder(ByVal culture As String, ByVal parser As FlightTicket.Globals.TicketParser) As FlightTicket.Globals.Ticket()
        Dim saved As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(culture)
        Try
            Return parser.StartParse()
        Finally
            ' The Finally restores the caller's culture even when parsing throws, so later tests
            ' on the same thread do not inherit hu-HU.
            Threading.Thread.CurrentThread.CurrentCulture = saved
        End Try
    End Function

    ''' <summary>
    ''' Each InlineData runs the whole test once per culture, and both runs expect the same doubles,
    ''' so no amount may depend on the thread culture.
    ''' </summary>
    <Theory, InlineData("hu-HU"), InlineData("en-US")>
    Public Sub AmadeusAirGivesATicketPerPassenger(ByVal culture As String)
        Dim t() As FlightTicket.Globals.Ticket = ParseUnder(culture, New FlightTicket.AmadeusParser(DataFile("flightticket", "00000041.AIR")))

        ' The AIR yields two Ticket objects, one per passenger; t(0) and t(1) are taken in the
        ' order the parser returns them.
        Assert.Equal(2, t.Length)
        Dim a As FlightTicket.Globals.Ticket = t(0)
        Assert.Equal("1234567890", a.repjegy_szama)
        Assert.Equal("Kovacs Anna, Mrs.", a.utas_neve)
        Assert.Equal(FlightTicket.TicketEnums.PassangerType.Adult, a.utas_tipusa)
        Assert.True(a.elektronikus_jegy)
        ' crs_code is compared as an Integer, so the enum is converted first; otherwise the two
        ' values would be of different types.
        Assert.Equal(CInt(CaltaVik.Enums.SupportedCRS.Amadeus), a.crs_code)
        Assert.Equal(FlightTicket.TicketEnums.MIRType.RegularMir, a.mir_tipus)
        Assert.Equal("ABC123", a.foglalas_kodja)
        Assert.Equal("BA", a.legitars_kodjaCRS)
        Assert.Equal(New Date(2024, 3, 10), a.rogzites_datuma)
        Assert.Equal("BUD->LHR->BUD", a.utvonal)
        Assert.Equal(2, a.szegmensek_szama)
        Assert.Equal("LHR", a.celorszag)
        Assert.Equal(New Date(2024, 3, 15, 9, 30, 0), a.indulas_datuma)
        ' szegmensek is zero-based, so index 1 is the ticket's second segment.
        Assert.Equal(New Date(2024, 3, 22, 17, 15, 0), a.szegmensek(1).indulas)
        ' A duration of 2 h 25 min; the import test expects this segment stored as 145 minutes (2
        ' * 60 + 25).
        Assert.Equal(New TimeSpan(2, 25, 0), a.szegmensek(0).repulesi_ido)
        Assert.Equal("0869", a.szegmensek(0).jaratszam)
        ' The second H- line ends after its status fields: it adds no mileage and reads nothing past them.
        Assert.Equal(923, a.megtett_tav)
        Assert.Equal("EUR", a.valuta)
        Assert.Equal(200.5, a.ar)
        Assert.Equal(78000.0, a.ar_huf)
        Assert.Equal(14434.5, a.repteri_illetek)
        Assert.Equal("HU", a.taxok(0).type)
        Assert.Equal(1234.5, a.taxok(0).amount)
        Assert.Equal(13200.0, a.taxok(1).amount)
        Assert.Equal(1.0, a.arres_szazalekban)
        Assert.Equal(FlightTicket.TicketEnums.FormOfPayment.Cash, a.fizetesek(0).payment_mode)
        Assert.Equal(95600.0, a.fizetesek(0).amount)

        ' The second passenger has its own payment: a card paid through the CRS, with type,
        ' number, expiry and approval code all read from the file.
        Dim b As FlightTicket.Globals.Ticket = t(1)
        Assert.Equal("1234567891", b.repjegy_szama)
        Assert.Equal("Nagy Peter", b.utas_neve)
        Assert.Equal(FlightTicket.TicketEnums.PassangerType.Child, b.utas_tipusa)
        Assert.Equal("BUD->LHR->BUD", b.utvonal)
        Dim card As FlightTicket.Globals.Payment = b.fizetesek(0)
        Assert.Equal(FlightTicket.TicketEnums.FormOfPayment.CreditCardCRS, card.payment_mode)
        Assert.Equal(95600.0, card.amount)
        Assert.Equal("VI", card.hitelkartya_tipusa)
        Assert.Equal("4111111111111111", card.hitelkartya_szama)
        Assert.Equal(New Date(2027, 1, 1), card.hitelkartya_lejarat)
        Assert.Equal("A12345", card.hitelkartya_elfogadokod)
    End Sub

    <Fact>
    Public Sub AmadeusAirReadsTwelveOClockAsNoonAndMidnight()
        ' GetTempFileName creates an empty file at once; it is overwritten with the edited AIR and
        ' removed in the Finally whatever the asserts do.
        Dim file As String = IO.Path.GetTempFileName()
        ' 12:05 AM and 12:45 PM for the first flight, a 12:30 PM check-in, 12:15 PM for the second.
        IO.File.WriteAllText(file, IO.File.ReadAllText(DataFile("flightticket", "00000041.AIR")). _
            Replace("15MAR0930 1125 15MAR", "15MAR1205A1245P15MAR").Replace(";0830 ;", ";1230P;").Replace("0515P0840P", "1215P0140P"))
        Try
            ' StartParse is called without ParseUnder, under the current thread culture, because
            ' only times are checked here.
            Dim t() As FlightTicket.Globals.Ticket = New FlightTicket.AmadeusParser(file).StartParse()
            ' "1205A" gives hour 0: the 12 of an AM time is read as midnight, not as noon.
            Assert.Equal(New Date(2024, 3, 15, 0, 5, 0), t(0).szegmensek(0).indulas)
            ' "1215P" stays at hour 12 rather than becoming 24, because 12 PM is noon.
            Assert.Equal(New Date(2024, 3, 22, 12, 15, 0), t(0).szegmensek(1).indulas)
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    <Theory, InlineData("hu-HU"), InlineData("en-US")>
    Public Sub GalileoMirGivesTheTicketWithFareTaxesAndPayments(ByVal culture As String)
        ' Unlike the AIR, this MIR holds a single passenger and so gives one Ticket.
        Dim t() As FlightTicket.Globals.Ticket = ParseUnder(culture, New FlightTicket.GalileoParser(DataFile("flightticket", "00001234.MIR")))

        Assert.Equal(1, t.Length)
        Dim a As FlightTicket.Globals.Ticket = t(0)
        Assert.Equal("1234567890", a.repjegy_szama)
        Assert.Equal("Szabo Eva", a.utas_neve)
        Assert.Equal(FlightTicket.TicketEnums.PassangerType.Adult, a.utas_tipusa)
        Assert.Equal(CInt(CaltaVik.Enums.SupportedCRS.Galileo), a.crs_code)
        Assert.Equal(FlightTicket.TicketEnums.MIRType.RegularMir, a.mir_tipus)
        Assert.True(a.elektronikus_jegy)
        ' For the MIR the creation time of day is kept, whereas the AIR test checks a date with no
        ' time.
        Assert.Equal(New Date(2024, 3, 10, 9, 30, 0), a.rogzites_datuma)
        Assert.Equal("XYZ789", a.foglalas_kodja)
        Assert.Equal("AB12", a.foglalo_iroda_pcc)
        Assert.Equal("TOURCODE1", a.tour_code)
        Assert.Equal(9.0, a.arres_szazalekban)

        Assert.Equal("BUD->LHR->BUD", a.utvonal)
        Assert.Equal(New Date(2024, 3, 15, 9, 30, 0), a.indulas_datuma)
        ' 05FEB comes before the March creation date, so the return flight is in the next year.
        Assert.Equal(New Date(2025, 2, 5, 17, 15, 0), a.szegmensek(1).indulas)
        Assert.Equal(New TimeSpan(2, 25, 0), a.szegmensek(0).repulesi_ido)
        Assert.Equal("MLOWRT", a.szegmensek(0).arazonosito)
        ' The second segment's value keeps its "/CH25" part, so the whole field is stored, not cut
        ' at the slash.
        Assert.Equal("MLOWRT/CH25", a.szegmensek(1).arazonosito)

        Assert.Equal("HUF", a.valuta)
        Assert.Equal(78000.5, a.ar)
        ' Array.ConvertAll projects the taxes to their types and amounts, so the order is checked
        ' as well; the import test expects the same HU, GB, YQ order in the database.
        Assert.Equal(New String() {"HU", "GB", "YQ"}, Array.ConvertAll(a.taxok, Function(x) x.type))
        Assert.Equal(New Double() {4400.5, 13200.0, 1234.5}, Array.ConvertAll(a.taxok, Function(x) x.amount))
        ' repteri_illetek is the sum of the three taxes: 4400.5 + 13200 + 1234.5 = 18835.
        Assert.Equal(18835.0, a.repteri_illetek)
        ' A27 has no fare for the passenger, so the amount after "OB:" is the fee.
        Assert.Equal(12.5, a.jegykdij)

        ' A11 is the file's last block, with no empty line after it: both payment lines count.
        Assert.Equal(2, a.fizetesek.Length)
        Assert.Equal(FlightTicket.TicketEnums.FormOfPayment.Cash, a.fizetesek(0).payment_mode)
        Assert.Equal(30000.0, a.fizetesek(0).amount)
        Dim card As FlightTicket.Globals.Payment = a.fizetesek(1)
        Assert.Equal(FlightTicket.TicketEnums.FormOfPayment.CreditCardCRS, card.payment_mode)
        Assert.Equal(67835.5, card.amount)
        Assert.Equal("4111111111111111", card.hitelkartya_szama)
        Assert.Equal(New Date(2027, 1, 1), card.hitelkartya_lejarat)
        Assert.Equal("A1B2C3D4", card.hitelkartya_elfogadokod)
    End Sub

    <Fact>
    Public Sub TicketNamesMatchExtensionsInAnyCase()
        ' A fresh, uniquely named folder, so only the six files written below are listed.
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "crs-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        For Each name As String In New String() {"00000042.air", "00000041.AIR", "00000043.TXT", "mirfile.txt", "00001234.MIR", "notes.doc"}
            IO.File.WriteAllText(IO.Path.Combine(dir, name), "")
        Next
        ' crspath ends with the directory separator; GetTicketNames receives the folder in that
        ' form.
        Dim crspath As String = dir & IO.Path.DirectorySeparatorChar

        ' The assertions fix the rule: Amadeus takes .AIR in either case and .TXT files except
        ' mirfile.txt, Galileo takes only .MIR, and notes.doc matches neither.
        Dim air() As String = FlightTicket.TicketFileNames.GetTicketNames(crspath, FlightTicket.TicketEnums.SupportedTickets.Amadeus)
        Dim mir() As String = FlightTicket.TicketFileNames.GetTicketNames(crspath, FlightTicket.TicketEnums.SupportedTickets.Galileo)
        ' The folder is deleted before the asserts, so a failing assert leaves nothing behind; the
        ' names are already held in the arrays.
        IO.Directory.Delete(dir, True)

        ' Only file names are compared, via Path.GetFileName, so the folder part of each entry
        ' does not matter, but the order must match ascending name order.
        Assert.Equal(New String() {"00000041.AIR", "00000042.air", "00000043.TXT"}, Array.ConvertAll(air, AddressOf IO.Path.GetFileName))
        Assert.Equal(New String() {"00001234.MIR"}, Array.ConvertAll(mir, AddressOf IO.Path.GetFileName))
    End Sub

End Class
