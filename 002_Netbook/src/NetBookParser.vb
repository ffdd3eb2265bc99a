' Reads a booking-list XML stream into a NetbookDS dataset of tickets, passengers, fares and
' segments, and passes a finished dataset to NetbookSQL for saving. ParseXml pulls nodes from an
' XmlTextReader and routes them. Start tags go to ProcessElement, which raises one In_ flag per
' element name and creates a new row at Booking, Pax and Leg. Text goes to ProcessText, which
' picks the target row and column from the combination of raised flags, and end tags go to
' ProcessEndElement, which lowers the flag and adds the finished row to its table. Codes in the
' text become database keys through small lookup queries on the shared connection, which ParseXml
' opens first and closes at the end. After the stream ends, each ticket gets a route string, a
' segment count and an import time.
Imports CaltaVik
Imports System.Xml

Public Class NetBookParser
    '  <NetbookBookingList>
    '    <Booking>
    '      <Reference>VM030505a</Reference>
    '      <AgentPCC>HU0501V</AgentPCC>
    '      <BookDate>2003-05-05 13:46:59</BookDate>
    '      <LCC>N8ASH87</LCC>
    '      <LCCTax>150</LCCTax>
    '      <Recloc>POVNCBM</Recloc>
    '      <Startpt>BUD</Startpt>
    '      <Endpt>EWR</Endpt>
    '      <Dep>2003-06-03</Dep>
    '      <Arr>2003-06-10</Arr>
    '      <Way>0</Way>
    '      <LTkDay>2003-05-20</LTkDay>
    '      <Office></Office>
    '      <Etkt>0</Etkt>
    '      <PltCr>J</PltCr>
    '      <Passengers>
    '        <Pax>
    '          <Type>ADT</Type>
    '          <Title>*</Title>
    '          <Name></Name>
    '          <BDate></BDate>
    '        </Pax>
    '      </Passengers>
    '      <Booker>
    '        <Name></Name>
    '        <Zip></Zip>
    '        <Cty>Budapest</Cty>
    '        <Addr></Addr>
    '        <Phone></Phone>
    '        <Cell></Cell>
    '        <Fax></Fax>
    '        <Email></Email>
    '      </Booker>
    '      <Invoice>
    '        <Name></Name>
    '        <Zip></Zip>
    '        <Cty>Budapest</Cty>
    '        <Addr></Addr>
    '        <Phone></Phone>
    '        <Cell></Cell>
    '        <Fax></Fax>
    '        <Bill>1</Bill>
    '      </Invoice>
    '      <Bookdata>
    '        <Flight>
    '          <Segment>
    '            <Leg>
    '              <Class>D</Class>
    '              <From>
    '                <Ap>BUD</Ap>
    '                <Ctry>HU</Ctry>
    '              </From>
    '              <To>
    '                <Ap>EWR</Ap>
    '                <Ctry>US</Ctry>
    '              </To>
    '              <Date>2003-06-03 14:45:00</Date>
    '            </Leg>
    '            <Airline>
    '              <Code>IB</Code>
    '              <Plane>321</Plane>
    '            </Airline>
    '            <Stops>1</Stops>
    '          </Segment>
    '        </Flight>
    '        <Fare>
    '          <Pax>
    '            <Type>ADT</Type>
    '            <Num>1</Num>
    '            <BaseFare>44045</BaseFare>
    '            <DFare>0</DFare>
    '            <Tax>3041</Tax>
    '            <Total>50386</Total>
    '          </Pax>
    '        </Fare>
    '        <Summary>
    '          <GTotal>50386</GTotal>
    '          <TAX>3041</TAX>
    '          <Cur>HUF</Cur>
    '        </Summary>
    '      </Bookdata>
    '      <Payment>
    '        <Type>3</Type>
    '      </Payment>
    '    </Booking>
    '  </NetbookBookingList>


    Private In_NetbookBookingList As Boolean = False

    ''' <summary>
    ''' One flag per element name, raised by ProcessElement on a non-empty start tag and lowered by
    ''' ProcessEndElement on the matching end tag. They are plain Booleans, not depth counters, so
    ''' each tells only whether such an element is open. Shared names like Name, Type, Pax or Tax
    ''' are told apart in ProcessText by the section flag checked above them.
    ''' </summary>
    Private In_Booking As Boolean = False
    Private In_Reference As Boolean = False
    Private In_AgentPCC As Boolean = False
    Private In_BookDate As Boolean = False
    Private In_LCC As Boolean = False
    Private In_Recloc As Boolean = False
    Private In_Startpt As Boolean = False

    Private In_Endpt As Boolean = False
    Private In_Dep As Boolean = False
    Private In_Arr As Boolean = False
    Private In_Way As Boolean = False
    Private In_LTkDay As Boolean = False
    Private In_Office As Boolean = False
    Private In_Etkt As Boolean = False
    Private In_PltCr As Boolean = False

    Private In_Passengers As Boolean = False
    Private In_Pax As Boolean = False
    Private In_Type As Boolean = False
    Private In_Title As Boolean = False
    Private In_Name As Boolean = False
    Private In_BDate As Boolean = False
    Private In_PasspNum As Boolean = False
    Private In_PasspType As Boolean = False
    Private In_PasspValid As Boolean = False
    Private In_PasspCtry As Boolean = False
    Private In_PasspNation As Boolean = False

    Private In_Booker As Boolean = False
    Private In_Zip As Boolean = False
    Private In_Cty As Boolean = False
    Private In_Addr As Boolean = False
    Private In_Phone As Boolean = False
    Private In_Cell As Boolean = False
    Private In_Fax As Boolean = False
    Private In_Email As Boolean = False

    Private In_Invoice As Boolean = False
    Private In_Bill As Boolean = False

    Private In_Bookdata As Boolean = False
    Private In_Flight As Boolean = False
    Private In_Fare As Boolean = False
    Private In_Num As Boolean = False
    Private In_BaseFare As Boolean = False
    Private In_DFare As Boolean = False
    Private In_Tax As Boolean = False
    Private In_Total As Boolean = False
    Private In_Svc As Boolean = False
    Private In_Segment As Boolean = False
    Private In_Leg As Boolean = False
    Private In_Class As Boolean = False
    Private In_From As Boolean = False
    Private In_Ap As Boolean = False
    Private In_Ctry As Boolean = False
    Private In_To As Boolean = False
    Private In_Date As Boolean = False
    Private In_STime As Boolean = False
    Private In_ETime As Boolean = False
    Private In_Airline As Boolean = False
    Private In_Code As Boolean = False
    Private In_Plane As Boolean = False
    Private In_Stops As Boolean = False
    Private In_STerm As Boolean = False
    Private In_ETerm As Boolean = False
    Private In_Payment As Boolean = False

    Private In_Summary As Boolean = False
    Private In_GTotal As Boolean = False
    Private In_ForeignTotal As Boolean = False
    Private In_ForeignCur As Boolean = False
    Private In_Cur As Boolean = False

    Private In_TrId As Boolean = False
    Private In_Auth As Boolean = False
    Private In_Approve As Boolean = False

    Private In_LCCTax As Boolean = False

    ''' <summary>
    ''' Connection used by every lookup query and handed to NetbookSQL in SaveToSQL. ParseXml opens
    ''' it if needed and closes it when done, and the lookups run only inside that window.
    ''' </summary>
    Private sqlConn As System.Data.SqlClient.SqlConnection

    ''' <summary>
    ''' Dataset filled by the current parse; ParseXml replaces it with a new instance on each call
    ''' and returns it.
    ''' </summary>
    Private NetbookDS1 As NetbookDS
    ''' <summary>
    ''' Rows under construction. Each is created by NewRow at its start tag, filled by ProcessText
    ''' and added to its table at its end tag, so until then it belongs to no table. RepjegyRow is
    ''' the ticket of the open Booking; UtasRow, FareRow and SegmentRow hold the current passenger
    ''' Pax, fare Pax and Leg.
    ''' </summary>
    Private RepjegyRow As NetbookDS.istFapadTicketRow
    Private UtasRow As NetbookDS.istFapadTicketPassengerRow
    Private FareRow As NetbookDS.istFapadTicketFareRow
    Private SegmentRow As NetbookDS.istFapadTicketSegmentRow

    ''' <summary>
    ''' When True, prints the file name, every start and end tag name, and the node statistics to
    ''' the console.
    ''' </summary>
    Public debug As Boolean = False

    ''' <summary>
    ''' The connection is only stored here; ParseXml opens it when a parse starts.
    ''' </summary>
    Public Sub New(ByVal conn As System.Data.SqlClient.SqlConnection)
        sqlConn = conn
    End Sub

    ''' <summary>
    ''' FileMode.Open requires the file to exist. The Finally block closes the reader and the stream
    ''' whether ParseXml returns or throws. The IsNothing checks cover a failure in the FileStream
    ''' constructor, where neither object was created.
    ''' </summary>
    Public Function StartParseFile(ByVal filename As String) As NetbookDS
        Dim fs As System.IO.FileStream
        Dim reader As System.Xml.XmlTextReader

        Try
            fs = New System.IO.FileStream(filename, System.IO.FileMode.Open)
            reader = New System.Xml.XmlTextReader(fs)
            If debug Then Console.WriteLine("Processing " & filename & " ...")
            Return ParseXml(reader)
        Finally
            If Not IsNothing(reader) Then
                reader.Close()
            End If
            If Not IsNothing(fs) Then
                fs.Close()
            End If
        End Try
    End Function

    Public Function StartParseString(ByVal data As String) As NetbookDS
        ' Same parse over an in-memory string, wrapped in a StringReader so the XmlTextReader
        ' reads it as a text stream.
        Return ParseXml(New System.Xml.XmlTextReader(New System.IO.StringReader(data)))
    End Function

#Region "Kiírás SQL-be"

    ''' <summary>
    ''' Passes the dataset and this parser's connection to NetbookSQL. Init runs before Save, and
    ''' the Integer that Save returns is passed through unchanged.
    ''' </summary>
    Public Function SaveToSQL(ByVal ds As NetbookDS) As Integer
        Dim sqlSave As New NetbookSQL(sqlConn, ds)
        sqlSave.Init()
        Return sqlSave.Save()
    End Function
#End Region

#Region "feldolgozás"

    '''''''''''''''''''''''''''''''''''''''''''''''''''''
    '''''''''''''''''''' XML FELDOLGOZÁS '''''''''''''''
    '''''''''''''''''''''''''''''''''''''''''''''''''''''

    Private Function ParseXml(ByVal reader As System.Xml.XmlTextReader) As NetbookDS
        ' These counters only feed the debug statistics printed after the loop: d counts elements,
        ' i attributes, w text nodes, and pi, dt and c processing instructions, doctypes and
        ' comments. No attribute value is read anywhere.
        Dim i, d, dt, c, pi, w, whitesp As Integer

        Try

            ' The lookup helpers called from ProcessText, and SqlGetdate in the post-pass, all run
            ' queries, so the connection must be open before the first node is read.
            If sqlConn.State <> ConnectionState.Open Then
                sqlConn.Open()
            End If

            ' A fresh dataset per call, so rows from an earlier parse are not carried into this
            ' one.
            NetbookDS1 = New NetbookDS

            ' Only start tags, end tags, text and CDATA drive the parse. Indentation arrives as
            ' Whitespace nodes, which are counted but never reach ProcessText.
            While reader.Read()
                Select Case reader.NodeType
                    Case XmlNodeType.ProcessingInstruction
                        pi += 1
                    Case XmlNodeType.DocumentType
                        dt += 1
                    Case XmlNodeType.Comment
                        c += 1
                    Case XmlNodeType.Element
                        d += 1
                        ProcessElement(reader)
                        If reader.HasAttributes Then
                            i = i + reader.AttributeCount
                        End If
                    Case XmlNodeType.EndElement
                        ProcessEndElement(reader)
                    Case XmlNodeType.Text
                        w += 1
                        ProcessText(reader)
                    Case XmlNodeType.CDATA
                        ProcessText(reader)
                    Case XmlNodeType.Whitespace
                        whitesp += 1
                End Select
            End While

            If debug Then
                Console.WriteLine()
                Console.WriteLine("Statistics for stream")
                Console.WriteLine()
                Console.WriteLine("ProcessingInstruction: " & pi)
                Console.WriteLine("DocumentType: " & dt)
                Console.WriteLine("Comment: " & c)
                Console.WriteLine("Element: " & d)
                Console.WriteLine("Attribute: " & i)
                Console.WriteLine("Text: " & w)
                Console.WriteLine("Whitespace: " & whitesp)
                Console.WriteLine()
            End If

            Dim unkoKi As NetbookDS.istFapadTicketRow
            ' This runs only after the stream ends, when every Leg row is already in the segment
            ' table under its ticket's key.
            For Each unkoKi In NetbookDS1.istFapadTicket
                ' Every ticket row gets the route and segment count built from its own legs, the
                ' segment rows that carry its key. Keys count down, so DESC keeps the file's order.
                Dim legs() As DataRow = NetbookDS1.istFapadTicketSegment.Select("fpseg_fp_UniId = " & unkoKi("fp_UniId").ToString, "fpseg_UniId DESC")
                ' With the sample's single BUD to EWR leg, and both airports present in
                ' istAirport, fp_Route becomes "BUD->EWR" and fp_Segments becomes 1. A ticket
                ' without legs gets 0 segments.
                unkoKi.fp_Route = Utak2Str(legs)
                unkoKi.fp_Segments = legs.Length
                ' The import time comes from the database server's clock, queried once per ticket.
                unkoKi.fp_ImportDate = SqlGetdate()
            Next


            Return NetbookDS1


        Finally

            ' The connection is closed even when parsing throws, and even if the caller had it
            ' open on entry.
            If sqlConn.State <> ConnectionState.Closed Then
                sqlConn.Close()
            End If

        End Try
    End Function


    ''' <summary>
    ''' Called for each Text or CDATA node. Text outside NetbookBookingList or Booking is dropped.
    ''' The target is chosen by the section flags from the outside in: Passengers, Booker, Invoice,
    ''' Bookdata or LCCTax, then Payment are tried in that order, and anything left is a direct
    ''' child of Booking. An element with no text, such as &lt;Name&gt;&lt;/Name&gt;, produces no
    ''' node here, so its column keeps the value NewRow gave it.
    ''' </summary>
    Private Sub ProcessText(ByRef reader As System.Xml.XmlTextReader)

        If In_NetbookBookingList Then
            If In_Booking Then
                If In_Passengers Then

                    ' Only text inside a Pax within Passengers reaches this block; fare Pax text
                    ' is handled under In_Fare below.
                    If In_Pax Then
                        If In_Type Then
                            UtasRow.fppass_Type = reader.Value
                        ElseIf In_Title Then
                            ' The title becomes an istMister key through a case-insensitive
                            ' lookup. A title with no active match stores 0.
                            UtasRow.fppass_mister_UniId = MisterFromString(reader.Value)
                        ElseIf In_Name Then
                            UtasRow.fppass_Name = reader.Value
                        ElseIf In_BDate Then
                            ' BDate and PasspValid are cut by position in DateTimeFromString, so
                            ' the text must begin with a yyyy-MM-dd layout.
                            UtasRow.fppass_BirthDate = DateTimeFromString(reader.Value)
                        ElseIf In_PasspNum Then
                            UtasRow.fppass_PasspNum = reader.Value
                        ElseIf In_PasspType Then
                            UtasRow.fppass_PasspType = reader.Value
                        ElseIf In_PasspValid Then
                            UtasRow.fppass_PasspValid = DateTimeFromString(reader.Value)
                        ElseIf In_PasspCtry Then
                            UtasRow.fppass_PasspCountry = reader.Value
                        ElseIf In_PasspNation Then
                            UtasRow.fppass_PasspNation = reader.Value
                        End If
                    End If

                ElseIf In_Booker Then
                    ' Name, Zip, Cty and the other contact elements occur in both Booker and
                    ' Invoice and raise the same flags. The enclosing In_Booker or In_Invoice
                    ' decides whether the Booker or the Invoice columns of the ticket row get the
                    ' text.
                    If In_Name Then
                        RepjegyRow.fp_BookerName = reader.Value
                    ElseIf In_Zip Then
                        RepjegyRow.fp_BookerZip = reader.Value
                    ElseIf In_Cty Then
                        RepjegyRow.fp_BookerCity = reader.Value
                    ElseIf In_Addr Then
                        RepjegyRow.fp_BookerAddress = reader.Value
                    ElseIf In_Phone Then
                        RepjegyRow.fp_BookerPhone = reader.Value
                    ElseIf In_Cell Then
                        RepjegyRow.fp_BookerCell = reader.Value
                    ElseIf In_Fax Then
                        RepjegyRow.fp_BookerFax = reader.Value
                    ElseIf In_Email Then
                        RepjegyRow.fp_BookerEmail = reader.Value
                    End If

                ElseIf In_Invoice Then
                    If In_Name Then
                        RepjegyRow.fp_InvoiceName = reader.Value
                    ElseIf In_Zip Then
                        RepjegyRow.fp_InvoiceZip = reader.Value
                    ElseIf In_Cty Then
                        RepjegyRow.fp_InvoiceCity = reader.Value
                    ElseIf In_Addr Then
                        RepjegyRow.fp_InvoiceAddress = reader.Value
                    ElseIf In_Phone Then
                        RepjegyRow.fp_InvoicePhone = reader.Value
                    ElseIf In_Cell Then
                        RepjegyRow.fp_InvoiceCell = reader.Value
                    ElseIf In_Fax Then
                        RepjegyRow.fp_InvoiceFax = reader.Value
                    ElseIf In_Bill Then
                        ' Only the exact text "1" counts as true; "0", "true" or a padded " 1"
                        ' store False. Way and Etkt below follow the same rule.
                        RepjegyRow.fp_InvoiceBill = (reader.Value = "1")
                    End If

                ElseIf In_Bookdata Or In_LCCTax Then
                    ' In_LCCTax is let into this branch even outside Bookdata. That way an LCCTax
                    ' placed directly under Booking, as in the sample, reaches the In_LCCTax case
                    ' below.
                    If In_Flight Then
                        If In_Segment Then
                            ' Airline and Stops may follow the Leg, as in the sample above; they go to
                            ' the row of the Leg just read.
                            If In_Leg Or In_Airline Or In_Stops Then
                                If In_Class Then
                                    SegmentRow.fpseg_Class = reader.Value
                                ElseIf In_From Then
                                    ' Only the Ap child of From and To is stored, turned into a
                                    ' key by an exact-code airport lookup, with 0 when the code is
                                    ' unknown. Ctry text is not stored.
                                    If In_Ap Then SegmentRow.fpseg_departureairport_UniId = AirportUniIdFromCode(reader.Value)
                                ElseIf In_To Then
                                    If In_Ap Then SegmentRow.fpseg_arrivalairport_UniId = AirportUniIdFromCode(reader.Value)
                                ElseIf In_Date Then
                                    ' Leg dates normally carry a time in the yyyy-MM-dd HH:mm:ss
                                    ' layout, which DateTimeFromString reads in full.
                                    SegmentRow.fpseg_Date = DateTimeFromString(reader.Value)
                                ElseIf In_Airline Then
                                    If In_Code Then
                                        ' Unlike PltCr on the ticket, this code is passed to the
                                        ' airline lookup without upper-casing.
                                        SegmentRow.fpseg_airline_UniId = AirlineUniIdFromCode(reader.Value)
                                    ElseIf In_Plane Then
                                        SegmentRow.fpseg_Plane = reader.Value
                                    End If
                                ElseIf In_Stops Then
                                    ' Int16.Parse throws on non-numeric Stops text, and the
                                    ' exception ends the whole parse.
                                    SegmentRow.fpseg_Stops = Int16.Parse(reader.Value)
                                ElseIf In_STerm Then
                                    SegmentRow.fpseg_DepartureTerminal = reader.Value
                                ElseIf In_ETerm Then
                                    SegmentRow.fpseg_ArrivalTerminal = reader.Value
                                End If
                            End If
                        End If
                    ElseIf In_Fare Then
                        ' FareRow exists here only because ProcessElement created it for a Pax
                        ' opened inside Fare.
                        If In_Pax Then
                            If In_Type Then
                                FareRow.fpfare_Type = reader.Value
                            ElseIf In_Num Then
                                ' Num is parsed as a Byte, so a count above 255 or non-numeric
                                ' text throws. The Pax end tag multiplies every fare amount by
                                ' this number.
                                FareRow.fpfare_Num = Byte.Parse(reader.Value)
                            ElseIf In_BaseFare Then
                                FareRow.fpfare_BaseFare = CaltaVik.Globals.String2Decimal(reader.Value)
                            ElseIf In_DFare Then
                                FareRow.fpfare_DFare = CaltaVik.Globals.String2Decimal(reader.Value)
                            ElseIf In_Tax Then
                                ' A FormatException from the conversion stores 0 instead of ending
                                ' the parse; the other amounts in this block have no such guard.
                                Try
                                    FareRow.fpfare_Tax = CaltaVik.Globals.String2Decimal(reader.Value)
                                Catch ex As FormatException
                                    FareRow.fpfare_Tax = 0
                                End Try
                            ElseIf In_Total Then
                                FareRow.fpfare_Total = CaltaVik.Globals.String2Decimal(reader.Value)
                            ElseIf In_Svc Then
                                FareRow.fpfare_ServiceFee = CaltaVik.Globals.String2Decimal(reader.Value)
                            End If
                        End If
                    ElseIf In_Summary Then
                            ' Summary values set the ticket columns outright, so GTotal overwrites
                            ' whatever the fare Pax end tags and LCCTax added. In the sample, with
                            ' a zero service fee and a zero starting total, LCCTax adds 150 and
                            ' the fare adds 50386, making 50536. Summary's 50386 then replaces
                            ' that.
                            If In_GTotal Then
                                RepjegyRow.fp_GTotal = CaltaVik.Globals.String2Decimal(reader.Value)
                            ElseIf In_Tax Then
                                RepjegyRow.fp_TAX = CaltaVik.Globals.String2Decimal(reader.Value)
                            ElseIf In_Svc Then
                                RepjegyRow.fp_ServiceFee = CaltaVik.Globals.String2Decimal(reader.Value)
                            ElseIf In_Cur Then
                                ' Currency codes are matched case-insensitively. An unknown code
                                ' stores 1, not 0.
                                RepjegyRow.fp_curr_UniId = CurrencyUniIdFromCode(reader.Value)
                            ElseIf In_ForeignTotal Then
                                RepjegyRow.fp_ForeignGTotal = CaltaVik.Globals.String2Decimal(reader.Value)
                            ElseIf In_ForeignCur Then
                                RepjegyRow.fp_curr_UniId_Foreign = CurrencyUniIdFromCode(reader.Value)
                            End If
                    ElseIf In_LCCTax Then
                            ' LCCTax is read outside Flight and Fare, inside Bookdata or
                            ' directly under Booking as in the sample. It replaces any TAX
                            ' summed from the fares before it (fares after it add theirs), and
                            ' the same amount is added once to GTotal. Because GTotal is added
                            ' to rather than set, the result depends on whether fares or a
                            ' Summary GTotal came before it.
                            RepjegyRow.fp_TAX = 0.0
                            RepjegyRow.fp_TAX = CaltaVik.Globals.String2Decimal(reader.Value)
                            RepjegyRow.fp_GTotal += RepjegyRow.fp_TAX
                    End If
                ElseIf In_Payment Then
                    If In_Type Then
                        ' The payment type is parsed as a Byte and mapped by
                        ' PaymodeUniIdFromNumber, so 3 stores 5 and a number outside 1 to 3 stores
                        ' 0.
                        RepjegyRow.fp_paymode_UniId = PaymodeUniIdFromNumber(Byte.Parse(reader.Value))
                    ElseIf In_TrId Then
                        RepjegyRow.fp_TrId = reader.Value
                    ElseIf In_Auth Then
                        RepjegyRow.fp_Auth = reader.Value
                    ElseIf In_Approve Then
                        RepjegyRow.fp_Approve = reader.Value
                    End If
                Else
                    ' Booking
                    If In_Reference Then
                        RepjegyRow.fp_Reference = reader.Value
                    ElseIf In_AgentPCC Then
                        ' The agency PCC becomes an office key. When no active office has that
                        ' PCC, the center's default office is used instead.
                        RepjegyRow.fp_office_TechId = OfficeTechIdFromPCC(reader.Value)
                    ElseIf In_BookDate Then
                        RepjegyRow.fp_BookDate = DateTimeFromString(reader.Value)
                    ElseIf In_LCC Then
                        RepjegyRow.fp_LCC = reader.Value
                    ElseIf In_Recloc Then
                        RepjegyRow.fp_RecordLocator = reader.Value
                    ElseIf In_Way Then
                        RepjegyRow.fp_Way = (reader.Value = "1")
                    ElseIf In_LTkDay Then
                        RepjegyRow.fp_LTkDay = DateTimeFromString(reader.Value)
                    ElseIf In_Office Then
                        RepjegyRow.fp_Comment = reader.Value
                    ElseIf In_Etkt Then
                        RepjegyRow.fp_ElectronicTicket = (reader.Value = "1")
                    ElseIf In_PltCr Then
                        RepjegyRow.fp_airline_UniId = AirlineUniIdFromCode(reader.Value.ToUpper)
                    End If

                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Raises the flag of the element just opened. For Booking, Pax and Leg it also creates the row
    ''' that ProcessText will fill. Self-closing elements are skipped because XmlTextReader reports
    ''' no end tag for them, so a raised flag would never be lowered; an empty &lt;Booking/&gt; or
    ''' &lt;Pax/&gt; therefore creates no row. Names not listed raise no flag.
    ''' </summary>
    Private Sub ProcessElement(ByRef reader As System.Xml.XmlTextReader)
        If debug Then Console.WriteLine(reader.Name)
        If reader.IsEmptyElement Then
        Else
            Select Case reader.Name

                Case "NetbookBookingList"
                    In_NetbookBookingList = True
                Case "Booking"
                    ' The ticket row is created here but added to istFapadTicket only at
                    ' </Booking>. Leg rows read its fp_UniId in the meantime, so that key must
                    ' already be set by NewRow.
                    RepjegyRow = DirectCast(NetbookDS1.istFapadTicket.NewRow, NetbookDS.istFapadTicketRow)
                    In_Booking = True
                Case "Reference"
                    In_Reference = True
                Case "AgentPCC"
                    In_AgentPCC = True
                Case "BookDate"
                    In_BookDate = True
                Case "LCC"
                    In_LCC = True
                Case "Recloc"
                    In_Recloc = True
                Case "Startpt"
                    In_Startpt = True
                Case "Endpt"
                    In_Endpt = True
                Case "Dep"
                    In_Dep = True
                Case "Arr"
                    In_Arr = True
                Case "Way"
                    In_Way = True
                Case "LTkDay"
                    In_LTkDay = True
                Case "Office"
                    In_Office = True
                Case "Etkt"
                    In_Etkt = True
                Case "PltCr"
                    In_PltCr = True
                Case "Passengers"
                    In_Passengers = True
                Case "Pax"
                    ' The row a Pax creates depends on the section around it: a passenger row
                    ' inside Passengers, a fare row inside Fare, and none elsewhere. In_Pax is
                    ' raised in every case.
                    If In_Passengers Then
                        UtasRow = DirectCast(NetbookDS1.istFapadTicketPassenger.NewRow, NetbookDS.istFapadTicketPassengerRow)
                    ElseIf In_Fare Then
                        FareRow = DirectCast(NetbookDS1.istFapadTicketFare.NewRow, NetbookDS.istFapadTicketFareRow)
                    End If
                    In_Pax = True


                Case "LCCTax"
                    In_LCCTax = True
                Case "Type"
                    In_Type = True
                Case "Title"
                    In_Title = True
                Case "Name"
                    In_Name = True
                Case "BDate"
                    In_BDate = True
                Case "PasspNum"
                    In_PasspNum = True
                Case "PasspType"
                    In_PasspType = True
                Case "PasspValid"
                    In_PasspValid = True
                Case "PasspCtry"
                    In_PasspCtry = True
                Case "PasspNation"
                    In_PasspNation = True
                Case "Booker"
                    In_Booker = True
                Case "Zip"
                    In_Zip = True
                Case "Cty"
                    In_Cty = True
                Case "Addr"
                    In_Addr = True
                Case "Phone"
                    In_Phone = True
                Case "Cell"
                    In_Cell = True
                Case "Fax"
                    In_Fax = True
                Case "Email"
                    In_Email = True
                Case "Invoice"
                    In_Invoice = True
                Case "Bill"
                    In_Bill = True
                Case "Bookdata"
                    In_Bookdata = True
                Case "Flight"
                    In_Flight = True
                Case "Fare"
                    In_Fare = True
                Case "Summary"
                    In_Summary = True
                Case "GTotal"
                    In_GTotal = True
                Case "ForeignTotal"
                    In_ForeignTotal = True
                Case "ForeignCur"
                    In_ForeignCur = True
                Case "Cur"
                    In_Cur = True
                Case "Num"
                    In_Num = True
                Case "BaseFare"
                    In_BaseFare = True
                Case "DFare"
                    In_DFare = True
                Case "Tax"
                    In_Tax = True
                Case "Total"
                    In_Total = True
                Case "Svc"
                    In_Svc = True
                Case "Segment"
                    In_Segment = True
                Case "Leg"
                    ' A Leg outside Segment raises In_Leg but creates no row. The new segment is
                    ' tied to the open Booking by copying the ticket row's key, which the
                    ' post-pass in ParseXml uses to find each ticket's legs.
                    If In_Segment Then
                        SegmentRow = DirectCast(NetbookDS1.istFapadTicketSegment.NewRow, NetbookDS.istFapadTicketSegmentRow)
                        SegmentRow.fpseg_fp_UniId = CInt(RepjegyRow("fp_UniId"))
                    End If

                    In_Leg = True

                Case "Class"
                    In_Class = True
                Case "From"
                    In_From = True
                Case "Ap"
                    In_Ap = True
                Case "Ctry"
                    In_Ctry = True
                Case "To"
                    In_To = True
                Case "Date"
                    In_Date = True
                Case "STime"
                    In_STime = True
                Case "ETime"
                    In_ETime = True
                Case "Airline"
                    In_Airline = True
                Case "Code"
                    In_Code = True
                Case "Plane"
                    In_Plane = True
                Case "Stops"
                    In_Stops = True
                Case "STerm"
                    In_STerm = True
                Case "ETerm"
                    In_ETerm = True
                Case "Payment"
                    In_Payment = True
                Case "TrId"
                    In_TrId = True
                Case "Auth"
                    In_Auth = True
                Case "Approve"
                    In_Approve = True
            End Select
        End If
    End Sub


    ''' <summary>
    ''' Lowers the flag of the element just closed. For Booking, Pax and Leg it first adds the row
    ''' built since the start tag to its table. Section flags such as In_Passengers are still raised
    ''' when Pax and Leg end, which is what lets these cases tell the row kinds apart.
    ''' </summary>
    Private Sub ProcessEndElement(ByVal reader As System.Xml.XmlTextReader)

        If debug Then Console.WriteLine(reader.Name)

        Select Case reader.Name
            Case "NetbookBookingList"
                In_NetbookBookingList = False
            Case "Booking"
                ' The finished ticket joins istFapadTicket only here, after its passenger, fare
                ' and segment rows were already added.
                NetbookDS1.istFapadTicket.Rows.Add(RepjegyRow)
                In_Booking = False
            Case "Reference"
                In_Reference = False
            Case "AgentPCC"
                In_AgentPCC = False
            Case "BookDate"
                In_BookDate = False
            Case "LCC"
                In_LCC = False
            Case "LCCTax"
                In_LCCTax = False
            Case "Recloc"
                In_Recloc = False
            Case "Startpt"
                In_Startpt = False
            Case "Endpt"
                In_Endpt = False
            Case "Dep"
                In_Dep = False
            Case "Arr"
                In_Arr = False
            Case "Way"
                In_Way = False
            Case "LTkDay"
                In_LTkDay = False
            Case "Office"
                In_Office = False
            Case "Etkt"
                In_Etkt = False
            Case "PltCr"
                In_PltCr = False
            Case "Passengers"
                In_Passengers = False
            Case "Pax"
                ' Passenger rows are only added. Fare rows also roll their amounts into the
                ' ticket, each multiplied by Num: Num 2, Total 100, ServiceFee 10 and Tax 30 add
                ' 220 to GTotal, 20 to ServiceFee and 60 to TAX. Each += reads the ticket column
                ' first, so the column needs a starting value from the row's defaults.
                If In_Passengers Then
                    NetbookDS1.istFapadTicketPassenger.Rows.Add(UtasRow)
                ElseIf In_Fare Then
                    RepjegyRow.fp_GTotal += ((FareRow.fpfare_Total + FareRow.fpfare_ServiceFee) * FareRow.fpfare_Num)
                    RepjegyRow.fp_TAX += (FareRow.fpfare_Tax) * FareRow.fpfare_Num
                    RepjegyRow.fp_ExtraFare += ((FareRow.fpfare_ExtraFare) * FareRow.fpfare_Num)
                    RepjegyRow.fp_ServiceFee += ((FareRow.fpfare_ServiceFee) * FareRow.fpfare_Num)
                    NetbookDS1.istFapadTicketFare.Rows.Add(FareRow)

                End If
                In_Pax = False

            Case "Type"
                In_Type = False
            Case "Title"
                In_Title = False
            Case "Name"
                In_Name = False
            Case "BDate"
                In_BDate = False
            Case "PasspNum"
                In_PasspNum = False
            Case "PasspType"
                In_PasspType = False
            Case "PasspValid"
                In_PasspValid = False
            Case "PasspCtry"
                In_PasspCtry = False
            Case "PasspNation"
                In_PasspNation = False
            Case "Booker"
                In_Booker = False
            Case "Zip"
                In_Zip = False
            Case "Cty"
                In_Cty = False
            Case "Addr"
                In_Addr = False
            Case "Phone"
                In_Phone = False
            Case "Cell"
                In_Cell = False
            Case "Fax"
                In_Fax = False
            Case "Email"
                In_Email = False
            Case "Invoice"
                In_Invoice = False
            Case "Bill"
                In_Bill = False
            Case "Bookdata"
                In_Bookdata = False
            Case "Flight"
                In_Flight = False
            Case "Fare"
                In_Fare = False
            Case "Summary"
                In_Summary = False
            Case "GTotal"
                In_GTotal = False
            Case "ForeignTotal"
                In_ForeignTotal = False
            Case "ForeignCur"
                In_ForeignCur = False
            Case "Cur"
                In_Cur = False
            Case "Num"
                In_Num = False
            Case "BaseFare"
                In_BaseFare = False
            Case "DFare"
                In_DFare = False
            Case "Tax"
                In_Tax = False
            Case "Total"
                In_Total = False
            Case "Svc"
                In_Svc = False
            Case "Segment"
                In_Segment = False
            Case "Leg"
                ' Only a Leg closed inside Segment is added, matching where ProcessElement creates
                ' the row.
                If In_Segment Then
                    NetbookDS1.istFapadTicketSegment.Rows.Add(SegmentRow)
                End If
                In_Leg = False
            Case "Class"
                In_Class = False
            Case "From"
                In_From = False
            Case "Ap"
                In_Ap = False
            Case "Ctry"
                In_Ctry = False
            Case "To"
                In_To = False
            Case "Date"
                In_Date = False
            Case "STime"
                In_STime = False
            Case "ETime"
                In_ETime = False
            Case "Airline"
                In_Airline = False
            Case "Code"
                In_Code = False
            Case "Plane"
                In_Plane = False
            Case "Stops"
                In_Stops = False
            Case "STerm"
                In_STerm = False
            Case "ETerm"
                In_ETerm = False
            Case "Payment"
                In_Payment = False
            Case "TrId"
                In_TrId = False
            Case "Auth"
                In_Auth = False
            Case "Approve"
                In_Approve = False
        End Select

    End Sub

    '***  konverziós funkciók  ***'
    Private Function MisterFromString(ByVal mr As String) As Integer
        ' Returns the key of the active istMister row whose upper-cased name equals the
        ' upper-cased title, so case is ignored. ExecuteScalar gives Nothing when no row matches,
        ' and that becomes 0.
        Dim sqlComm As System.Data.SqlClient.SqlCommand
        Dim misterId As Object

        sqlComm = sqlConn.CreateCommand
        sqlComm.CommandText = "SELECT mist_UniId FROM istMister WHERE mist_SysActive=1 AND UPPER(mist_Name)=@name"
        sqlComm.Parameters.AddWithValue("@name", mr.ToUpper)

        misterId = sqlComm.ExecuteScalar()
        If IsNothing(misterId) Then
            Return 0
        Else
            Return CType(misterId, Integer)
        End If

    End Function

    ''' <summary>
    ''' Turns a stored airport key back into its code for Utak2Str. It does not filter on
    ''' airport_SysActive, so inactive airports still print. A key with no row, such as 0 from a
    ''' failed lookup, gives an empty string.
    ''' </summary>
    Private Function AirportCodeFromUniId(ByVal id As Integer) As String
        Dim sqlComm As System.Data.SqlClient.SqlCommand
        Dim ApCode As Object

        sqlComm = sqlConn.CreateCommand
        sqlComm.CommandText = "SELECT airport_Code FROM istAirport WHERE airport_UniId=" & _
            id.ToString

        ApCode = sqlComm.ExecuteScalar()
        If IsNothing(ApCode) Then
            Return ""
        Else
            Return CType(ApCode, String)
        End If
    End Function

    ''' <summary>
    ''' Exact-code lookup among active airports. TOP 1 picks one row if several share the code, and
    ''' 0 means not found.
    ''' </summary>
    Private Function AirportUniIdFromCode(ByVal code As String) As Integer
        Dim sqlComm As System.Data.SqlClient.SqlCommand
        Dim ApCode As Object

        sqlComm = sqlConn.CreateCommand
        sqlComm.CommandText = "SELECT TOP 1 airport_UniId FROM istAirport WHERE airport_SysActive=1 AND " & _
            "airport_Code=@code"
        sqlComm.Parameters.AddWithValue("@code", code)

        ApCode = sqlComm.ExecuteScalar()
        If IsNothing(ApCode) Then
            Return 0
        Else
            Return CType(ApCode, Integer)
        End If
    End Function

    ''' <summary>
    ''' Matches airline_CRSCode among active airlines and returns 0 when nothing matches. It serves
    ''' both segment airlines and the ticket's PltCr.
    ''' </summary>
    Private Function AirlineUniIdFromCode(ByVal code As String) As Integer
        Dim sqlComm As System.Data.SqlClient.SqlCommand
        Dim allCode As Object

        sqlComm = sqlConn.CreateCommand
        sqlComm.CommandText = "SELECT TOP 1 airline_UniId FROM istAirline WHERE airline_SysActive=1 AND " & _
            "airline_CRSCode=@code"
        sqlComm.Parameters.AddWithValue("@code", code)

        allCode = sqlComm.ExecuteScalar()
        If IsNothing(allCode) Then
            Return 0
        Else
            Return CType(allCode, Integer)
        End If
    End Function

    ''' <summary>
    ''' The code is upper-cased on both sides, so "huf" matches "HUF". A missing currency returns 1,
    ''' whereas the other lookups return 0.
    ''' </summary>
    Private Function CurrencyUniIdFromCode(ByVal code As String) As Integer
        Dim sqlComm As System.Data.SqlClient.SqlCommand
        Dim curCode As Object

        sqlComm = sqlConn.CreateCommand
        sqlComm.CommandText = "SELECT TOP 1 curr_UniId FROM istCurrency WHERE curr_SysActive=1 AND " & _
            "UPPER(curr_Name)=@code"
        sqlComm.Parameters.AddWithValue("@code", code.ToUpper)

        curCode = sqlComm.ExecuteScalar()
        If IsNothing(curCode) Then
            Return 1
        Else
            Return CType(curCode, Integer)
        End If
    End Function

    ''' <summary>
    ''' Maps the feed's payment numbers to paymode keys: 1 and 2 map to themselves and 3 maps to 5.
    ''' Any other number reaches no Return and yields 0, the Integer default.
    ''' </summary>
    Private Function PaymodeUniIdFromNumber(ByVal num As Byte) As Integer
        Select Case num
            Case 1
                Return 1
            Case 2
                Return 2
            Case 3
                Return 5
        End Select
    End Function

    ''' <summary>
    ''' Cuts the string by fixed character positions instead of parsing it, so the separators are
    ''' never checked but each field must sit in its column. From 19 characters the seconds are
    ''' read; from 16 to 18 the seconds are 0; shorter strings give midnight of the date. A string
    ''' shorter than 10 characters makes Substring throw.
    ''' </summary>
    Private Function DateTimeFromString(ByVal dates As String) As DateTime
        ' 2003-03-01 12:45:40
        ' 0123456789012345678
        '           1 
        '    0 1 2 3 4 5 6 7
        '        22
        '    8 9 0 1 2 3 4 5

        If dates.Length >= 19 Then
            Return New DateTime(Int32.Parse(dates.Substring(0, 4)), Int32.Parse(dates.Substring(5, 2)), _
                Int32.Parse(dates.Substring(8, 2)), Int32.Parse(dates.Substring(11, 2)), _
                Int32.Parse(dates.Substring(14, 2)), Int32.Parse(dates.Substring(17, 2)))
        ElseIf dates.Length >= 16 Then
            Return New DateTime(Int32.Parse(dates.Substring(0, 4)), Int32.Parse(dates.Substring(5, 2)), _
                Int32.Parse(dates.Substring(8, 2)), Int32.Parse(dates.Substring(11, 2)), _
                Int32.Parse(dates.Substring(14, 2)), 0)
        Else
            Return New DateTime(Int32.Parse(dates.Substring(0, 4)), Int32.Parse(dates.Substring(5, 2)), _
                Int32.Parse(dates.Substring(8, 2)))
        End If
    End Function

    ''' <summary>
    ''' Looks up the active office for the PCC. When none matches, the same command is reused to
    ''' read the center's default office key. That Object is converted to Integer on return, so
    ''' Nothing from an empty istCenter becomes 0.
    ''' </summary>
    Private Function OfficeTechIdFromPCC(ByVal pcc As String) As Integer
        Dim sqlComm As System.Data.SqlClient.SqlCommand
        Dim fx As Object

        sqlComm = sqlConn.CreateCommand
        sqlComm.CommandText = "SELECT office_TechId FROM istOffice WHERE office_SysActive=1 AND " & _
            "office_PCC=@pcc"
        sqlComm.Parameters.AddWithValue("@pcc", pcc)

        fx = sqlComm.ExecuteScalar()
        If IsNothing(fx) Then
            sqlComm.CommandText = "SELECT center_DefaultFT_office_TechId FROM istCenter WHERE center_SysActive=1"
            Return sqlComm.ExecuteScalar()
        Else
            Return CType(fx, Integer)
        End If
    End Function

    ''' <summary>
    ''' Builds route text from a ticket's legs in order. Each departure code is followed by "-&gt;".
    ''' When a leg does not start where the previous one ended, the previous arrival and a comma are
    ''' inserted first, and the last arrival closes the string. Legs A to B and B to C give
    ''' "A-&gt;B-&gt;C"; A to B and C to D give "A-&gt;B,C-&gt;D". Every leg needs both airport keys
    ''' filled. With no legs, res is never assigned and Nothing is returned.
    ''' </summary>
    Private Function Utak2Str(ByVal utak() As DataRow) As String
        Dim i As Integer
        Dim res As String

        For i = 0 To utak.Length - 1

            If i > 0 Then
                If CType(utak(i - 1).Item("fpseg_arrivalairport_UniId"), Integer) <> CType(utak(i).Item("fpseg_departureairport_UniId"), Integer) Then
                    res += AirportCodeFromUniId(CType(utak(i - 1).Item("fpseg_arrivalairport_UniId"), Integer)) + ","
                End If
            End If
            res += AirportCodeFromUniId(CType(utak(i).Item("fpseg_departureairport_UniId"), Integer)) + "->"
        Next

        If utak.Length > 0 Then res += AirportCodeFromUniId(CType(utak(utak.Length - 1).Item("fpseg_arrivalairport_UniId"), Integer))

        Return res
    End Function

    ''' <summary>
    ''' Reads the current time from the database server, not from the local clock, so the connection
    ''' must be open when this is called.
    ''' </summary>
    Private Function SqlGetdate() As Date
        Dim sqlComm As System.Data.SqlClient.SqlCommand

        sqlComm = sqlConn.CreateCommand
        sqlComm.CommandText = "SELECT GETDATE()"

        Return sqlComm.ExecuteScalar()
    End Function


#End Region

End Class
