' Reads one AIR record, which may be spread over several consecutively numbered files, into a
' single buffer, then walks it line by line to build one Globals.Ticket per passenger in
' repjegyek. StartParse drives everything: ReadAIRIntoBuffer joins files until a terminator line
' appears, ParseLine matches each line's prefix, and the Load*SegmentData helpers cut fixed
' positions into private fields that ParseLine then copies onto tickets. All parsing state lives
' in those fields. AIRPSG from the AMD block sizes repjegyek, CollectedPassangers points at the
' passenger from the latest I- line, and utak gathers route segments that every ticket receives.
' The AMD block must come before any line that indexes repjegyek, and the D- line before H- lines,
' because H- dates take their year from PNRDTE and rogzites_datuma. After the END line, tickets
' still lacking celorszag get one worked out from their route.
Imports System.IO
Imports CaltaVik
Imports FlightTicket.TicketEnums

Public Class AmadeusParser
    Inherits Globals.TicketParser

    ''' <summary>
    ''' Every AIR line is split on this semicolon through delimiter, so field indexes used
    ''' throughout count from the line's first semicolon-separated part.
    ''' </summary>
    Private delimStr As String = ";"
    Private delimiter As Char() = delimStr.ToCharArray()
    ''' <summary>
    ''' Scratch array shared by several routines (block header, card payment, SSR and T- parsing),
    ''' so its contents are only valid right after the call that filled it.
    ''' </summary>
    Private split() As String
    ''' <summary>
    ''' Route segments gathered from H- lines, grown one slot per counted segment; after each H-
    ''' line every ticket's szegmensek is set to the current array.
    ''' </summary>
    Private utak() As Globals.RouteSegment
    ''' <summary>
    ''' Number of counted H- segments; reset by StartParse and used both as the next utak index and
    ''' as szegmensek_szama.
    ''' </summary>
    Private Segments As Integer = 0
    ''' <summary>
    ''' Number of I- lines handled so far; it is the index for the next passenger, and minus one
    ''' selects the passenger that FM, FO, FP, SSR and T- lines apply to.
    ''' </summary>
    Private CollectedPassangers As Integer
    ''' <summary>
    ''' Path of the last AIR file read; starts as the constructor's path and is advanced by
    ''' GetNextAIRName while a record continues into later files.
    ''' </summary>
    Private nextAir As String
    ''' <summary>
    ''' Set by the first K- line with more than one field; from then on KS- lines are skipped so K-
    ''' fare values are not overwritten.
    ''' </summary>
    Private Kfound As Boolean = False
    ''' <summary>
    ''' Set by the first KFT line; from then on KFT, KNT and KST lines are all skipped, so an
    ''' earlier KNT or KST tax list can still be replaced by a KFT one.
    ''' </summary>
    Private KFTfound As Boolean = False

    'AIR HEADER
    Private AIRVER As Integer
    ''' <summary>
    ''' The value "RF" makes every ticket a refund when the AMD block is processed, taking
    ''' precedence over a VOID tag.
    ''' </summary>
    Private AIROPT As String
    Private AIRTRN As Char
    Private HDRSIZ As Integer
    Private TRANNUM As String
    Private NETID As String
    Private ADDR As String
    Private BLKNUM As Integer
    Private TOTBLK As Integer
    'AIR MESSAGE IDENTIFIER
    Private RETRANS As Char
    Private DOM As Integer
    Private AIRSEQ As String
    Private AIRSEC As Integer
    Private AIRTOTAL As Integer
    Private ACTTAG As String
    ''' <summary>
    ''' Five characters that follow "VOID" in the AMD line's third field; only shown in debug
    ''' output.
    ''' </summary>
    Private _DATE As String
    Private AGTSIN As String
    'AIR FIRST PERSONAL NAME BLOCK
    Private RECLOC As String
    Private PNRENV As Integer
    ''' <summary>
    ''' Passenger count in the whole booking, read but not used to size anything.
    ''' </summary>
    Private TOTPSG As Integer
    ''' <summary>
    ''' Passenger count in this record; it sizes repjegyek and bounds every loop that copies shared
    ''' values onto the tickets.
    ''' </summary>
    Private AIRPSG As Integer
    Private NHPNR As Char
    Private IDBKG As String
    Private BKGAGCY As String
    Private IDENTT As String
    Private TKTAGCY As String
    'AIR FARE IDENTIFICATION	
    Private TKTAIR As String
    Private ALCDE As String
    Private NUMCDE As Integer
    'AIR TICKETING COMMAND
    Private ENTRY As String
    'AIR PNR DATES
    Private PNRDTE As Date
    Private CHGDTE As Date
    ''' <summary>
    ''' Filled first by the D- line, which copies it to rogzites_datuma, and later reused by each H-
    ''' line as that segment's arrival time.
    ''' </summary>
    Private AIRDTE As Date
    'AIR FARE IDENTIFICATION
    Private FARECOM As String
    'AIR - PAYMENT STATEMENT
    Private ORIGEXCH As String
    Private PAYMNT As String
    'AIR - ITINERARY SEGMENT HEADER
    Private TTONBR As Integer
    Private SEGNBR As Integer
    ''' <summary>
    ''' A value of "X" lets an H- line set celorszag to that segment's destination for tickets that
    ''' have none yet.
    ''' </summary>
    Private _STOP As Char
    Private ORIGAIR As String
    Private ORIGCTY As String
    Private DESTAIR As String
    Private DESTCTY As String
    'AIR - ITINERARY SEGMENT FLIGHT INFORMATION	
    Private AIRCDE As String
    Private FLTNBR As String
    Private CLSSVC As String
    Private CLSBKG As String
    Private DEPDTE As Date
    Private ARRDTE As Date
    Private MEAL As String
    ''' <summary>
    ''' Stays 0 when the stops field of an H- line is not a number, because the FormatException is
    ''' swallowed.
    ''' </summary>
    Private NBRSTOP As Byte
    Private EQUIP As String
    'AIR - ITINERARY SEGMENT BAGGAGE AND CHECK-IN INFORMATION	
    Private BAGALL As String
    Private CKINTRM As String
    Private CKINTIM As Date
    Private TKTT As String
    'AIR - ITINERARY SEGMENT MISCELLANEOUS INFORMATION	
    Private FLTDUR As TimeSpan
    Private NONSMOK As Char
    ''' <summary>
    ''' Taken from field 19 of an H- line and added to every ticket's megtett_tav, so totals are the
    ''' sum over all counted segments.
    ''' </summary>
    Private MLTPM As Integer
    'AIR - ITINERARY SEGMENT INTERNATIONAL FARES INFORMATION	
    Private CURRTYP As String
    Private BASE As Double
    Private CURCODE As String
    Private EQVAMT As Double
    Private CURRCDE As String
    ''' <summary>
    ''' Last total read from a K-, KN- or KS- line; FP uses it as the payment amount and FO uses its
    ''' sign to pick the exchange type.
    ''' </summary>
    Private TOTAMT As Double
    'AIR OTHER TAXES	
    Private OTAXI As Char
    Private TCURR As String
    ''' <summary>
    ''' Reset to 0 at the start of each parse; each tax entry overwrites it before it is added to
    ''' repteri_illetek.
    ''' </summary>
    Private TAXA As Double
    Private TAXC As String
    Private TAXN As String
    'AIR - OTHER TAXES (REISSUE)	
    Private KRF_ISSUE As Char
    Private KRF_OTAXI As Char
    Private KRF_TCURRAC As String
    ''' <summary>
    ''' Kept as text and turned back into a number with CDbl when stored on the tickets.
    ''' </summary>
    Private KRF_TAXA As String
    Private KRF_TAXC As String
    Private KRF_TAXN As String
    'AIR - FREE TEXT	
    Private FREE As String
    'AIR - FARE ELEMENT INFORMATION	
    Private FARELEM() As String
    'AIR - PASSANGER INFORMATION	
    Private GRPNBR As Byte
    Private GRPNME As String
    Private PSGRNME As String
    Private PSGRID As String
    'AIR -  AMADEUS REFUND INFORMATION	
    Private DSOURCE As Char
    Private DOCDATE As Date
    Private ITNTYP As Char
    Private FPAID As Double
    ''' <summary>
    ''' Written to every ticket's ar by an RFD line, replacing any fare set by K-type lines.
    ''' </summary>
    Private FUSED As Double
    Private FRFD As Double
    Private NRFD_ID As String
    Private NRFD As Double
    Private CXFEE As Double
    Private CXFEECOM As Double
    Private MSFEE As Double
    Private TAXCDE As String
    ''' <summary>
    ''' Written to every ticket's repteri_illetek by an RFD line; keeps its earlier value when the
    ''' line's tax field is too short.
    ''' </summary>
    Private TAXRFD As Double
    Private TOTRFD As Double
    'AIR - SPECIAL SERVICE REQUEST INFORMATION	
    Private SSRTYPE As String
    Private SSR_AIRCDE As String
    ''' <summary>
    ''' Set empty for the SSR type and airline pairs that LoadSSRSegmentData filters out, and empty
    ''' text is never added to a ticket.
    ''' </summary>
    Private SSR As String
    'AIR - AIR TICKET SEGMENT INFORMATION	
    Private TKTTYPE As Char
    Private NUMAIR As String
    Private TKTNBR As String
    Private DIGIT As String

    ''' <summary>
    ''' Keeps the path both in the inherited filename, which StartParse loads first, and in nextAir,
    ''' which drives the move to continuation files.
    ''' </summary>
    Public Sub New(ByVal _filename As String)
        filename = _filename
        nextAir = _filename
    End Sub

    ''' <summary>
    ''' Builds the path of the next file in a numbered sequence: the part of the name before the
    ''' first dot must be an integer, which is increased by one and zero-padded back to eight
    ''' digits, keeping the directory and extension. A name that does not start with digits makes
    ''' Integer.Parse throw.
    ''' </summary>
    Private Function GetNextAIRName(ByVal filename As String) As String
        Dim fInfo As New System.IO.FileInfo(filename)
        Dim _fn As String = fInfo.Name
        Dim _num As Integer
        Dim _path As String = fInfo.DirectoryName

        ' For example "00000041.AIR" gives 41 here, and the result is the same directory plus
        ' "00000042.AIR"; numbers longer than eight digits keep their full width.
        _num = Integer.Parse(_fn.Substring(0, _fn.IndexOf("."c)))
        Return _path & "\" & (_num + 1).ToString.PadLeft(8, "0"c) & fInfo.Extension
    End Function

    ''' <summary>
    ''' Reads the current file completely and, while no terminator line is in the buffer, closes it
    ''' and appends the next numbered file. On success filename is moved to the last file read and
    ''' the joined text is returned as a reader; if continuation stops without a terminator,
    ''' error_message is set and Nothing is returned. A missing next file raises an exception after
    ''' the Finally block closes the open streams.
    ''' </summary>
    Private Function ReadAIRIntoBuffer(ByVal airName As String) As StringReader
        Dim _buff As String = ""
        Dim _file As FileStream
        Dim _reader As StreamReader

        Try
            _file = New FileStream(filename, FileMode.Open)
            _reader = New StreamReader(_file)

            _buff += _reader.ReadToEnd

            ' The terminator must be a whole line, "END" or "ENDX" surrounded by LF or CRLF, so
            ' the same letters inside ordinary text do not end the record.
            While ((_buff.IndexOf(Chr(10) & "END" & Chr(10)) = -1) And (_buff.IndexOf(Chr(10) & "ENDX" & Chr(10)) = -1)) And (_buff.IndexOf(Chr(13) & Chr(10) & "END" & Chr(13) & Chr(10)) = -1) And (_buff.IndexOf(Chr(13) & Chr(10) & "ENDX" & Chr(13) & Chr(10)) = -1)
                _reader.Close()
                _file.Close()

                ' The check runs before each extra file is appended: a first file without a
                ' terminator is followed once, but when two or more AIR-BLK headers are already in
                ' the buffer and still no terminator, the read gives up rather than chaining
                ' further.
                If _buff.IndexOf("AIR-BLK") <> _buff.LastIndexOf("AIR-BLK") Then 'AIR had been splitted and we reached the end of it
                    error_message = "Incomplete AIR detected. Skip."
                    Return Nothing
                End If

                ' nextAir, not filename, is advanced so the chain keeps counting from the last
                ' file read.
                nextAir = GetNextAIRName(nextAir)
                If debug Then Console.WriteLine("* Advancing to next AIR: " & nextAir)

                _file = New FileStream(nextAir, FileMode.Open)
                _reader = New StreamReader(_file)

                _buff += _reader.ReadToEnd
            End While
            ' Lets the caller see which file the record ended in; when the first file was
            ' complete, nextAir still equals the original path.
            filename = nextAir
            Return New StringReader(_buff)
        Finally
            If Not IsNothing(_reader) Then _reader.Close()
            If Not IsNothing(_file) Then _file.Close()
        End Try
    End Function

    ''' <summary>
    ''' Entry point: resets the per-parse counters, loads the whole record, requires the first line
    ''' to be an AIR-BLK header and feeds lines to ParseLine until one starts with "END" (which also
    ''' covers "ENDX"). It returns Nothing when the buffer is incomplete or ParseLine reports an
    ''' unsupported version, and throws when the header is missing.
    ''' </summary>
    Public Overrides Function StartParse() As Globals.Ticket()
        Segments = 0
        TAXA = 0
        CollectedPassangers = 0
        If debug Then Console.WriteLine("* Amadeus parser is working...")
        If debug Then Console.WriteLine("* Loading AIR: " & filename)
        Dim _air As StringReader = ReadAIRIntoBuffer(filename)
        If IsNothing(_air) Then
            Return Nothing
        Else
            If debug Then Console.WriteLine("* AIR loaded, staring to parse..." & Environment.NewLine)
        End If

        Dim line As String = _air.ReadLine
        If Not line.StartsWith("AIR-BLK") Then
            error_message = "Unrecognizable AIR or may not be the first in a sequence, skipped."
            If debug Then Console.WriteLine("FATAL: unrecognizable AIR or may not be the first in a sequence.")
            ' Both error_message and the exception carry the reason, so callers see it whether
            ' they catch the exception or read the message.
            Throw New Exception("Unrecognizable AIR or may not be the first in a sequence, skipped.")
        End If

        ' Each line is read only after the previous one is handled, and ParseLine may itself read
        ' extra lines from the same reader, which the AMD handler does.
        While Not line.StartsWith("END")
            If Not ParseLine(line, _air) Then
                Return Nothing
            End If
            line = _air.ReadLine()
        End While

        ' Fills celorszag for tickets that have segments but none yet. When the first origin
        ' differs from the last destination the last destination is used; otherwise, if the route
        ' mirrors itself, the origin of the middle segment is used. For A-B, B-C, C-B, B-A the
        ' route is mirrored and segment 4 \ 2 = 2 starts at C. A closed route that is not mirrored
        ' keeps an empty value.
        For i As Integer = 0 To repjegyek.Length - 1
            Dim rep As Globals.Ticket = repjegyek(i)
            If rep.celorszag = "" AndAlso Not IsNothing(rep.szegmensek) AndAlso rep.szegmensek.Length > 0 Then
                If rep.szegmensek(0).honnan <> rep.szegmensek(rep.szegmensek.Length - 1).hova Then
                    rep.celorszag = rep.szegmensek(rep.szegmensek.Length - 1).hova
                ElseIf IsRouteSymmetric(repjegyek(i).szegmensek) Then
                    rep.celorszag = rep.szegmensek(rep.szegmensek.Length \ 2).honnan
                End If
            End If
        Next i

        If debug Then
            Console.WriteLine("* Amadeus parser ready.")
            Console.WriteLine("* Last parsed file: " & filename)
            Console.WriteLine("* Destination airport guess:")
            For i As Integer = 0 To repjegyek.Length - 1
                Console.WriteLine(repjegyek(i).repjegy_szama & " -> " & repjegyek(i).celorszag)
            Next i
            Console.WriteLine("* Good Bye!")
        End If

        Return repjegyek
    End Function

    ''' <summary>
    ''' Returns True when segment i is the exact reverse of segment n-1-i for every pair; the middle
    ''' segment of an odd-length route is not compared, and empty or one-segment routes return True.
    ''' </summary>
    Private Function IsRouteSymmetric(ByVal szegmensek() As Globals.RouteSegment) As Boolean
        For i As Integer = 0 To (szegmensek.Length \ 2) - 1
            If szegmensek(i).honnan <> szegmensek(szegmensek.Length - i - 1).hova Or szegmensek(i).hova <> szegmensek(szegmensek.Length - i - 1).honnan Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Handles one line by its prefix, trying the branches in order so the first match wins; this
    ''' is why "I-GRP" is tested before "I-". Lines with unknown prefixes, and C- and G- lines,
    ''' change nothing. It returns False only for an unsupported AIR version, which makes StartParse
    ''' return Nothing; malformed fields surface as exceptions from the parsing calls.
    ''' </summary>
    Private Function ParseLine(ByVal line As String, ByVal reader As StringReader) As Boolean
        Dim f() As String = line.Split(delimiter)

        If f(0).StartsWith("AIR-BLK") Then
            'AIR - BLOCK IDENTIFIER
            If debug Then Console.WriteLine("--== AIR-BLK segment found  ==--")
            split = line.Split(delimiter)
            ' The version digits sit right after "AIR-BLK" in the first field, so "AIR-BLK207"
            ' gives 207, the only version accepted.
            AIRVER = Integer.Parse(split(0).Substring(7, 3))
            If AIRVER <> 207 Then
                error_message = "Abort: version " & AIRVER.ToString & " not supported"
                If debug Then Console.WriteLine(error_message)
                Return False
            End If
            AIROPT = f(1)
            AIRTRN = f(2)
            HDRSIZ = Integer.Parse(f(3))
            TRANNUM = f(4)
            ' Field 5 carries a two-character network part followed by the address, and field 6
            ' packs block number and total, so "001002" gives block 1 of 2.
            NETID = f(5).Substring(0, 2)
            ADDR = f(5).Substring(2)
            BLKNUM = Integer.Parse(f(6).Substring(0, 3))
            TOTBLK = Integer.Parse(f(6).Substring(3))
            If debug Then
                Console.WriteLine("AIR version: " & vbTab & vbTab & AIRVER.ToString & " (supported)")
                Console.WriteLine("AIR option number: " & vbTab & AIROPT)
                Console.WriteLine("Header size: " & vbTab & vbTab & HDRSIZ.ToString)
                Console.WriteLine("Training indicator: " & vbTab & CType(AIRTRN, String))
                Console.WriteLine("Network ID: " & vbTab & vbTab & NETID)
                Console.WriteLine("Terminal ID: " & vbTab & vbTab & ADDR)
                Console.WriteLine("Block transmitted: " & vbTab & BLKNUM.ToString())
                Console.WriteLine("Total no of blocks: " & vbTab & TOTBLK.ToString())
                Console.WriteLine("--== End of AIR-BLK segment ==--" & Environment.NewLine)
            End If
        ElseIf line.StartsWith("AMD") Then
            'AIR - MESSAGE IDENTIFIER
            If debug Then Console.WriteLine("--== AMD segment found  ==--")
            ' The AMD line holds fixed columns: character 3 is the retransmission flag, characters
            ' 4-5 the day of month, and characters 6-13 of the whole line the sequence number.
            RETRANS = f(0).Substring(3, 1)
            DOM = (f(0).Substring(4, 2))
            AIRSEQ = line.Substring(6, 8)
            ' The second field has the form "section/total", so "1/2" gives 1 and 2; without that
            ' field both are 0.
            If f.Length > 1 Then
                AIRSEC = Integer.Parse(f(1).Substring(0, f(1).IndexOf("/")))
                AIRTOTAL = Integer.Parse(f(1).Substring(f(1).IndexOf("/") + 1))
            Else
                AIRSEC = 0
                AIRTOTAL = 0
            End If
            ' A void is recognised only when the third field starts with "VOID" and at least four
            ' fields exist; the date follows in the same field and the agent sign is the fourth
            ' field.
            If f.Length >= 4 AndAlso f(2).StartsWith("VOID") Then
                ACTTAG = f(2).Substring(0, 4)
                _DATE = f(2).Substring(4, 5)
                AGTSIN = f(3)
            End If
            ' The line right after AMD is read and discarded, and the one after it is taken as the
            ' first name block, so this handler depends on that fixed line order.
            line = reader.ReadLine
            f = line.Split(delimiter)
            line = reader.ReadLine
            f = line.Split(delimiter)
            'AIR - FIRST PERSONAL NAME BLOCK
            RECLOC = f(0).Substring(6, 6)
            If f(0).Length > 12 Then PNRENV = CaltaVik.Globals.String2Integer(f(0).Substring(12, 3)) Else PNRENV = 0
            ' The second field packs two-digit passenger counts: characters 0-1 for the booking
            ' and 2-3 for this record, with an optional flag at character 4.
            TOTPSG = CaltaVik.Globals.String2Integer(f(1).Substring(0, 2))
            AIRPSG = CaltaVik.Globals.String2Integer(f(1).Substring(2, 2))
            If f(1).Length > 4 Then NHPNR = f(1)(4)
            IDBKG = f(2)
            BKGAGCY = f(3)
            IDENTT = f(8)
            TKTAGCY = f(9)

            ' Sizes repjegyek to AIRPSG and then replaces every slot with a new ticket, so nothing
            ' from an earlier state survives; an AIRPSG of 0 leaves an empty array.
            ReDim Preserve repjegyek(AIRPSG - 1)
            For i As Integer = 0 To UBound(repjegyek)
                repjegyek(i) = New Globals.Ticket(TicketEnums.SupportedTickets.Amadeus)
                repjegyek(i).filename = New FileInfo(filename).Name
                repjegyek(i).megtett_tav = 0
                repjegyek(i).crs_code = CaltaVik.Enums.SupportedCRS.Amadeus

                ' Sets the initial record type: refund if the option is "RF", else void if a VOID
                ' tag was read, else regular. A later FO line can change the current passenger to
                ' an exchange.
                If AIROPT = "RF" Then
                    repjegyek(i).mir_tipus = MIRType.Refund
                ElseIf ACTTAG = "VOID" Then
                    repjegyek(i).mir_tipus = MIRType.Void
                Else
                    repjegyek(i).mir_tipus = MIRType.RegularMir
                End If

                repjegyek(i).foglalas_kodja = RECLOC
                repjegyek(i).foglalo_iroda_pcc = IDBKG
                repjegyek(i).jegykiallito_iroda_pcc = IDENTT
            Next

            If debug Then
                Console.WriteLine("Retransmitted:" & vbTab & vbTab & CType(RETRANS, String))
                Console.WriteLine("Day of month:" & vbTab & vbTab & DOM.ToString)
                Console.WriteLine("Air sequence number:" & vbTab & AIRSEQ)
                Console.WriteLine("Air section number:" & vbTab & AIRSEC.ToString & "/" & AIRTOTAL.ToString)
                If ACTTAG = "VOID" Then
                    Console.WriteLine(Environment.NewLine & "VOID detected!")
                    Console.WriteLine("Action tag:" & vbTab & vbTab & ACTTAG)
                    Console.WriteLine("Date when voided:" & vbTab & _DATE)
                    Console.WriteLine("Agent sign:" & vbTab & vbTab & AGTSIN & Environment.NewLine)
                End If
                Console.WriteLine("Record locator:" & vbTab & vbTab & RECLOC)
                Console.WriteLine("PNR envelope number:" & vbTab & PNRENV.ToString)
                Console.WriteLine("Passangers in PNR:" & vbTab & TOTPSG.ToString)
                Console.WriteLine("Passangers in AIR:" & vbTab & AIRPSG.ToString)
                Console.WriteLine("Non-homogeneus AIR:" & vbTab & CType(NHPNR, String))
                Console.WriteLine("Booking agency ID:" & vbTab & IDBKG)
                Console.WriteLine("Booking agency IATA:" & vbTab & BKGAGCY)
                Console.WriteLine("Ticketing agency ID:" & vbTab & IDENTT)
                Console.WriteLine("Ticketing agency IATA:" & vbTab & TKTAGCY)
                Console.WriteLine("--== End of AMD segment ==--" & Environment.NewLine)
            End If
        ElseIf line.StartsWith("A-") Then
            'AIR - FARE IDENTIFICATION
            If f.Length > 1 Then
                If debug Then Console.WriteLine("--== A- segment found  ==--")
                TKTAIR = f(0).Substring(2)
                ALCDE = f(1).Substring(0, 3).Trim
                NUMCDE = Integer.Parse(f(1).Substring(3))
                For i As Integer = 0 To AIRPSG - 1
                    repjegyek(i).legitars_kodjaCRS = ALCDE
                Next
                If debug Then
                    Console.WriteLine("Airline name:" & vbTab & vbTab & TKTAIR)
                    Console.WriteLine("Airline code:" & vbTab & vbTab & ALCDE)
                    Console.WriteLine("Airline code (numeric):" & vbTab & NUMCDE.ToString)
                    Console.WriteLine("--== End of A- segment ==--" & Environment.NewLine)
                End If
            End If
        ElseIf line.StartsWith("B-") Then
            'AIR - TICKETING COMMAND
            If debug Then Console.WriteLine("--== B- segment found  ==--")
            ENTRY = f(0).Substring(2)
            If debug Then
                Console.WriteLine("Ticketing command:" & vbTab & ENTRY)
                Console.WriteLine("--== End of B- segment ==--" & Environment.NewLine)
            End If
        ElseIf line.StartsWith("C-") Then
            'AIR - FARE ENTRY COMMAND
        ElseIf line.StartsWith("D-") Then
            'AIR - PNR DATES
            If debug Then Console.WriteLine("--== D- segment found  ==--")
            ' Each date is six digits in year-month-day order with the century fixed at 2000; the
            ' first field still carries the "D-" prefix, hence the offset of 2.
            PNRDTE = New Date(2000 + Integer.Parse(f(0).Substring(2, 2)), _
                                      Integer.Parse(f(0).Substring(4, 2)), _
                                      Integer.Parse(f(0).Substring(6, 2)))
            CHGDTE = New Date(2000 + Integer.Parse(f(1).Substring(0, 2)), _
                                Integer.Parse(f(1).Substring(2, 2)), _
                                Integer.Parse(f(1).Substring(4, 2)))
            AIRDTE = New Date(2000 + Integer.Parse(f(2).Substring(0, 2)), _
                                Integer.Parse(f(2).Substring(2, 2)), _
                                Integer.Parse(f(2).Substring(4, 2)))
            ' rogzites_datuma is set before H- lines are read because LoadHSegmentData compares
            ' segment dates with the first ticket's value to decide the year.
            For i As Integer = 0 To AIRPSG - 1
                repjegyek(i).rogzites_datuma = AIRDTE
            Next
            If debug Then
                Console.WriteLine("PNR creation date:" & vbTab & PNRDTE.ToShortDateString)
                Console.WriteLine("PNR change date:" & vbTab & CHGDTE.ToShortDateString)
                Console.WriteLine("AIR creation date:" & vbTab & AIRDTE.ToShortDateString)
                Console.WriteLine("--== End of D- segment ==--" & Environment.NewLine)
            End If
        ElseIf line.StartsWith("FM") Then
            'AIR - FARE IDENTIFICATION
            If debug Then Console.WriteLine("--== FM segment found  ==--")
            ' Applies to the passenger from the latest I- line, so an FM line must come after at
            ' least one I- line or the index becomes -1.
            LoadFMSegmentData(f)
            repjegyek(CollectedPassangers - 1).arres_szazalekban = CDbl(CaltaVik.Globals.String2Decimal(FARECOM))
            If debug Then
                Console.WriteLine("Fare Commission:" & vbTab & FARECOM)
                Console.WriteLine("--== End of FM segment ==--" & Environment.NewLine)
            End If
        ElseIf line.StartsWith("FO") Then
            'AIR - EXCHANGE ISSUE
            If debug Then Console.WriteLine("--== FO segment found  ==--")
            ' The original ticket number is taken as the ten characters after the first dash, so
            ' "AAA-1234567890X" yields "1234567890"; fewer than ten characters there make
            ' Substring throw.
            LoadFOSegmentData(f)
            Dim sztring As String = ORIGEXCH.Substring(ORIGEXCH.IndexOf("-") + 1, 10)
            repjegyek(CollectedPassangers - 1).csere_jegyszam = sztring
            repjegyek(CollectedPassangers - 1).mir_tipus = MIRType.Exchange
            ' Uses TOTAMT from the last K-, KN- or KS- line: a positive total is add-collect, zero
            ' an even exchange and a negative one a refund.
            If TOTAMT > 0 Then
                repjegyek(CollectedPassangers - 1).csere_tipusa = ExchangeType.AddCollect
            ElseIf TOTAMT = 0 Then
                repjegyek(CollectedPassangers - 1).csere_tipusa = ExchangeType.EvenExchange
            Else
                repjegyek(CollectedPassangers - 1).csere_tipusa = ExchangeType.Refund
            End If
            If debug Then
                Console.WriteLine("Original issue:" & vbTab & vbTab & ORIGEXCH)
                Console.WriteLine("Original number:" & vbTab & sztring)
                Console.WriteLine("--== End of FO segment ==--" & Environment.NewLine)
            End If
        ElseIf line.StartsWith("FP") Then
            'AIR - PAYMENT STATEMENT
            If debug Then Console.WriteLine("--== FP segment found  ==--")
            ' Replaces the current passenger's payments with one entry holding TOTAMT; the mode
            ' comes from the text prefix, and prefixes other than CASH, INV and CC leave
            ' payment_mode at its default.
            LoadFPSegmentData(f)
            ReDim repjegyek(CollectedPassangers - 1).fizetesek(0)
            repjegyek(CollectedPassangers - 1).fizetesek(0) = New Globals.Payment()
            repjegyek(CollectedPassangers - 1).fizetesek(0).amount = TOTAMT
            If PAYMNT.StartsWith("CASH") Then
                repjegyek(CollectedPassangers - 1).fizetesek(0).payment_mode = FormOfPayment.Cash
            ElseIf PAYMNT.StartsWith("INV") Then
                repjegyek(CollectedPassangers - 1).fizetesek(0).payment_mode = FormOfPayment.BankTransfer
            ElseIf PAYMNT.StartsWith("CC") Then
                repjegyek(CollectedPassangers - 1).fizetesek(0).payment_mode = FormOfPayment.CreditCardCRS
                ' Card text splits on "/": the first part is "CC", a two-character card type and
                ' the number; the second is MMYY, stored as the first day of that month with the
                ' year 2000 plus YY; an optional third part is the approval code.
                split = PAYMNT.Split("/"c)
                repjegyek(CollectedPassangers - 1).fizetesek(0).hitelkartya_tipusa = split(0).Substring(2, 2)
                repjegyek(CollectedPassangers - 1).fizetesek(0).hitelkartya_szama = split(0).Substring(4)
                repjegyek(CollectedPassangers - 1).fizetesek(0).hitelkartya_lejarat = New DateTime(2000 + Integer.Parse(split(1).Substring(2, 2)), Integer.Parse(split(1).Substring(0, 2)), 1)
                If split.Length > 2 Then
                    repjegyek(CollectedPassangers - 1).fizetesek(0).hitelkartya_elfogadokod = split(2)
                End If
            End If
            If debug Then
                Console.WriteLine("Form of payment:" & vbTab & PAYMNT)
                Console.WriteLine("--== End of FP segment ==--" & Environment.NewLine)
            End If
        ElseIf line.StartsWith("G-") Then
            'AMADEUS - SPECIAL REMARKS
        ElseIf line.StartsWith("H-") Then
            'AIR - ITINERARY SEGMENT
            If debug Then Console.WriteLine("--== H- segment found  ==--")
            ' LoadHSegmentData clears every segment field first, so values missing from this line
            ' are empty rather than left over from the previous segment.
            LoadHSegmentData(f)

            ' A line is skipped only when departure, class and airline are all empty, which
            ' happens for VOID segments; OPEN segments have airline and class and are still
            ' counted.
            If Not (DEPDTE = Nothing And CLSSVC = "" And AIRCDE = "") Then
                Segments += 1
                ReDim Preserve utak(Segments - 1)

                utak(Segments - 1) = New Globals.RouteSegment()
                With utak(Segments - 1)
                    .id = Integer.Parse(TTONBR)
                    .honnan = ORIGAIR
                    .hova = DESTAIR
                    .osztaly = CLSSVC
                    .repulesi_ido = FLTDUR
                    .legitarsasag = AIRCDE
                    .indulas = DEPDTE
                    .jaratszam = FLTNBR
                    .poggyasz = BAGALL
                    .repulo_tipusa = EQUIP
                End With

                ' Every ticket shares the same segment list: departure date always comes from the
                ' first segment, utvonal is rebuilt from all segments so far, and mileage
                ' accumulates; celorszag is set only by the first segment marked "X".
                For j As Integer = 0 To AIRPSG - 1
                    If repjegyek(j).celorszag = "" And CType(_STOP, String) = "X" Then
                        repjegyek(j).celorszag = DESTAIR
                    End If
                    repjegyek(j).indulas_datuma = utak(0).indulas
                    repjegyek(j).szegmensek_szama = Segments
                    repjegyek(j).utvonal = Globals.Utak2Str(utak, Segments)
                    repjegyek(j).szegmensek = utak
                    repjegyek(j).megtett_tav += MLTPM
                Next
                If debug Then
                    Console.WriteLine("Tatoo number in PNR:" & vbTab & TTONBR.ToString)
                    Console.WriteLine("Segment number in PNR:" & vbTab & SEGNBR.ToString)
                    Console.WriteLine("Stopover indicator:" & vbTab & CType(_STOP, String))
                    Console.WriteLine("Origin airport code:" & vbTab & ORIGAIR)
                    Console.WriteLine("Origin city:" & vbTab & vbTab & ORIGCTY)
                    Console.WriteLine("Dest. airport code:" & vbTab & DESTAIR)
                    Console.WriteLine("Dest. city:" & vbTab & vbTab & DESTCTY)
                    Console.WriteLine("Route is:" & vbTab & vbTab & repjegyek(0).utvonal)
                    Console.WriteLine("Airline Code:" & vbTab & vbTab & AIRCDE)
                    Console.WriteLine("Flight Number:" & vbTab & vbTab & FLTNBR)
                    Console.WriteLine("Class of service:" & vbTab & CLSSVC)
                    Console.WriteLine("Class of booking:" & vbTab & CLSBKG)
                    Console.WriteLine("Departure:" & vbTab & vbTab & DEPDTE.ToString)
                    Console.WriteLine("Arrival:" & vbTab & vbTab & AIRDTE.ToString)
                    Console.WriteLine("Meal code:" & vbTab & vbTab & MEAL)
                    Console.WriteLine("Number of stops:" & vbTab & NBRSTOP.ToString)
                    Console.WriteLine("Equipment type:" & vbTab & vbTab & EQUIP)
                    Console.WriteLine("Baggage allowance:" & vbTab & BAGALL)
                    Console.WriteLine("Check-In terminal:" & vbTab & CKINTRM)
                    Console.WriteLine("Check-In time:" & vbTab & vbTab & CKINTIM.ToShortTimeString)
                    Console.WriteLine("Electronic ticket:" & vbTab & TKTT)
                    Console.WriteLine("Flight duration:" & vbTab & FLTDUR.TotalMinutes.ToString & " min.")
                    Console.WriteLine("Non-smoking:" & vbTab & vbTab & CType(NONSMOK, String))
                    Console.WriteLine("Geo mileage:" & vbTab & vbTab & MLTPM.ToString & " km")
                    Console.WriteLine("--== End of H- segment ==--" & Environment.NewLine)
                End If
            End If
        ElseIf line.StartsWith("KN-") Then
            'AIR - INTERNATIONAL FARES (EQUIVALENT AMOUNT, NO TAXES)
            If debug Then Console.WriteLine("--== KN segment found  ==--")
            ' Fare values go to every ticket; KN- lines are applied even after a K- line, so
            ' whichever of these lines comes last sets ar and ar_huf.
            LoadKNSegmentData(f)
            For i As Integer = 0 To AIRPSG - 1
                repjegyek(i).valuta = CURRTYP
                repjegyek(i).ar = BASE
                repjegyek(i).ar_huf = EQVAMT
            Next
            If debug Then
                Console.WriteLine("Base fare:" & vbTab & vbTab & BASE.ToString & " " & CURRTYP)
                Console.WriteLine("Equivalent amount:" & vbTab & EQVAMT.ToString & " " & CURCODE)
                Console.WriteLine("Total amount:" & vbTab & vbTab & TOTAMT.ToString & " " & CURRCDE)
                Console.WriteLine("--== End of KN segment ==--" & Environment.NewLine)
            End If
        ElseIf line.StartsWith("K-") Then
            'AIR - INTERNATIONAL FARES (EQUIVALENT AMOUNT INCL. TAXES)
            If f.Length > 1 Then
                If debug Then Console.WriteLine("--== K- segment found  ==--")
                Kfound = True
                LoadKSegmentData(f)
                For i As Integer = 0 To AIRPSG - 1
                    repjegyek(i).valuta = CURRTYP
                    repjegyek(i).ar = BASE
                    repjegyek(i).ar_huf = EQVAMT
                Next
                If debug Then
                    Console.WriteLine("Base fare:" & vbTab & vbTab & BASE.ToString & " " & CURRTYP)
                    Console.WriteLine("Equivalent amount:" & vbTab & EQVAMT.ToString & " " & CURCODE)
                    Console.WriteLine("Total amount:" & vbTab & vbTab & TOTAMT.ToString & " " & CURRCDE)
                    Console.WriteLine("--== End of K- segment ==--" & Environment.NewLine)
                End If
            End If
        ElseIf line.StartsWith("KS-") And Not Kfound Then
            'AIR - INTERNATIONAL FARES (EQUIVALENT AMOUNT ONLY)
            If debug Then Console.WriteLine("--== KS segment found  ==--")
            LoadKSSegmentData(f)
            For i As Integer = 0 To AIRPSG - 1
                repjegyek(i).valuta = CURRTYP
                repjegyek(i).ar = BASE
                repjegyek(i).ar_huf = EQVAMT
            Next
            If debug Then
                Console.WriteLine("Base fare:" & vbTab & vbTab & BASE.ToString & " " & CURRTYP)
                Console.WriteLine("Equivalent amount:" & vbTab & EQVAMT.ToString & " " & CURCODE)
                Console.WriteLine("Total amount:" & vbTab & vbTab & TOTAMT.ToString & " " & CURRCDE)
                Console.WriteLine("--== End of KS segment ==--" & Environment.NewLine)
            End If
        ElseIf (line.StartsWith("KFT") Or line.StartsWith("KNT") Or line.StartsWith("KST")) And Not KFTfound Then
            'AIR - OTHER TAXES
            If debug Then Console.WriteLine("--== " & line.Substring(0, 3) & " segment found  ==--")
            If line.StartsWith("KFT") Then KFTfound = True
            Dim linecnt As Integer = 0
            For i As Integer = 0 To AIRPSG - 1
                repjegyek(i).repteri_illetek = 0
            Next
            For i As Integer = 1 To f.Length - 1
                If f(i).Length > 0 Then
                    LoadTAXData(f(i))
                    For j As Integer = 0 To AIRPSG - 1
                        ' Because linecnt restarts at 0 on each tax line, ReDim Preserve leaves
                        ' exactly as many entries as this line has non-empty tax fields.
                        ReDim Preserve repjegyek(j).taxok(linecnt)
                        repjegyek(j).taxok(linecnt) = New Globals.Tax()
                        repjegyek(j).taxok(linecnt).type = TAXC
                        repjegyek(j).taxok(linecnt).amount = TAXA
                        repjegyek(j).repteri_illetek += TAXA
                    Next
                    linecnt += 1
                    If debug Then Console.WriteLine("Tax collected:" & vbTab & vbTab & TAXC & " " & TAXA.ToString & " " & TCURR)
                End If
            Next
            If debug Then Console.WriteLine("--== End of " & line.Substring(0, 3) & " segment ==--" & Environment.NewLine)
        ElseIf line.StartsWith("L-") Then
            'AIR - FREE TEXT
            If debug Then Console.WriteLine("--== L- segment found  ==--")
            ' Free text is only kept in FREE for debug output and is not copied to any ticket.
            FREE = f(0).Substring(2)
            If debug Then
                Console.WriteLine("Free text:" & vbTab & vbTab & FREE)
                Console.WriteLine("--== End of L- segment ==--" & Environment.NewLine)
            End If
        ElseIf line.StartsWith("M-") Then
            'AIR - FARE ELEMENT INFORMATION
            If debug Then Console.WriteLine("--== M- segment found  ==--")
            ' Gives fare elements to segments in order, skipping segments whose id is 0; with
            ' segment ids 3, 0, 4 and elements a and b, the first segment gets a and the third
            ' gets b. The walk stops when either list runs out.
            LoadMSegmentData(f)
            For j As Integer = 0 To AIRPSG - 1
                Dim idx As Integer = 0
                Dim idx_ As Integer = 0
                If Not IsNothing(repjegyek(j).szegmensek) Then
                    While idx < repjegyek(j).szegmensek.Length And idx_ < FARELEM.Length
                        If repjegyek(j).szegmensek(idx).id > 0 Then
                            repjegyek(j).szegmensek(idx).arazonosito = FARELEM(idx_)
                            idx_ += 1
                        End If
                        idx += 1
                    End While
                End If
            Next

            If debug Then
                Console.Write("Fare element:" & vbTab & vbTab)
                ' Prints all elements but the last with trailing commas, then the last on its own,
                ' which needs FARELEM to have at least one entry.
                For i As Integer = 0 To FARELEM.Length - 2
                    Console.Write(FARELEM(i) & ",")
                Next
                Console.WriteLine(FARELEM(FARELEM.Length - 1))
                Console.WriteLine("--== End of M- segment ==--" & Environment.NewLine)
            End If
        ElseIf line.StartsWith("I-GRP") Then
            'AIR - PASSANGER INFORMATION
            If debug Then Console.WriteLine("--== I-GRP segment found  ==--")
            ' Characters 5-6 of the first field are the group number, which must fit a Byte, and
            ' the rest is the group name; this does not count as a passenger.
            GRPNBR = Byte.Parse(f(0).Substring(5, 2))
            GRPNME = f(0).Substring(7)
            If debug Then
                Console.WriteLine("Group name:" & vbTab & vbTab & GRPNME & "(" & GRPNBR.ToString & ")")
                Console.WriteLine("--== End of I-GRP segment ==--" & Environment.NewLine)
            End If
        ElseIf line.StartsWith("I-") Then
            'AIR - PASSANGER INFORMATION
            If debug Then Console.WriteLine("--== I- segment found  ==--")
            ' The passenger text starts at character 2 of the second field; a type in parentheses,
            ' as in "01NAME/GIVEN(CHD)", gives name "NAME/GIVEN" and type CHD, and without
            ' parentheses the type defaults to ADT. A "(" at position 0 counts as no type.
            If f(1).IndexOf("(") > 0 And f(1).IndexOf(")") > 0 Then
                PSGRNME = Globals.NormalizePassangerName(f(1).Substring(2, f(1).IndexOf("(") - 2).Trim)
                PSGRID = (f(1).Substring(f(1).IndexOf("(") + 1, f(1).IndexOf(")") - f(1).IndexOf("(") - 1)).Trim
            Else
                PSGRNME = Globals.NormalizePassangerName(f(1).Substring(2).Trim)
                PSGRID = "ADT"
            End If

            ' Fills the next free ticket and then advances the counter, so I- lines must not
            ' outnumber AIRPSG and must come before the FM, FO, FP, SSR and T- lines that refer to
            ' that passenger.
            repjegyek(CollectedPassangers).utas_neve = PSGRNME
            ' Only ADT, CHD and INF are mapped; any other code in the parentheses becomes Unknown.
            Select Case PSGRID
                Case "ADT"
                    repjegyek(CollectedPassangers).utas_tipusa = PassangerType.Adult
                Case "CHD"
                    repjegyek(CollectedPassangers).utas_tipusa = PassangerType.Child
                Case "INF"
                    repjegyek(CollectedPassangers).utas_tipusa = PassangerType.Infant
                Case Else
                    repjegyek(CollectedPassangers).utas_tipusa = PassangerType.Unknown
            End Select
            CollectedPassangers += 1
            If debug Then
                Console.WriteLine("Passanger name:" & vbTab & vbTab & "(" & PSGRID & ") " & PSGRNME)
                Console.WriteLine("--== End of I- segment ==--" & Environment.NewLine)
            End If
        ElseIf line.StartsWith("RFD") Then
            'AMADEUS REFUND INFORMATION
            If debug Then Console.WriteLine("--== RFD segment found  ==--")
            ' For refunds, every ticket's ar becomes the fare used and repteri_illetek the
            ' refunded tax, overwriting values from K-type and tax lines.
            LoadRFDSegmentData(f)
            For i As Integer = 0 To AIRPSG - 1
                repjegyek(i).ar = FUSED
                repjegyek(i).repteri_illetek = TAXRFD
            Next
            If debug Then
                Console.WriteLine("Data source identifier:" & vbTab & CType(DSOURCE, String))
                Console.WriteLine("Itinerary type:" & vbTab & CType(ITNTYP, String))
                Console.WriteLine("Currency type:" & vbTab & vbTab & CURRTYP)
                Console.WriteLine("Fare paid:" & vbTab & vbTab & FPAID.ToString)
                Console.WriteLine("Fare used:" & vbTab & vbTab & FUSED.ToString)
                Console.WriteLine("Fare refund:" & vbTab & vbTab & FRFD.ToString)
                Console.WriteLine("Net refund id:" & vbTab & vbTab & NRFD_ID)
                Console.WriteLine("Net refund:" & vbTab & vbTab & NRFD.ToString)
                Console.WriteLine("Cancellation Fee:" & vbTab & CXFEE.ToString)
                Console.WriteLine("Cancellation Fee Comm.:" & vbTab & CXFEECOM.ToString)
                Console.WriteLine("Miscellaenous Fee:" & vbTab & MSFEE.ToString)
                Console.WriteLine("Tax code:" & vbTab & vbTab & TAXCDE)
                Console.WriteLine("Tax refund:" & vbTab & vbTab & TAXRFD.ToString)
                Console.WriteLine("Refund total:" & vbTab & vbTab & TOTRFD.ToString)
                Console.WriteLine("--== End of RFD segment ==--" & Environment.NewLine)
            End If
        ElseIf line.StartsWith("KRF") Then
            'AIR - OTHER TAXES (REISSUE)
            If debug Then Console.WriteLine("--== KRF segment found  ==--")
            ' Builds the tax list like the KFT branch, restarting at index 0 so earlier taxes are
            ' replaced, but leaves repteri_illetek unchanged.
            Dim taxnum As Integer = 0
            For i As Integer = 1 To f.Length - 1
                If f(i).Length > 0 Then
                    LoadKRFSegmentData(f(i))

                    For j As Integer = 0 To AIRPSG - 1
                        ReDim Preserve repjegyek(j).taxok(taxnum)
                        repjegyek(j).taxok(taxnum) = New Globals.Tax()
                        repjegyek(j).taxok(taxnum).type = KRF_TAXC
                        repjegyek(j).taxok(taxnum).amount = CDbl(KRF_TAXA)
                    Next

                    taxnum += 1
                    If debug Then Console.WriteLine("Tax collected:" & vbTab & vbTab & KRF_TAXC & " " & KRF_TAXA.ToString & " " & KRF_TCURRAC)
                End If
            Next
            If debug Then Console.WriteLine("--== End of KRF segment ==--" & Environment.NewLine)
        ElseIf line.StartsWith("SSR") Then
            'AIR - SPECIAL SERVICE REQUEST
            If debug Then Console.WriteLine("--== SSR segment found  ==--")
            ' Appends the request text to the current passenger's megjegyzes, separated by new
            ' lines; filtered or empty text is skipped.
            LoadSSRSegmentData(f)
            If SSR.Length > 0 Then
                If repjegyek(CollectedPassangers - 1).megjegyzes = "" Then
                    repjegyek(CollectedPassangers - 1).megjegyzes = SSR
                Else
                    repjegyek(CollectedPassangers - 1).megjegyzes += Environment.NewLine & SSR
                End If
            End If
            If debug Then
                Console.WriteLine("SSR type:" & vbTab & vbTab & SSRTYPE)
                Console.WriteLine("Airline code:" & vbTab & vbTab & SSR_AIRCDE)
                Console.WriteLine("SSR:" & vbTab & vbTab & vbTab & SSR)
                Console.WriteLine("--== End of T- segment ==--" & Environment.NewLine)
            End If
        ElseIf line.StartsWith("T-") Then
            'AIR - AIR TICKET SEGMENT
            If f.Length > 0 Then
                If debug Then Console.WriteLine("--== T- segment found  ==--")
                LoadTSegmentData(f)
                ' The letters E, K, U and P in the ticket type mark an electronic ticket; a type
                ' reset by a short line matches none of them, giving False.
                With repjegyek(CollectedPassangers - 1)
                    .elektronikus_jegy = ("EKUP".IndexOf(TKTTYPE) >= 0)
                    .repjegy_szama = TKTNBR
                    .csatlakozo_szamveg = DIGIT
                End With
                If debug Then
                    Console.WriteLine("Ticket type:" & vbTab & vbTab & CType(TKTTYPE, String))
                    Console.WriteLine("Airline code:" & vbTab & vbTab & NUMAIR)
                    Console.WriteLine("Ticket Number:" & vbTab & vbTab & TKTNBR)
                    Console.WriteLine("Conjunction number:" & vbTab & DIGIT)
                    Console.WriteLine("--== End of T- segment ==--" & Environment.NewLine)
                End If
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Splits the first field on spaces: token 1 is the request type and token 2 the airline. The
    ''' text is everything after the first four characters, trimmed, and it is blanked only for the
    ''' pairs OTHS with 1A and ADTK with 1A.
    ''' </summary>
    Private Sub LoadSSRSegmentData(ByVal fields() As String)
        split = fields(0).Split(" "c)
        SSRTYPE = split(1).Trim
        SSR_AIRCDE = split(2).Trim
        If (SSRTYPE <> "OTHS" Or SSR_AIRCDE <> "1A") And (SSRTYPE <> "ADTK" Or SSR_AIRCDE <> "1A") Then
            SSR = fields(0).Substring(4).Trim
        Else : SSR = ""
        End If
    End Sub

    ''' <summary>
    ''' Removes everything from the first "*" to the last one, both included, so "FM*M*5" becomes
    ''' "*M*5" and then "5", which the FM handler converts to a number.
    ''' </summary>
    Private Sub LoadFMSegmentData(ByVal fields() As String)
        FARECOM = fields(0).Substring(2)
        If FARECOM.IndexOf("*") > -1 Then
            FARECOM = FARECOM.Remove(FARECOM.IndexOf("*"), FARECOM.LastIndexOf("*") - FARECOM.IndexOf("*") + 1)
        End If
    End Sub

    Private Sub LoadFOSegmentData(ByVal fields() As String)
        ORIGEXCH = fields(0).Substring(2)
    End Sub

    ''' <summary>
    ''' Stores the text after "FP" trimmed, so the prefix checks in ParseLine see CASH, INV or CC at
    ''' the start.
    ''' </summary>
    Private Sub LoadFPSegmentData(ByVal fields() As String)
        PAYMNT = fields(0).Substring(2).Trim
    End Sub

    ''' <summary>
    ''' Fills the segment fields from one H- line. Fields 0-5 are required: tattoo number, segment
    ''' number with stop flag and origin airport, origin city, destination airport and city, then a
    ''' fixed-column flight field. Later groups are read only when the line has enough fields. Years
    ''' come from PNRDTE and move forward when the date falls before rogzites_datuma.
    ''' </summary>
    Private Sub LoadHSegmentData(ByVal fields() As String)
        Dim Indulas As Integer
        Dim Arkezes As Integer
        Dim m, h, ev As Integer
        Dim ampm As Char
        'Init all fields
        TTONBR = 0
        SEGNBR = 0
        _STOP = vbNullChar
        ORIGAIR = ""
        ORIGCTY = ""
        DESTAIR = ""
        DESTCTY = ""
        AIRCDE = ""
        FLTNBR = ""
        CLSSVC = ""
        CLSBKG = ""
        DEPDTE = Nothing
        AIRDTE = Nothing
        MEAL = ""
        NBRSTOP = Nothing
        EQUIP = ""
        BAGALL = ""
        CKINTRM = ""
        CKINTIM = Nothing
        TKTT = ""
        FLTDUR = Nothing
        NONSMOK = vbNullChar
        MLTPM = 0

        ' The first field still carries "H-", hence the offset of 2; field 1 packs a three-digit
        ' segment number, the stop flag at character 3 and the origin airport after it.
        TTONBR = Integer.Parse(fields(0).Substring(2))
        SEGNBR = Integer.Parse(fields(1).Substring(0, 3))
        _STOP = fields(1)(3)
        ORIGAIR = fields(1).Substring(4).Trim
        ORIGCTY = fields(2).Trim
        DESTAIR = fields(3).Trim
        DESTCTY = fields(4).Trim
        ' A literal VOID flight field leaves airline, class and dates empty, which makes ParseLine
        ' skip the segment.
        If fields(5) <> "VOID" Then
            AIRCDE = fields(5).Substring(0, 6).Trim
            FLTNBR = fields(5).Substring(6, 5).Trim
            CLSSVC = fields(5).Substring(11, 2).Trim
            CLSBKG = fields(5).Substring(13, 2).Trim
            ' OPEN segments keep airline and class but no dates, so DEPDTE stays Nothing.
            If fields(5).IndexOf("OPEN") = -1 Then
                ' Fixed columns of field 5: airline 0-5, flight 6-10, class of service 11-12,
                ' booking class 13-14, day 15-16, month name 17-19, departure hour 20-21 and
                ' minute 22-23, AM/PM flag 24. A "P" adds 12 to the hour, so 02 with P gives 14;
                ' hour 12 counts as 0 first, so 12 with P gives 12 and 12 with A gives 0.
                ampm = fields(5)(24)
                Select Case ampm
                    Case "P"c
                        Indulas = Integer.Parse(fields(5).Substring(20, 2)) Mod 12 + 12
                    Case "A"c
                        Indulas = Integer.Parse(fields(5).Substring(20, 2)) Mod 12
                    Case Else
                        Indulas = Integer.Parse(fields(5).Substring(20, 2))
                End Select
                ' The day and month have no year, so the PNR year is used and raised by one when
                ' the month and day fall before rogzites_datuma; a departure in month 2 against
                ' rogzites_datuma in month 11 lands in the next year.
                ev = PNRDTE.Year
                ' A month text not found in months gives 0 here, which makes the Date constructor
                ' throw.
                h = Array.IndexOf(months, fields(5).Substring(17, 3)) + 1
                m = Integer.Parse(fields(5).Substring(15, 2))
                Arkezes = Integer.Parse(fields(5).Substring(22, 2))

                If repjegyek.Length > 0 Then
                    If h < repjegyek(0).rogzites_datuma.Month Or (h = repjegyek(0).rogzites_datuma.Month And m < repjegyek(0).rogzites_datuma.Day) Then
                        ev += 1
                    End If
                End If

                ' Indulas holds the hour and Arkezes the minute at this point, despite their
                ' names.
                DEPDTE = New Date(ev, h, m, Indulas, Arkezes, 0)

                ' Arrival uses the next fixed columns: hour 25-26, minute 27-28, AM/PM flag 29,
                ' day 30-31 and month name 32-34, with the same hour and year rules as departure.
                ampm = fields(5)(29)
                Select Case ampm
                    Case "P"c
                        Indulas = Integer.Parse(fields(5).Substring(25, 2)) Mod 12 + 12
                    Case "A"c
                        Indulas = Integer.Parse(fields(5).Substring(25, 2)) Mod 12
                    Case Else
                        Indulas = Integer.Parse(fields(5).Substring(25, 2))
                End Select
                ev = PNRDTE.Year
                h = Array.IndexOf(months, fields(5).Substring(32, 3)) + 1
                m = Integer.Parse(fields(5).Substring(30, 2))
                Arkezes = Integer.Parse(fields(5).Substring(27, 2))

                If repjegyek.Length > 0 Then
                    If h < repjegyek(0).rogzites_datuma.Month Or (h = repjegyek(0).rogzites_datuma.Month And m < repjegyek(0).rogzites_datuma.Day) Then
                        ev += 1
                    End If
                End If

                AIRDTE = New Date(ev, h, m, Indulas, Arkezes, 0)
            End If
            ' Meal, stops and equipment are read only when the line has more than 10 fields.
            If fields.Length > 10 Then
                MEAL = fields(8).Trim
                Try
                    ' A non-numeric stop count leaves NBRSTOP at 0 instead of failing the whole
                    ' line.
                    NBRSTOP = Byte.Parse(fields(9))
                Catch ex As FormatException
                End Try
                EQUIP = fields(10)
                ' Fields 13-17 (baggage, check-in terminal and time, ticket type, duration) need
                ' more than 17 fields; the check-in time uses HHMM plus an A/P flag at character 4
                ' and is placed on the departure day.
                If fields.Length > 17 Then
                    BAGALL = fields(13).Trim
                    CKINTRM = fields(14).Trim
                    If fields(15).Length >= 5 Then
                        ampm = fields(15)(4)
                        Select Case ampm
                            Case "P"c
                                Indulas = Integer.Parse(fields(15).Substring(0, 2)) Mod 12 + 12
                            Case "A"c
                                Indulas = Integer.Parse(fields(15).Substring(0, 2)) Mod 12
                            Case Else
                                Indulas = Integer.Parse(fields(15).Substring(0, 2))
                        End Select
                        CKINTIM = New Date(DEPDTE.Year, DEPDTE.Month, DEPDTE.Day, Indulas, Integer.Parse(fields(15).Substring(2, 2)), 0)
                    End If
                    TKTT = fields(16)
                    If fields(17).Length >= 4 Then
                        ' Duration is HHMM, so "0215" gives 2 hours 15 minutes; shorter text
                        ' leaves FLTDUR at zero.
                        FLTDUR = New TimeSpan(Integer.Parse(fields(17).Substring(0, 2)), Integer.Parse(fields(17).Substring(2, 2)), 0)
                    End If
                    ' Non-smoking flag and mileage need more than 19 fields; without them MLTPM
                    ' stays 0 and adds nothing to megtett_tav.
                    If fields.Length > 19 Then
                        NONSMOK = fields(18)(0)
                        MLTPM = Integer.Parse(fields(19))
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The currency sits at characters 3-5 of the first field and the base amount follows. An empty
    ''' second field leaves CURCODE and EQVAMT with their previous values, and field 12 must exist,
    ''' holding the total currency and amount.
    ''' </summary>
    Private Sub LoadKSegmentData(ByVal fields() As String)
        CURRTYP = fields(0).Substring(3, 3)
        BASE = CDbl(CaltaVik.Globals.String2Decimal(fields(0).Substring(6).Trim))
        If fields(1).Length > 0 Then
            CURCODE = fields(1).Substring(0, 3)
            EQVAMT = CDbl(CaltaVik.Globals.String2Decimal(fields(1).Substring(3)))
        End If
        CURRCDE = fields(12).Substring(0, 3)
        TOTAMT = CDbl(CaltaVik.Globals.String2Decimal(fields(12).Substring(3)))
    End Sub

    ''' <summary>
    ''' Same layout as K-, shifted by one character for the three-letter "KN-" prefix.
    ''' </summary>
    Private Sub LoadKNSegmentData(ByVal fields() As String)
        CURRTYP = fields(0).Substring(4, 3)
        BASE = CDbl(CaltaVik.Globals.String2Decimal(fields(0).Substring(7).Trim))
        If fields(1).Length > 0 Then
            CURCODE = fields(1).Substring(0, 3)
            EQVAMT = CDbl(CaltaVik.Globals.String2Decimal(fields(1).Substring(3)))
        End If
        CURRCDE = fields(12).Substring(0, 3)
        TOTAMT = CDbl(CaltaVik.Globals.String2Decimal(fields(12).Substring(3)))
    End Sub

    ''' <summary>
    ''' Reads one fixed-width tax entry: indicator at 0, currency 1-3, amount 4-12, code 13-15 and
    ''' nature 16-17, so each entry needs at least 18 characters.
    ''' </summary>
    Private Sub LoadKRFSegmentData(ByVal field As String)
        'KRF - OTHER TAXES (REISSUE)
        KRF_OTAXI = field(0)
        KRF_TCURRAC = field.Substring(1, 3)
        KRF_TAXA = CStr(CaltaVik.Globals.String2Decimal(field.Substring(4, 9)))
        KRF_TAXC = field.Substring(13, 3).Trim
        KRF_TAXN = field.Substring(16, 2).Trim
    End Sub

    ''' <summary>
    ''' Same layout as KN-; ParseLine only calls it before any K- line has been accepted.
    ''' </summary>
    Private Sub LoadKSSegmentData(ByVal fields() As String)
        CURRTYP = fields(0).Substring(4, 3)
        BASE = CDbl(CaltaVik.Globals.String2Decimal(fields(0).Substring(7).Trim))
        If fields(1).Length > 0 Then
            CURCODE = fields(1).Substring(0, 3)
            EQVAMT = CDbl(CaltaVik.Globals.String2Decimal(fields(1).Substring(3)))
        End If
        CURRCDE = fields(12).Substring(0, 3)
        TOTAMT = CDbl(CaltaVik.Globals.String2Decimal(fields(12).Substring(3)))
    End Sub

    ''' <summary>
    ''' Uses the same fixed-width tax layout as the reissue entries but keeps TAXA as a number for
    ''' summing into repteri_illetek.
    ''' </summary>
    Private Sub LoadTAXData(ByVal field As String)
        OTAXI = field(0)
        TCURR = field.Substring(1, 3)
        TAXA = CDbl(CaltaVik.Globals.String2Decimal(field.Substring(4, 9)))
        TAXC = field.Substring(13, 3).Trim
        TAXN = field.Substring(16, 2).Trim
    End Sub

    ''' <summary>
    ''' The first element loses its "M-" prefix, and every element is trimmed, so FARELEM has one
    ''' entry per semicolon field.
    ''' </summary>
    Private Sub LoadMSegmentData(ByVal fields() As String)
        ReDim FARELEM(fields.Length - 1)
        FARELEM(0) = fields(0).Substring(2).Trim
        For i As Integer = 1 To fields.Length - 1
            FARELEM(i) = fields(i).Trim
        Next
    End Sub

    ''' <summary>
    ''' Reads refund values by position from fields 0-12; field 11 holds a two-character tax code
    ''' followed by the amount and is used only when longer than two characters, otherwise the
    ''' earlier TAXCDE and TAXRFD remain.
    ''' </summary>
    Private Sub LoadRFDSegmentData(ByVal fields() As String)
        DSOURCE = fields(0).Substring(3, 1)
        ITNTYP = fields(2)
        CURRTYP = fields(3).Substring(0, 3)
        FPAID = CDbl(CaltaVik.Globals.String2Decimal(fields(3).Substring(3)))
        FUSED = CDbl(CaltaVik.Globals.String2Decimal(fields(4)))
        FRFD = CDbl(CaltaVik.Globals.String2Decimal(fields(5)))
        NRFD_ID = fields(6)
        NRFD = CDbl(CaltaVik.Globals.String2Decimal(fields(7)))
        CXFEE = CDbl(CaltaVik.Globals.String2Decimal(fields(8)))
        CXFEECOM = CDbl(CaltaVik.Globals.String2Decimal(fields(9)))
        MSFEE = CDbl(CaltaVik.Globals.String2Decimal(fields(10)))
        If fields(11).Length > 2 Then
            TAXCDE = fields(11).Substring(0, 2)
            TAXRFD = CDbl(CaltaVik.Globals.String2Decimal(fields(11).Substring(2)))
        End If
        TOTRFD = CDbl(CaltaVik.Globals.String2Decimal(fields(12)))
    End Sub

    ''' <summary>
    ''' Splits on "-": the second part is the type character followed by the numeric airline code,
    ''' the third starts with the ten-digit ticket number, and an optional fourth is the conjunction
    ''' suffix; "T-K125-1234567890-91" gives K, 125, 1234567890 and 91. Fewer than three parts leave
    ''' all four values empty.
    ''' </summary>
    Private Sub LoadTSegmentData(ByVal fields() As String)
        TKTTYPE = Nothing
        NUMAIR = ""
        TKTNBR = ""
        DIGIT = ""
        split = fields(0).Split("-"c)
        If split.Length >= 3 Then
            TKTTYPE = split(1).Chars(0)
            NUMAIR = split(1).Substring(1)
            TKTNBR = split(2).Substring(0, 10)
            If split.Length > 3 Then
                DIGIT = split(3)
            Else : DIGIT = ""
            End If
        End If
    End Sub
End Class
