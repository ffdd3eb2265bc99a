' Turns one fixed-column MIR text file into Ticket objects stored in the inherited repjegyek
' array. The constructor loads every line of the file into filebuffer. StartParse then asks
' ReadNextBlock for each section by its prefix (the T51G header, then A01, A02, A04, A07 and so
' on), and each request copies the first matching blank-line-separated block into the shared lines
' array. Header values are parsed into the T50 fields and copied onto one Ticket per passenger.
' Later sections add passenger, segment, fare, tax, exchange, payment and invoice data to those
' same tickets. A missing required section sets error_message and makes StartParse return Nothing.
Imports System.Collections.ArrayList
Imports System.Console
Imports System.IO
Imports CaltaVik


Public Class GalileoParser
    Inherits TicketParser

    ''' <summary>
    ''' Every line of the file in read order, blank lines included; ReadNextBlock relies on the
    ''' blank lines to separate blocks.
    ''' </summary>
    Private filebuffer As ArrayList = New ArrayList
    ''' <summary>
    ''' Holds the most recently found block, one line per slot from index 0. ReadFileIntoBuffer
    ''' sizes it to the file's line count plus one, so any block fits. Slots past the current block
    ''' keep lines from earlier blocks, so readers must stay below linenum.
    ''' </summary>
    Private lines() As String

    Private T50ISS As String 'Jegykiadó légitársaság kódja
    Private T50CRE As DateTime 'Foglalás létrehozásának ideje
    Private T50FAR As Double 'Jegyár
    Private T50DML As Integer 'Tizedes elválasztó
    Private T50PGN As Integer 'Repjegyek száma 
    ''' <summary>
    ''' Number of route segments, read from the header; it sizes segs and bounds the A04 loop.
    ''' </summary>
    Private T50WLN As Integer
    ''' <summary>
    ''' Read only for MIR types other than V and R; a nonzero value makes each ticket's
    ''' arres_szazalekban zero.
    ''' </summary>
    Private T50COM As Integer
    ''' <summary>
    ''' Four characters divided by 100, so a field of 1250 gives 12.5.
    ''' </summary>
    Private T50RTE As Double
    Private T50IN2 As Char 'manuális árazás jelző
    Private T50IN3 As Char 'automatikus árazás jelző
    Private T50IN5 As Char 'stp kiállítás
    Private T50IN6 As Byte 'E-jegy jelző (5->elektronikus jegy)
    ''' <summary>
    ''' 'Y' marks an exchange MIR: it overrides T50IN12 when mir_tipus is chosen, and it makes
    ''' section A10 required.
    ''' </summary>
    Private T50IN7 As Char
    Private T50IN8 As Char 'kézi beírás jelző
    ''' <summary>
    ''' 'V' ends parsing right after A02, and 'R' skips the A07 prices and makes A23 required.
    ''' </summary>
    Private T50IN12 As Char 'MIR típusa
    Private T50NMC As Integer 'Tranzakció száma
    Private T50ITC As String 'Tour kód
    Private T50RCL As String 'Rendszer foglalási kód
    Private T50BPC As String 'Foglaló iroda PCC
    Private T50TPC As String 'Jegykiállító iroda PCC
    Private T50AGS As String 'Foglaló ügynök
    Private T50SIN As String 'Jegykiadó ügynök

    Private A01CPI As String 'Csoport neve

    Private A02NME As String 'Utas neve
    Private A02TKT As String 'Repjegyszám
    Private A02FIN As String 'légitársasági tranzakció azonosító
    Private A02PIC As String 'Utas típusa
    Private A02NBK As Byte 'Hány db ezen nevű jegy van, ugy hogy tobbet egyszerre kiadtak

    Private A04DTE As String 'Repülés dátuma
    Private A04TME As String 'Repülés ideje
    Private A04AIR As String 'Légitársaság
    Private A04FLT As String 'Járat száma

    Private A07TT1 As Double 'Tax/illeték 1 összege
    Private A07TT2 As Double 'Tax/illeték 2 összege
    Private A07TT3 As Double 'Tax/illeték 3 összege

    ''' <summary>
    ''' Eight-character field from an A08 line; together with A08TDGC it forms a segment's
    ''' arazonosito.
    ''' </summary>
    Private A08FBC As String
    Private A08TDGC As String 'Szellemérték kód

    '*******************ELECTRONIC MISC INFO**************************
    Private A10TYP As Char 'Csere jegy típusa
    Private A10TIT As String 'Csere jegy R-jegye
    Private A10OTF As Decimal 'Csere jegy ára

    '*******************Payments****************************
    Private A11TYP As String 'Fizetés módja
    Private A11AMT As Double 'Fizetett összeg
    Private A11CCC As String 'Hitelkártya typusa
    Private A11CCN As String 'Hitelkártya száma
    Private A11EXP As String 'Hitelkrártya lejárata
    Private A11APP As String 'Hitelkártya elfogadó kódja

    '********************Billing Address****************************
    Private A12BUD As String
    '********************INV DATA****************************
    Private A13ADT As String
    Private A13DTA As String

    '********************ROUTE RMK****************************
    Private A14RMK As String

    '*******************INVOICE ADD DATA**************************
    Private A23CRR As String
    ''' <summary>
    ''' In the refund branch, PF, CAU and CSAU are summed into the ticket price, RAA becomes the
    ''' airport tax and RAC the currency.
    ''' </summary>
    Private A23PFA As String
    Private A23CAU As String
    Private A23CSAU As String
    Private A23RAA As String
    Private A23RAC As String

    ''' <summary>
    ''' Loads the whole file at construction, so a missing or unreadable file fails here, before
    ''' StartParse runs.
    ''' </summary>
    Public Sub New(ByVal _fn As String)
        filename = _fn
        ReadFileIntoBuffer(_fn)
    End Sub

    ''' <summary>
    ''' Finds the first block whose first line starts with id, copies it into lines and sets linenum
    ''' to its line count. A block is a run of non-empty lines. The enumerator is created fresh on
    ''' each call, so every search restarts at the top of the file. Section order in the file
    ''' therefore does not matter, and a repeated prefix always yields its first block. Returns
    ''' False when the file ends before a match.
    ''' </summary>
    Private Function ReadNextBlock(ByVal id As String, ByRef lines() As String, ByRef linenum As Integer) As Boolean
        Dim lines_enum As IEnumerator = filebuffer.GetEnumerator
        Dim actline As String = ""

        Do
            ' Reset for each block, so a block that does not match is overwritten from slot 0 and
            ' lines(0) names the newly read block for the loop test.
            linenum = 0
            'ures sorokrol atlepunk

            While actline.Length = 0 AndAlso lines_enum.MoveNext
                actline = lines_enum.Current
            End While


            'ameddig nem uresek a sorok vagyis van meg beolvasni valo
            While actline.Length > 0
                lines(linenum) = actline
                linenum = linenum + 1
                ' An empty string ends the block both at a blank line and at end of file.
                actline = If(lines_enum.MoveNext, lines_enum.Current, "")
            End While

            ' No lines were read, so the file is used up without a match.
            If linenum = 0 Then Exit Do
        Loop Until Not IsNothing(lines(0)) AndAlso lines(0).StartsWith(id)

        Return linenum > 0
    End Function

    ''' <summary>
    ''' Reads the file line by line into filebuffer while counting lines; FileMode.Open throws if
    ''' the file does not exist.
    ''' </summary>
    Private Sub ReadFileIntoBuffer(ByVal fn As String)
        Dim TicketFile As New FileStream(fn, FileMode.Open)
        Dim SR As StreamReader = New StreamReader(TicketFile)
        Dim sor As Integer = 0
        Dim line As String

        filebuffer.Clear()
        line = SR.ReadLine

        While Not IsNothing(line)
            filebuffer.Add(line)
            line = SR.ReadLine
            sor += 1
        End While

        ' Gives lines sor + 1 slots, enough for a block as long as the whole file.
        ReDim lines(sor)
        SR.Close()
        TicketFile.Close()
    End Sub

    
    ''' <summary>
    ''' Builds T50PGN tickets and returns repjegyek. Returns Nothing with error_message set when
    ''' T51G, A02, A07 (non-void), A10 (exchange) or A23 (refund) is missing. Sections are handled
    ''' in a fixed order because later ones depend on earlier results: A02 sets the mir_azonosito
    ''' that A07, A08 and A27 lines are matched against, and A04 builds the segs that A08 updates.
    ''' </summary>
    Public Overrides Function StartParse() As Ticket()
        Dim ix, k, i, j As Integer
        akt_repjegy = 0
        If debug Then WriteLine("Parsing " & filename)
        Dim linenum As Integer = 0

        Dim tmpstr As String
        ' This initial size is replaced once T50WLN is known.
        Dim segs() As RouteSegment = New RouteSegment(10) {}
        Dim linebuffer As String
        Dim str2, str, str3, str5 As String
        Dim venytmp As String
        Dim misrc As String
        Dim jegyar As Double

        If Not ReadNextBlock("T51G", lines, linenum) Then
            error_message = "Init block not found"
            Return Nothing
        End If
        ' Day comes from columns 20-21, and the month is the 1-based position in months of the
        ' three letters at column 22. The year is 2000 plus columns 25-26, and hour and minute
        ' come from columns 27-30.
        T50CRE = New DateTime(2000 + Integer.Parse(lines(0).Substring(25, 2)), Array.IndexOf(months, lines(0).Substring(22, 3)) + 1, Integer.Parse(lines(0).Substring(20, 2)), Integer.Parse(lines(0).Substring(27, 2)), Integer.Parse(lines(0).Substring(29, 2)), 0)
        T50ISS = lines(0).Substring(32, 2)
        T50DML = str2int32(lines(2).Substring(15, 1))
        tmpstr = lines(2).Substring(3, 12)
        ' T50DML is the number of implied decimal digits, not a separator character. With DML 2,
        ' "000000012345" becomes "0000000123.45", which str2dbl reads with the en-US culture
        ' whatever culture the program runs with.
        tmpstr = tmpstr.Insert(tmpstr.Length - T50DML, ".")
        T50FAR = str2dbl(tmpstr)
        T50PGN = Integer.Parse(lines(4).Substring(6, 3))
        T50WLN = Integer.Parse(lines(4).Substring(12, 3))

        T50IN2 = CType(lines(3).Substring(1, 1), Char)
        T50IN3 = CType(lines(3).Substring(2, 1), Char)
        T50IN5 = CType(lines(3).Substring(4, 1), Char)
        T50IN6 = Byte.Parse(lines(3).Substring(5, 1))
        T50IN7 = CType(lines(3).Substring(6, 1), Char)
        T50IN8 = CType(lines(3).Substring(7, 1), Char)
        T50IN12 = CType(lines(3).Substring(11, 1), Char)

        ' Void and refund MIRs do not read the commission fields, which leaves both at zero.
        If Not T50IN12.Equals("V"c) And Not T50IN12.Equals("R"c) Then
            T50COM = str2int32(lines(2).Substring(69, 8))
            T50RTE = str2dbl(lines(2).Substring(77, 4).Trim()) / 100
        Else
            T50COM = 0
            T50RTE = 0
        End If
        T50NMC = CType(lines(1).Substring(60, 3).Trim(), Integer)
        T50ITC = lines(2).Substring(81, 15).Trim()
        T50RCL = lines(1).Substring(17, 6).Trim()
        T50BPC = lines(1).Substring(0, 4).Trim()
        T50TPC = lines(1).Substring(4, 4).Trim()
        T50AGS = lines(1).Substring(32, 6).Trim()
        T50SIN = lines(1).Substring(39, 2).Trim()

        ' Grows the inherited array by T50PGN slots after akt_repjegy, which is 0 here, so PGN 3
        ' gives slots 0 to 2.
        ReDim Preserve repjegyek(akt_repjegy + T50PGN - 1)

        ' One slot per segment; all tickets will later share this one array.
        ReDim segs(T50WLN - 1)

        ' Copies the same header values onto every ticket of this file.
        For i = akt_repjegy To UBound(repjegyek)
            repjegyek(i) = New Ticket(TicketEnums.SupportedTickets.Galileo)
            repjegyek(i).filename = New FileInfo(filename).Name
            repjegyek(i).crs_code = 1
            repjegyek(i).szegmensek_szama = T50WLN
            repjegyek(i).legitars_kodjaCRS = T50ISS
            repjegyek(i).rogzites_datuma = T50CRE
            ' The rate is used only when there is no commission amount.
            If T50COM = 0 Then repjegyek(i).arres_szazalekban = T50RTE Else repjegyek(i).arres_szazalekban = 0
            ' The exchange flag takes precedence over the T50IN12 type letter.
            If T50IN7.Equals("Y"c) Then
                repjegyek(i).mir_tipus = TicketEnums.MIRType.Exchange
            Else
                Select Case T50IN12
                    Case "A"c : repjegyek(i).mir_tipus = TicketEnums.MIRType.NonAccountingMir
                    Case "H"c : repjegyek(i).mir_tipus = TicketEnums.MIRType.RegularMir
                    Case "R"c : repjegyek(i).mir_tipus = TicketEnums.MIRType.Refund
                    Case "S"c : repjegyek(i).mir_tipus = TicketEnums.MIRType.Spoiled
                    Case "V"c : repjegyek(i).mir_tipus = TicketEnums.MIRType.Void
                    Case "X"c : repjegyek(i).mir_tipus = TicketEnums.MIRType.DualMir
                    Case "U"c : repjegyek(i).mir_tipus = TicketEnums.MIRType.Unvoid
                    Case "C"c : repjegyek(i).mir_tipus = TicketEnums.MIRType.CancelledRefund
                    Case Else
                        repjegyek(i).mir_tipus = TicketEnums.MIRType.Unknown
                End Select
            End If
            repjegyek(i).tranzakcio_szam = CType(T50NMC, String)

            repjegyek(i).tour_code = T50ITC
            repjegyek(i).foglalas_kodja = T50RCL
            If T50IN6 = 5 Then
                repjegyek(i).elektronikus_jegy = True
            Else
                repjegyek(i).elektronikus_jegy = False
            End If
            repjegyek(i).foglalo_iroda_pcc = T50BPC
            repjegyek(i).jegykiallito_iroda_pcc = T50TPC
            repjegyek(i).foglalo_ugynok = T50AGS
            repjegyek(i).jegykiallito_ugynok = T50SIN
            repjegyek(i).manualis_arazas = If(T50IN2 = "Y"c, True, False)
            repjegyek(i).automatikus_arazas = If(T50IN3 = "Y"c, True, False)
            repjegyek(i).stp_kiallitas = If(T50IN5 = "Y"c, True, False)
        Next

        ' Optional group name, the text after the three-character prefix, copied to every ticket.
        If ReadNextBlock("A01", lines, linenum) Then
            If debug Then WriteLine("A01 section found.")
            A01CPI = lines(0).Substring(3).Trim()
            For i = akt_repjegy To UBound(repjegyek)
                repjegyek(i).csoport_neve = A01CPI
            Next
        End If

        If Not ReadNextBlock("A02", lines, linenum) Then
            error_message = "Required section A02 not found"
            Return Nothing
        End If

        ' A02 lines fill tickets in order starting at akt_repjegy; i advances only on A02 lines,
        ' so the k-th passenger line goes to the k-th ticket.
        i = akt_repjegy
        For k = 0 To linenum - 1
            linebuffer = lines(k)
            If Not IsNothing(linebuffer) AndAlso linebuffer.StartsWith("A02") Then
                A02NME = linebuffer.Substring(3, 33).Trim()
                ' Splits SURNAME/GIVENNAME, strips a trailing title and capitalises each word, so
                ' DOE/JANEMRS becomes Doe Jane. A name without '/' stays as the trimmed text.
                Dim tmpbuff() = A02NME.Split("/")
                If tmpbuff.Length > 1 Then
                    ' Two-letter titles are removed first; MRS and MSS do not end in MR, MS or DR,
                    ' so they reach the next test intact.
                    If tmpbuff(1).EndsWith("MR") Or tmpbuff(1).EndsWith("MS") Or tmpbuff(1).EndsWith("DR") Then
                        tmpbuff(1) = tmpbuff(1).Substring(0, tmpbuff(1).Length - 2)
                    End If
                    If tmpbuff(1).EndsWith("MSS") Or tmpbuff(1).EndsWith("MRS") Then
                        tmpbuff(1) = tmpbuff(1).Substring(0, tmpbuff(1).Length - 3)
                    End If
                    tmpbuff(1) = tmpbuff(1).Trim()

                    ' When one side is empty only the other is used, so no stray space appears.
                    If tmpbuff(0).Length = 0 Then
                        A02NME = Char.ToUpper(tmpbuff(1)(0)) & tmpbuff(1).Substring(1).ToLower
                    ElseIf tmpbuff(1).Length = 0 Then
                        A02NME = Char.ToUpper(tmpbuff(0)(0)) & tmpbuff(0).Substring(1).ToLower
                    Else
                        A02NME = Char.ToUpper(tmpbuff(0)(0)) & tmpbuff(0).Substring(1).ToLower & " " & Char.ToUpper(tmpbuff(1)(0)) & tmpbuff(1).Substring(1).ToLower
                    End If
                End If

                A02TKT = linebuffer.Substring(48, 10)
                A02PIC = linebuffer.Substring(69, 6)
                A02FIN = linebuffer.Substring(75, 2)
                A02NBK = Byte.Parse(linebuffer.Substring(58, 2))
                repjegyek(i).mir_azonosito = A02FIN
                repjegyek(i).utas_neve = A02NME
                repjegyek(i).repjegy_szama = A02TKT
                Select Case A02PIC
                    Case "AD    "
                        repjegyek(i).utas_tipusa = TicketEnums.PassangerType.Adult
                    Case "C5    "
                        repjegyek(i).utas_tipusa = TicketEnums.PassangerType.Child
                    Case "IN    "
                        repjegyek(i).utas_tipusa = TicketEnums.PassangerType.Infant
                    Case Else
                        repjegyek(i).utas_tipusa = TicketEnums.PassangerType.Unknown
                End Select
                ' csatlakozo_szamveg keeps the last three digits of the final ticket in the range:
                ' TKT 1234567890 with NBK 3 gives 1234567892, so the result is 892.
                If A02NBK > 1 Then
                    repjegyek(i).csatlakozo_szamveg = (Decimal.Parse(A02TKT) + A02NBK - 1).ToString
                    repjegyek(i).csatlakozo_szamveg = repjegyek(i).csatlakozo_szamveg.Substring(repjegyek(i).csatlakozo_szamveg.Length - 3)
                End If

                i = i + 1
            End If
        Next

        ' A void MIR needs only header and passenger data. Each ticket's own number is stored as
        ' csere_jegyszam, and parsing stops before segments and fares, advancing akt_repjegy as
        ' the normal end does.
        If T50IN12.Equals("V"c) Then
            For i = akt_repjegy To UBound(repjegyek)
                repjegyek(i).csere_jegyszam = repjegyek(i).repjegy_szama
            Next
            akt_repjegy = UBound(repjegyek) + 1
            Return repjegyek
        End If

        ' The block's first T50WLN lines become segments 0 to T50WLN-1 in file order, with the
        ' segment id taken from columns 3-4.
        If ReadNextBlock("A04", lines, linenum) Then
            For i = 0 To T50WLN - 1
                segs(i) = New RouteSegment()
                segs(i).id = (Integer.Parse(lines(i).Substring(3, 2).Trim()))
                segs(i).honnan = lines(i).Substring(46, 3).Trim()
                segs(i).hova = lines(i).Substring(62, 3).Trim()
                ''''''''''''''''''''''''''''''''''''''''''''
                '' WARNING: INDÁS DÁTUMA NAGY PROBLÉMA
                ''''''''''''''''''''''''''''''''''''''''''''
                Try
                    ix = T50CRE.Year
                    j = Array.IndexOf(months, lines(i).Substring(32, 3)) + 1
                    k = Integer.Parse(lines(i).Substring(30, 2))
                    ' The segment line has a day and month but no year. The year of T50CRE is
                    ' used, raised by one when the flight's month and day fall before the creation
                    ' date's, so a booking created in month 11 for a flight in month 2 gets the
                    ' next year.
                    If j < T50CRE.Month Or (j = T50CRE.Month And k < T50CRE.Day) Then ix = ix + 1

                    ' A non-numeric day, hour or minute raises FormatException, which is caught,
                    ' so this code leaves indulas unset.
                    segs(i).indulas = New DateTime(ix, j, k, Integer.Parse(lines(i).Substring(35, 2)), Integer.Parse(lines(i).Substring(37, 2)), 0)
                Catch ex1 As FormatException


                End Try

                segs(i).legitarsasag = lines(i).Substring(5, 2).Trim()
                segs(i).osztaly = lines(i).Substring(26, 2).Trim()
                segs(i).repulo_tipusa = lines(i).Substring(89, 4).Trim()
                segs(i).jaratszam = lines(i).Substring(22, 4).Trim()
                segs(i).poggyasz = lines(i).Substring(86, 3).Trim()
                ' Flight time is optional: 'JT:' with hours at offset 3 and minutes at offset 6,
                ' so JT:02:30 gives 2 hours 30 minutes.
                If (lines(i).IndexOf("JT:") > -1) Then
                    tmpstr = lines(i).Substring(lines(i).IndexOf("JT:"), 8)
                    segs(i).repulesi_ido = New TimeSpan(Integer.Parse(tmpstr.Substring(3, 2)), Integer.Parse(tmpstr.Substring(6, 2)), 0)
                End If
            Next

            ' Every ticket receives the same segs array reference, so later A08 changes made
            ' through segs show up in each ticket's szegmensek. indulas_datuma takes the first
            ' segment's departure.
            For i = akt_repjegy To UBound(repjegyek)
                repjegyek(i).indulas_datuma = segs(0).indulas
                repjegyek(i).utvonal = Utak2Str(segs, T50WLN)
                repjegyek(i).szegmensek = segs
            Next

        End If

        'Repjegy Áraak
        If ReadNextBlock("A07", lines, linenum) Then
            ' Each ticket needs its own A07 line, found by 'A07' plus its mir_azonosito; a missing
            ' line aborts the whole parse.
            For i = akt_repjegy To UBound(repjegyek)
                j = 0
                While j < linenum AndAlso Not lines(j).StartsWith("A07" & repjegyek(i).mir_azonosito)
                    j = j + 1
                End While
                If j = linenum Then
                    error_message = "Cannot found " & repjegyek(i).mir_azonosito.ToString() & " ticket in A07 section"
                    Return Nothing
                End If

                str5 = lines(j).Substring(5, 3).Trim() 'jegyár 1
                str2 = lines(j).Substring(8, 12).Trim() 'jegyár 1
                str = lines(j).Substring(20, 3).Trim() 'jegyár2
                str3 = lines(j).Substring(23, 12).Trim() ' jegyár2
                venytmp = lines(j).Substring(35, 3).Trim() 'veny ar
                linebuffer = lines(j).Substring(38, 12).Trim() 'veny ar

                ' Refund MIRs skip A07 prices and taxes here; their amounts come from A23.
                If Not T50IN12.Equals("R"c) Then
                    ' When the currency codes at columns 5 and 20 match, the amount at column 8 is
                    ' the price; otherwise the amount at column 38 is used. In both cases valuta
                    ' is set to the second code.
                    If str5 = str Then
                        If str2.Length > 0 Then repjegyek(i).ar = str2dbl(str2) Else repjegyek(i).ar = 0
                    Else
                        If linebuffer.Length > 0 Then repjegyek(i).ar = str2dbl(linebuffer) Else repjegyek(i).ar = 0
                    End If
                    repjegyek(i).valuta = str
                    repjegyek(i).repteri_illetek = 0

                    'Illetek
                    repjegyek(i).taxok = New Tax(2) {}
                    ' Up to three taxes marked T1:, T2: and T3: anywhere in the line. The amount
                    ' is the 8 characters after the marker and the type is the 2 characters at
                    ' marker+11. Each amount found is added to repteri_illetek, and slots for
                    ' absent markers stay Nothing.
                    k = 1
                    Do
                        ix = lines(j).IndexOf("T" & k.ToString() & ":")

                        If ix <> -1 Then
                            repjegyek(i).taxok(k - 1) = New Tax
                            With repjegyek(i)
                                .taxok(k - 1).type = lines(j).Substring(ix + 11, 2).Trim()
                                ' Only InvalidCastException is caught, and it yields an amount of
                                ' 0.
                                Try
                                    .taxok(k - 1).amount = str2dbl(lines(j).Substring(ix + 3, 8).Trim())
                                Catch ex As InvalidCastException
                                    .taxok(k - 1).amount = 0
                                End Try

                                .repteri_illetek = .repteri_illetek + repjegyek(i).taxok(k - 1).amount
                            End With
                        End If

                        k = k + 1
                    Loop Until k > 3

                    ' Ide kerül kezelésre az IT: sor az A07-ben az illetekek utan
                    If Not IsNothing(repjegyek(i).taxok(2)) AndAlso (j + 1) < linenum AndAlso lines(j + 1).StartsWith("IT:") Then

                        ' A following IT: line extends the tax list only when T3 was present.
                        ' Entries are 10 characters wide after the 3-character prefix, so a
                        ' 33-character line gives upper bound (33-3)/10+1 = 4. Slots 2 to 4 are
                        ' then rebuilt from the entries at offsets 3, 13 and 23, replacing the T3
                        ' tax in slot 2. These amounts are not added to repteri_illetek.
                        ReDim Preserve repjegyek(i).taxok((lines(j + 1).Length - 3) / 10 + 1)

                        For k = 2 To UBound(repjegyek(i).taxok)
                            repjegyek(i).taxok(k) = New Tax
                            Try
                                repjegyek(i).taxok(k).amount = str2dbl(lines(j + 1).Substring(((k - 2) * 10) + 3, 8).Trim)
                            Catch ex As InvalidCastException
                                repjegyek(i).taxok(k).amount = 0
                            End Try
                            repjegyek(i).taxok(k).type = lines(j + 1).Substring(((k - 2) * 10) + 11, 2).Trim
                        Next
                    End If
                End If

            Next

        Else
            ' Without A07, only a void MIR may continue.
            If Not T50IN12.Equals("V"c) Then
                error_message = "Required section A07 not found"
                Return Nothing
            End If
        End If

        ' A08 lines are matched to tickets by mir_azonosito and to segments by the two-character
        ' id at column 5.
        If ReadNextBlock("A08", lines, linenum) Then
            For i = akt_repjegy To UBound(repjegyek)
                For j = 0 To linenum - 1
                    If lines(j).StartsWith("A08" & repjegyek(i).mir_azonosito) Then
                        str = lines(j).Substring(5, 2)
                        A08FBC = lines(j).Substring(7, 8).Trim()
                        A08TDGC = lines(j).Substring(37, 6).Trim()

                        k = 0
                        ' Linear search of segs; the id text is converted to Double for the
                        ' comparison, so ' 1' and '01' both match segment 1.
                        While k <= UBound(segs) AndAlso segs(k).id <> CType(str, Double)
                            k = k + 1
                        End While

                        If k <= UBound(segs) Then
                            ' arazonosito becomes the FBC text, then '/' and TDGC are appended, so
                            ' Y and ABC give Y/ABC. Because segs is shared, a later ticket's line
                            ' for the same segment replaces the value whenever its FBC is present.
                            If A08FBC.Length > 0 Then segs(k).arazonosito = A08FBC
                            If A08TDGC.Length > 0 Then segs(k).arazonosito = segs(k).arazonosito & "/" & A08TDGC
                        Else
                            If debug Then WriteLine("Error in MIR: Cannont found id " & str.ToString() & " route segment. Section A08.")
                        End If
                    End If
                Next
            Next
        End If

        'Exchange-re vonot
        If T50IN7.Equals("Y"c) Then
            ' Exchange MIRs must have A10. The type letter at column 79 of the block's first line
            ' applies to every exchanged ticket.
            If ReadNextBlock("A10", lines, linenum) Then
                Dim tiFound As Boolean = False
                A10TYP = CType(lines(0).Substring(79, 1), Char)
                j = akt_repjegy
                ' Each TI: line gives an old ticket number at column 6, and the following line
                ' holds its fare at column 3. Matches fill tickets in order from akt_repjegy.
                For k = 0 To linenum - 1
                    tiFound = False
                    Select Case lines(k).Substring(0, 3)
                        Case "TI:" : A10TIT = lines(k).Substring(6, 10) : A10OTF = str2dbl(lines(k + 1).Substring(3, 12)) : tiFound = True
                    End Select
                    If tiFound Then
                        Select Case A10TYP
                            Case "A"c : repjegyek(j).csere_tipusa = TicketEnums.ExchangeType.AddCollect
                            Case "R"c : repjegyek(j).csere_tipusa = TicketEnums.ExchangeType.Refund
                            Case "E"c : repjegyek(j).csere_tipusa = TicketEnums.ExchangeType.EvenExchange
                            Case Else
                                repjegyek(j).csere_tipusa = TicketEnums.ExchangeType.Unknown
                        End Select
                        repjegyek(j).csere_jegyszam = A10TIT
                        repjegyek(j).csere_jegyar = A10OTF
                        j = j + 1
                    End If
                Next

            Else
                error_message = "Required section A10 for exchange MIR cannot be found."
                Return Nothing
            End If
        End If

        ' Every payment line is applied to every ticket, so each fizetesek array has one entry per
        ' A11 line with identical contents.
        If ReadNextBlock("A11", lines, linenum) Then
            'Initialization of payments
            For j = akt_repjegy To UBound(repjegyek)
                ReDim repjegyek(j).fizetesek(linenum - 1)
            Next

            For k = 0 To linenum - 1
                A11TYP = lines(k).Substring(3, 2).Trim()
                A11AMT = str2dbl(lines(k).Substring(5, 12))
                A11CCC = lines(k).Substring(18, 2).Trim()
                A11CCN = lines(k).Substring(20, 20).Trim()
                A11EXP = lines(k).Substring(40, 4).Trim()
                A11APP = lines(k).Substring(44, 8).Trim()
                For j = akt_repjegy To UBound(repjegyek)
                    repjegyek(j).fizetesek(k) = New Payment() ' Initialize payment
                    Select Case A11TYP
                        Case "S"
                            repjegyek(j).fizetesek(k).payment_mode = TicketEnums.FormOfPayment.Cash
                        Case "CK"
                            repjegyek(j).fizetesek(k).payment_mode = TicketEnums.FormOfPayment.Cheque
                        Case "CC"
                            repjegyek(j).fizetesek(k).payment_mode = TicketEnums.FormOfPayment.CreditCardCRS
                        Case "EX"
                            repjegyek(j).fizetesek(k).payment_mode = TicketEnums.FormOfPayment.Unknown ' Cash Collect
                        Case "MS"
                            repjegyek(j).fizetesek(k).payment_mode = TicketEnums.FormOfPayment.Unknown ' MCO Paper Doc
                        Case "IN"
                            repjegyek(j).fizetesek(k).payment_mode = TicketEnums.FormOfPayment.BankTransfer ' Invoice
                        Case "NO"
                            repjegyek(j).fizetesek(k).payment_mode = TicketEnums.FormOfPayment.Unknown ' No Payament Required
                        Case "MR"
                            repjegyek(j).fizetesek(k).payment_mode = TicketEnums.FormOfPayment.Unknown ' Miscellaneous Credit
                        Case "FR"
                            repjegyek(j).fizetesek(k).payment_mode = TicketEnums.FormOfPayment.NoPaymentRequired ' Free Ticket
                        Case Else
                            repjegyek(j).fizetesek(k).payment_mode = TicketEnums.FormOfPayment.Unknown
                    End Select
                    repjegyek(j).fizetesek(k).amount = A11AMT
                    repjegyek(j).fizetesek(k).hitelkartya_tipusa = A11CCC
                    repjegyek(j).fizetesek(k).hitelkartya_szama = A11CCN
                    ' Expiry is MMYY: the first two digits give the month, the last two are added
                    ' to 2000, and the day is set to 1. Any other length leaves the expiry unset.
                    If A11EXP.Length = 4 Then
                        repjegyek(j).fizetesek(k).hitelkartya_lejarat = New DateTime(2000 + Integer.Parse(A11EXP.Substring(2, 2)), Integer.Parse(A11EXP.Substring(0, 2)), 1)
                    End If
                    repjegyek(j).fizetesek(k).hitelkartya_elfogadokod = A11APP
                Next
            Next
        End If

        ' linenum is passed ByVal, so the count set inside ReadEmailData does not come back here;
        ' A13 below resets it anyway.
        ReadEmailData(linenum)

        ' Only the block's first line is used: text from column 5 is split on '*' into name,
        ' address, city and postal code. Extra fields are ignored, and missing ones leave those
        ' ticket values untouched. The loop starts at index 0, which equals akt_repjegy in this
        ' method.
        If ReadNextBlock("A13", lines, linenum) Then
            For i = 0 To UBound(repjegyek)
                If lines(0).StartsWith("A13") AndAlso lines(0).Length >= 5 Then
                    A13DTA = lines(0).Substring(5)
                    Dim A13DTA_array() As String = A13DTA.Split("*"c)
                    For j = 0 To A13DTA_array.Length - 1
                        Select Case j
                            Case 0 : repjegyek(i).inv_neve = A13DTA_array(j)
                            Case 1 : repjegyek(i).inv_cim = A13DTA_array(j)
                            Case 2 : repjegyek(i).inv_varos = A13DTA_array(j)
                            Case 3 : repjegyek(i).inv_irsz = A13DTA_array(j)
                        End Select
                    Next
                End If
            Next
        End If


        ' Joins each line after its 3-character prefix, separated by Environment.NewLine with none
        ' after the last, and stores the result as free_text.
        If ReadNextBlock("A14", lines, linenum) Then
            A14RMK = ""
            tmpstr = ""
            For i = 0 To linenum - 2
                A14RMK = A14RMK & lines(i).Substring(3) & Environment.NewLine
            Next
            A14RMK = A14RMK & lines(linenum - 1).Substring(3)

            ' pos_number is the text after the first POS up to the next carriage return, or to the
            ' end of the remarks if there is none; without POS it stays empty.
            ix = A14RMK.IndexOf("POS")
            If ix > -1 Then
                ix = ix + 3
                While ix < A14RMK.Length AndAlso Not A14RMK(ix) = vbCr
                    tmpstr = tmpstr & A14RMK(ix)
                    ix = ix + 1
                End While


            End If

            ix = A14RMK.IndexOf("MISRC")

            For i = akt_repjegy To UBound(repjegyek)
                repjegyek(i).free_text = A14RMK
                repjegyek(i).pos_number = tmpstr
                'angol nyelvû mûszakis üzenet
                repjegyek(i).mis_rc = misrc
            Next
        End If

        ' An A21 price replaces the A07 price on every ticket.
        If ReadNextBlock("A21", lines, linenum) Then
            jegyar = str2dbl(lines(0).Substring(6, 12))
            For i = akt_repjegy To UBound(repjegyek)
                repjegyek(i).ar = jegyar
            Next
        End If

        ' Refund data: CR: gives the rate, PF: and RA: give the amounts. The price becomes PF +
        ' CAU + CSAU, the airport tax RAA and the currency RAC, replacing earlier values on every
        ' ticket.
        If ReadNextBlock("A23", lines, linenum) Then
            For i = 0 To linenum - 1
                Select Case lines(i).Substring(0, 3)
                    Case "CR:" : A23CRR = lines(i).Substring(3, 5).Trim()
                    Case "PF:" : A23PFA = lines(i).Substring(3, 8)
                    Case "RA:" : A23CAU = lines(i).Substring(3, 8) : A23CSAU = lines(i).Substring(19, 8) : A23RAC = lines(i).Substring(35, 3) : A23RAA = lines(i).Substring(38, 8)
                End Select
            Next
            For i = akt_repjegy To UBound(repjegyek)
                repjegyek(i).arres_szazalekban = str2dbl(A23CRR)
                repjegyek(i).valuta = A23RAC
                repjegyek(i).ar = str2dbl(A23PFA) + str2dbl(A23CAU) + str2dbl(A23CSAU)
                repjegyek(i).repteri_illetek = str2dbl(A23RAA)
            Next
        Else
            If T50IN12.Equals("R"c) Then
                error_message = "Required section A23 for refund MIR cannot be found."
                Return Nothing
            End If
        End If

        ' Each ticket gets jegykdij from its own A27 line, or 0 when none qualifies.
        If ReadNextBlock("A27", lines, linenum) Then
            For ix = akt_repjegy To UBound(repjegyek)
                repjegyek(ix).jegykdij = ReadA27Fare(repjegyek(ix).mir_azonosito, lines, linenum)
            Next
        End If

        ' Moves akt_repjegy past the tickets just built.
        akt_repjegy = UBound(repjegyek) + 1
        Return repjegyek

    End Function

    ''' <summary>
    ''' Finds A12, and for each line starting with A12BUDE or A12BUDP takes the second '*'-separated
    ''' field, turns '//' into '@' and lower-cases it as inv_email. Every ticket ends up with the
    ''' value from the last matching line. The method reads into the shared lines field, replacing
    ''' the block StartParse last read.
    ''' </summary>
    Public Sub ReadEmailData(ByVal linenum As Integer)
        If ReadNextBlock("A12", lines, linenum) Then
            For i = 0 To UBound(repjegyek)
                For k = 0 To linenum - 1
                    If lines(k).StartsWith("A12BUDE") OrElse lines(k).StartsWith("A12BUDP") Then
                        A12BUD = lines(k)
                        repjegyek(i).inv_email = A12BUD.Split("*"c)(1).Replace("//", "@").ToLower
                    End If
                Next
            Next


        End If
    End Sub

    ''' <summary>
    ''' Returns one passenger's A27 fare. The first A27 line with 'Y' at column 3 and the id at
    ''' columns 5-6 supplies a 12-character amount at column 10. The next line must start with OB:,
    ''' and if the fare is blank the 8-character OB: amount at column 3 is returned instead. If the
    ''' next line is not OB:, the search ends with 0, as it does when no line matches.
    ''' </summary>
    Public Function ReadA27Fare(ByVal utas_mir_azonosito As String, ByVal lines() As String, ByVal linenum As Integer) As Double

        Dim str2 As String
        Dim tmpstr As String
        Dim str4 As String
        Dim sor As Integer

        ' The result stays 0 when no line qualifies.
        ReadA27Fare = 0

        For sor = 0 To (linenum - 1)
            If lines(sor).StartsWith("A27") Then
                If lines(sor).Substring(3, 1) = "Y" Then
                    str2 = lines(sor).Substring(5, 2)
                    If str2 = utas_mir_azonosito Then
                        tmpstr = lines(sor).Substring(10, 12).Trim() ' Jegyar uzemanyag nelkul

                        If lines(sor + 1).Substring(0, 3) = "OB:" Then
                            str4 = lines(sor + 1).Substring(3, 8).Trim() ' Uzemanyag ara
                            If tmpstr <> "" Then
                                ReadA27Fare = str2dbl(tmpstr)
                            Else
                                ReadA27Fare = str2dbl(str4)
                            End If

                            Exit Function
                        Else
                            Exit For
                        End If
                    End If
                End If

            End If
        Next

        Exit Function ' Return nullát ad vissza az ar

    End Function

End Class
