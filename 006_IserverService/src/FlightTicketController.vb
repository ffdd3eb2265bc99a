' Reads airline ticket files from a center's folder into SQL Server and then moves them to an
' archive subfolder. ImportTickets lists the files and picks a parser by file extension. It passes
' each parser run's tickets to SaveTicketsSQL, which writes them all inside one transaction; the
' files that run consumed are archived only when that transaction commits. SaveTicketsSQL branches
' on each ticket's MIR type. New tickets go through CreateNewTicketRecord; exchanges, refunds,
' voids, cancelled refunds and unvoids first find the earlier record with SearchForActiveTicket,
' change its state and may issue invoice corrections or cancellations. Helpers that take the
' SqlCommand run on the open transaction and overwrite its CommandText, so they must run one after
' another on one thread.
Imports System.Timers
Imports System.Data.SqlClient
Imports FlightTicket
Imports FlightTicket.Globals
Imports System.Net.Mail
Imports colombus_dll.NU_SQL
Imports CaltaVik
Imports CaltaVik.Exceptions
Imports System.Threading
Imports System.IO
Imports colombus_dll.serviceplus

''' <summary>
''' Holds one center's settings, one SqlConnection and the import timer; apart from the constructor,
''' ImportTickets is the only public member and every other member serves it.
''' </summary>
Public Class FlightTicketController

    ' data members
    Private Logger As AgentLogger
    ''' <summary>
    ''' Keys are full file names and values count how often a parser was started on that file; being
    ''' a field, the counts carry over from one ImportTickets run to the next.
    ''' </summary>
    Private FailCounter As New Hashtable
    ''' <summary>
    ''' Row of center settings, read for the ticket folder path (center_CRSFilePath) and the
    ''' invoicing switch center_FlightTicketInvoicing.
    ''' </summary>
    Private CenterRow As DataRow
    ''' <summary>
    ''' Not opened by the constructor: SaveTicketsSQL opens it for each batch and closes it in its
    ''' Finally, and the lookup helpers hand it to CaltaVik.Globals.ExecuteScalar.
    ''' </summary>
    Private SqlConn As SqlConnection

    ''' <summary>
    ''' Subfolder of crs_path that receives files once they are imported, or once they are forced
    ''' out after repeated parser starts.
    ''' </summary>
    Private TicketImportBackupDir = "imported_tickets"
    ''' <summary>
    ''' Folder scanned for ticket files; the constructor ensures it ends with a separator so that
    ''' file and folder names can be appended by plain concatenation.
    ''' </summary>
    Private crs_path As String
    ''' <summary>
    ''' Set back to Enabled at the end of every ImportTickets run, whether that run succeeded or
    ''' threw.
    ''' </summary>
    Private FlightTicketTimer As Timers.Timer

    ' constructor
    Sub New(ByVal _centerrow As DataRow, ByVal conn As SqlConnection, ByVal _fttimer As Timers.Timer, ByVal _logger As AgentLogger)
        CenterRow = _centerrow
        crs_path = CenterRow("center_CRSFilePath")
        ' A path without a trailing separator gets a backslash, so C:\crs becomes C:\crs\ while
        ' C:/crs/ is kept as it is.
        If Not crs_path.EndsWith("\") And Not crs_path.EndsWith("/") Then crs_path = crs_path & "\"

        SqlConn = conn
        FlightTicketTimer = _fttimer
        Logger = _logger
    End Sub

    ' methods
    Public Function ImportTickets() As Boolean
        ' Scans crs_path, parses each ticket file, saves the tickets through SaveTicketsSQL and
        ' archives the files whose tickets were committed. An error on one file is logged and the
        ' loop goes on with the next file. The method returns True when the loop completes; an
        ' exception thrown outside the loop reaches the caller after the Finally has logged the
        ' totals and re-enabled the timer.
        Logger.log("Flight ticket importer is working...", "ImportTickets", EventLogEntryType.Information, True)
        ' Per-type counts of tickets whose batch was committed, used only for the summary lines
        ' logged in Finally.
        Dim galimports As Integer = 0
        Dim airimports As Integer = 0

        Dim tickets As Ticket()
        Dim allsuccess As Boolean = False

        Dim tparser As TicketParser
        Dim crs_code As CaltaVik.Enums.SupportedCRS
        ' The outer Try has no Catch, only the Finally below, so its clean-up runs on every exit.
        Try
            Dim fs As FileStream
            Dim sr As StreamReader
            Dim maxmirfile As String
            Try
                ' The first line of mirfile.txt is the highest .mir file name that may be read.
                ' When the file is missing, maxmirfile stays Nothing, which means no limit.
                fs = New FileStream(crs_path & "mirfile.txt", FileMode.Open)
                sr = New StreamReader(fs)
                maxmirfile = sr.ReadLine
            Catch Filerror As FileNotFoundException
                'no restriction if the file does not exist
            Catch ex As Exception
                Logger.log(ex.ToString, "ImportTickets", EventLogEntryType.Warning, False)
            Finally
                ' Closing here covers both the read and the failure path; sr or fs is still
                ' Nothing when opening failed.
                If Not IsNothing(sr) Then sr.Close()
                If Not IsNothing(fs) Then fs.Close()
            End Try


            ' Amadeus-type names come first and Galileo-type names after them in one array, so 2
            ' and 3 names take indices 0–1 and 2–4. The FindIndex call below searches this array
            ' forward from the current index.
            Dim air_files As String() = TicketFileNames.GetTicketNames(crs_path, TicketEnums.SupportedTickets.Amadeus)
            Dim mir_files As String() = TicketFileNames.GetTicketNames(crs_path, TicketEnums.SupportedTickets.Galileo)
            Dim tickets_files As String()
            ' With no files at all the upper bound is -1, which gives an empty array and a loop
            ' that never runs.
            ReDim tickets_files(air_files.Length + mir_files.Length - 1)
            Array.Copy(air_files, tickets_files, air_files.Length)
            Array.Copy(mir_files, 0, tickets_files, air_files.Length, mir_files.Length)

            ' ix is also advanced inside the body when one parser consumed several files, so this
            ' loop skips the files already handled.
            For ix As Integer = 0 To tickets_files.Length - 1
                Dim filename As String = tickets_files(ix)
                Try

                    If filename.ToLower.EndsWith(".mir") Then

                        ' Names are compared as strings. A .mir name that sorts after the limit
                        ' read from mirfile.txt gets no parser and stays in the folder for a later
                        ' run.
                        If IsNothing(maxmirfile) OrElse New FileInfo(filename).Name <= maxmirfile Then

                            Logger.log("Loading MIR " & filename & " ...", "ImportTickets", EventLogEntryType.Information, False)
                            tparser = New GalileoParser(filename)
                            ' crs_code tells SaveTicketsSQL and the counters below which rules
                            ' apply to this parser's tickets.
                            crs_code = Enums.SupportedCRS.Galileo

                        Else
                            Logger.log("Incomplete MIR file detected: " & filename & ", ignored.", "ImportTickets", EventLogEntryType.Warning, False)
                        End If

                    End If

                    ' A name matching neither extension branch leaves tparser Nothing, so the file
                    ' is skipped and left untouched.
                    If filename.ToLower.EndsWith(".air") Or filename.ToLower.EndsWith(".txt") Then

                        Logger.log("Loading AIR " & filename & " ...", "ImportTickets", EventLogEntryType.Information, False)
                        tparser = New AmadeusParser(filename)
                        crs_code = Enums.SupportedCRS.Amadeus

                    End If

                    ' Parser started.
                    If Not IsNothing(tparser) Then

                        ' Check if file failed to parse 3 times in a row.
                        If FailCounter.ContainsKey(filename) Then
                            ' The count rises before parsing. On the fourth start for the same
                            ' file, that file is archived without being parsed and its count is
                            ' set back to 0.
                            FailCounter(filename) += 1
                        Else
                            FailCounter(filename) = 1
                        End If

                        If FailCounter(filename) > 3 Then

                            Logger.log("File (" & filename & ") failed 3 times. Forcing backup.", "ImportTickets", EventLogEntryType.Error, False)
                            Logger.Log2Mitenia(51, filename)
                            BackupTicketFile(filename)
                            FailCounter(filename) = 0
                            Continue For

                        End If

                        ' Parse.
                        Dim ticketsaved As Boolean = False
                        Dim backup_enabled As Boolean = True
                        ' StartParse gives Nothing when the file yields no ticket, and the
                        ' parser's error_message then says why.
                        tickets = tparser.StartParse

                        ' No ticket returned from parser.
                        If IsNothing(tickets) Then
                            Logger.log("No ticket returned from the parser: " & tparser.error_message, "ImportTickets", EventLogEntryType.Warning, False)
                            Logger.NusqlLog(91, 0, 0, "ImportTickets()", filename, tparser.error_message, "", "", Nothing)
                            Logger.Log2Mitenia(91, tparser.error_message)       'nem jött vissza repjegy
                        Else
                            ticketsaved = True
                        End If

                        ' Save it to SQL.
                        If ticketsaved Then

                            ' False means the batch was rolled back; backup_enabled then keeps
                            ' every consumed file in the folder for the next run.
                            backup_enabled = SaveTicketsSQL(tickets, crs_code)

                            ' Increase the ticket counter if ticket saving succeeds.
                            If backup_enabled Then
                                Select Case crs_code
                                    Case Enums.SupportedCRS.Amadeus
                                        If Not IsNothing(tickets) Then
                                            airimports += tickets.Length
                                        End If
                                    Case Enums.SupportedCRS.Galileo
                                        If Not IsNothing(tickets) Then
                                            galimports += tickets.Length
                                        End If
                                End Select
                            End If

                        End If

                        ' The parser may read past its starting file, and tparser.filename
                        ' names the last file it consumed. Every file from the current index
                        ' up to that one is archived, and ix is moved onto it so the For loop
                        ' does not open those files again. For example, a parser started at
                        ' index 2 that reports the name at index 4 archives files 2 and 3 here
                        ' and file 4 below, and the next iteration starts at 5. When saving
                        ' failed, the index still moves but nothing is archived, so the same
                        ' files are tried again on the next run. Names are compared without
                        ' their folder (the parser joins the next part's name with "\"); a last
                        ' name missing from the list leaves ix on the starting file.
                        Dim lastix As Integer = Array.FindIndex(tickets_files, ix, Function(f) String.Compare(New FileInfo(f).Name, New FileInfo(tparser.filename).Name, True) = 0)
                        While ix < lastix
                            If backup_enabled Then BackupTicketFile(tickets_files(ix))
                            ix += 1
                        End While

                        If backup_enabled Then BackupTicketFile(tickets_files(ix))
                        Logger.log("Advancing to file: " & tickets_files(ix), "ImportTickets", EventLogEntryType.Information, True)

                    End If 'tparser registered

                Catch ex As Exception
                    Logger.log("File parser (" & filename & ") failed: " & ex.ToString, "ImportTickets", EventLogEntryType.Warning, False)
                Finally
                    ' Cleared in Finally, even after an exception, so that a later file matching
                    ' no extension does not reuse this parser.
                    tparser = Nothing
                End Try
            Next

            ' Reached only when no exception escaped the loop; per-file errors are caught inside
            ' it.
            allsuccess = True

        Finally
            If galimports > 0 Then Logger.log("Galileo ticket import finished: " & galimports.ToString & " tickets processed.", "ImportTickets", EventLogEntryType.Information, False)
            If airimports > 0 Then Logger.log("Amadeus ticket import finished: " & airimports.ToString & " tickets processed.", "ImportTickets", EventLogEntryType.Information, False)
            ' Runs whether the import finished or threw, so the timer keeps firing after a failed
            ' run.
            FlightTicketTimer.Enabled = True
            Logger.log("Flight ticket import done.", "ImportTickets", EventLogEntryType.Information, False)
        End Try

        Return allsuccess

    End Function


    ''' <summary>
    ''' When the center has invoicing enabled, runs istInvoiceFlightTicketSP_Delete on invoice
    ''' inv_UniId, replacing the original ticket record id with the new one at the given price and
    ''' tax. The scalar it returns is logged as the correction invoice. It runs on the caller's
    ''' transaction command, so an SQL error rolls back the whole batch.
    ''' </summary>
    Private Sub InvoiceCorrection(ByRef my_sqlc As SqlCommand, ByVal inv_UniId As Integer, ByVal ft_UniIdOriginal As Integer, ByVal ft_UniIdNew As Integer, ByVal ft_PriceFlightTicket As Decimal, ByVal ft_PriceTax As Decimal, ByVal crs As CaltaVik.Enums.SupportedCRS)

        If Me.CenterRow("center_FlightTicketInvoicing") Then

            Dim SqlComm As String = ""

            If crs = Enums.SupportedCRS.Amadeus Then
                SqlComm = "SELECT inv_curr_UniId FROM istInvoice WHERE inv_UniId=" & inv_UniId.ToString
                my_sqlc.CommandText = SqlComm
                ' For SupportedCRS.Amadeus, an invoice in any other currency id gets no
                ' correction; the method logs this and returns without touching the invoice.
                If CInt(my_sqlc.ExecuteScalar) <> 1 Then ' curr_UniId = 1 <=> HUF
                    Logger.log("Correction invoice NOT generated because original invoice not HUF.", "InvoiceCorrection", EventLogEntryType.Information, False)
                    Logger.NusqlLog(125, 0, 0, "InvoiceCorrection", "Nem HUF-os számla.", "", "", "", my_sqlc)
                    Exit Sub
                End If
            End If

            ' Decimals are formatted with the current culture, so a decimal comma is turned into a
            ' point for the SQL literal: 1234,50 becomes 1234.50.
            SqlComm = "EXEC istInvoiceFlightTicketSP_Delete " & inv_UniId.ToString & ", " & ft_UniIdOriginal.ToString & ", " & ft_UniIdNew.ToString & ", " & ft_PriceFlightTicket.ToString.Replace(",", ".") & ", " & ft_PriceTax.ToString.Replace(",", ".")
            Logger.log(SqlComm, "InvoiceCorrection", EventLogEntryType.Information, True)

            my_sqlc.CommandText = SqlComm
            Dim CorrInvId As String = my_sqlc.ExecuteScalar

            Logger.log("Correction invoice generated: " & CorrInvId, "InvoiceCorrection", EventLogEntryType.Information, False)
            Logger.NusqlLog(125, 0, 0, "InvoiceCorrection", CorrInvId, "", "", "", my_sqlc)

        End If

    End Sub

    ''' <summary>
    ''' Works out the amounts of a correction for an exchange or refund and passes them to
    ''' InvoiceCorrection. Price and tax start from the new values plus the old record's extras. The
    ''' invoicing center's settings then decide whether registration and handling fees join the
    ''' price or the tax.
    ''' </summary>
    Private Sub InvoiceCorrectionRefund(ByRef my_sqlc As SqlCommand, ByVal ft_row As DataRow, ByVal UniIdOriginal As Integer, ByVal UniIdNew As Integer, _
                                                ByVal new_price As Decimal, ByVal new_tax As Decimal, ByVal crs As Enums.SupportedCRS, ByVal ticket As Ticket)

        ' Example: new_price 100 with ft_PriceExtra 5, and new_tax 30 with ft_TAXExtra 0, give 105
        ' and 30.
        Dim ft_PriceFlightTicket As Double = new_price + ft_row("ft_PriceExtra")
        Dim ft_PriceTax As Double = new_tax + ft_row("ft_TAXExtra")
        Dim regfeetoprice, regfeetotax, regfeeseparate As Boolean
        Dim SqlComm As String

        ' The three flags come from the center that owns the original invoice, reached through
        ' istInvoice, and not from CenterRow.
        SqlComm = "SELECT center_FTRegFeeToPrice FROM istCenter, istInvoice WHERE center_UniId=inv_center_UniId AND inv_UniId=" & ft_row("ft_inv_UniId").ToString
        my_sqlc.CommandText = SqlComm
        regfeetoprice = my_sqlc.ExecuteScalar
        SqlComm = "SELECT center_FTRegFeeToTAX FROM istCenter, istInvoice WHERE center_UniId=inv_center_UniId AND inv_UniId=" & ft_row("ft_inv_UniId").ToString
        my_sqlc.CommandText = SqlComm
        regfeetotax = my_sqlc.ExecuteScalar
        SqlComm = "SELECT center_FTRegFeeSeparate FROM istCenter, istInvoice WHERE center_UniId=inv_center_UniId AND inv_UniId=" & ft_row("ft_inv_UniId").ToString
        my_sqlc.CommandText = SqlComm
        regfeeseparate = my_sqlc.ExecuteScalar

        ' Price takes precedence over tax: with both flags set, the fees go to the price only.
        ' With fees of 10 and 2, the price of 105 above becomes 117.
        If regfeetoprice Then
            ft_PriceFlightTicket += ft_row("ft_RegistrationFee") + ft_row("ft_HandlingFee")
            'Szervízköltség nulla számlán ugyan nem számítható fel az eredeti díjtétel helyesbítés esetén sem!
        ElseIf regfeetotax Then
            ft_PriceTax += ft_row("ft_RegistrationFee") + ft_row("ft_HandlingFee")
        ElseIf Not regfeeseparate Then
            'ha csak vonal alatt kezeljük, akkor a következő javítás mégsem jó!!!

        End If

        'Ha vissza lett számlázva a korábbi csere költsége is, akkor azt is vissza kell fizessük.
        If crs = CaltaVik.Enums.SupportedCRS.Galileo Then
            ' Only SupportedCRS.Galileo exchange tickets add back the fees of the first ticket in
            ' the exchange chain, and only when the old record's own exchange number leads to a
            ' retired C record.
            Select Case ticket.mir_tipus
                Case FlightTicket.TicketEnums.MIRType.Exchange
                    ' The chain's first ticket is traced from the new ticket's exchanged number,
                    ' while restore_cost is looked up from the old record's exchange number.
                    Dim ft_row_first As DataRow = Me.GetFirstFlightTicket(ticket.csere_jegyszam, my_sqlc)
                    Dim restore_cost As DataRow = Me.GetPreviousFlightTicket(ft_row.Item("ft_ExchangeNumber"), my_sqlc)
                    'Csak akkor, ha megelőzően volt csere (és ezért számoltunk fel működési költséget)!
                    If Not restore_cost Is Nothing Then
                        ' The refunded fees are read from the chain's first ticket, not from
                        ' ft_row.
                        Dim cost_refund As Double = ft_row_first.Item("ft_RegistrationFee") + ft_row_first.Item("ft_HandlingFee")
                        If regfeetoprice Then
                            ft_PriceFlightTicket += cost_refund
                        ElseIf regfeetotax Then
                            ft_PriceTax += cost_refund
                        End If
                    End If
            End Select
        End If

        ' The correction always targets the invoice of the original record ft_row.
        InvoiceCorrection(my_sqlc, ft_row("ft_inv_UniId"), UniIdOriginal, UniIdNew, ft_PriceFlightTicket, ft_PriceTax, crs)

    End Sub

    ''' <summary>
    ''' Cancels a whole invoice through istInvoiceSP_Delete, again only when the center has
    ''' invoicing enabled. It is used when a voided ticket was the only content of its invoice.
    ''' </summary>
    Private Sub InvoiceStorno(ByRef my_sqlc As SqlCommand, ByVal inv_UniId As Integer)

        If Me.CenterRow("center_FlightTicketInvoicing") Then

            Dim SqlComm As String = "EXEC istInvoiceSP_Delete " & inv_UniId.ToString & ", 0, 0, 0, 1"
            Logger.log(SqlComm, "InvoiceStorno", EventLogEntryType.Information, True)

            my_sqlc.CommandText = SqlComm
            my_sqlc.ExecuteNonQuery()

        End If

    End Sub

    ''' <summary>
    ''' Runs on the transaction's command and finds the country of an active airport through its
    ''' city and region; when nothing matches, the result is 0.
    ''' </summary>
    Private Function GetCountryUniIdByAirportIATA(ByVal iata_code As String, ByVal mySqlc As SqlCommand) As Integer

        Dim SqlComm As String = "" & _
            "SELECT region_country_UniId " & _
            " FROM istRegion, istCity, istAirport " & _
            " WHERE " & _
            "  city_region_UniId=region_UniId AND " & _
            "  airport_SysActive=1 AND airport_city_UniId=city_UniId AND airport_Code='" & SqlEscape(iata_code) & "'"

        mySqlc.CommandText = SqlComm
        Dim countryrecord As Object = mySqlc.ExecuteScalar()
        If IsNothing(countryrecord) Then
            Return 0
        Else
            Return CInt(countryrecord)
        End If

    End Function

    ''' <summary>
    ''' Looks up the active airline by its CRS code through CaltaVik.Globals.ExecuteScalar on the
    ''' shared connection, not on the transaction's command.
    ''' </summary>
    Private Function GetAirlineUniIdByCRS(ByVal crs_code As String) As Integer

        Dim da_uniid As Integer
        Dim SqlComm As String = "SELECT airline_UniId FROM istAirline WHERE airline_SysActive=1 AND airline_CRSCode='" & SqlEscape(crs_code) & "'"

        da_uniid = CaltaVik.Globals.ExecuteScalar(SqlComm, SqlConn, True)

        If Not IsNothing(da_uniid) AndAlso Not IsDBNull(da_uniid) Then
            Return da_uniid
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' The column searched depends on the ticket type: office_AmadeusCode for Amadeus tickets,
    ''' office_PCC for Galileo ones. Any other type leaves offtechid at 0.
    ''' </summary>
    Private Function GetOfficeTechIdByPCC(ByVal pcc_code As String, ByVal ticketType As TicketEnums.SupportedTickets) As Integer

        Dim offtechid As Integer = 0

        Select Case ticketType
            Case TicketEnums.SupportedTickets.Amadeus
                offtechid = CaltaVik.Globals.ExecuteScalar("SELECT office_TechId FROM istOffice WHERE office_AmadeusCode='" & SqlEscape(pcc_code) & "' AND office_SysActive=1", SqlConn, True)
            Case TicketEnums.SupportedTickets.Galileo
                offtechid = CaltaVik.Globals.ExecuteScalar("SELECT office_TechId FROM istOffice WHERE office_PCC='" & SqlEscape(pcc_code) & "' AND office_SysActive=1", SqlConn, True)
        End Select

        ' An empty code or a 0 result falls back to the active center's default ticket office, and
        ' ISNULL turns a missing default into 0.
        If pcc_code <> "" AndAlso Not IsNothing(offtechid) AndAlso Not IsDBNull(offtechid) AndAlso offtechid <> 0 Then
            Return offtechid
        Else
            offtechid = CaltaVik.Globals.ExecuteScalar("SELECT ISNULL(center_DefaultFT_office_TechId,0) FROM istCenter WHERE center_SysActive=1", SqlConn, True)
            Return offtechid
        End If

    End Function

    ''' <summary>
    ''' True when an active office carries the code, using the same per-type column as
    ''' GetOfficeTechIdByPCC.
    ''' </summary>
    Private Function IsOwnOfficePCC(ByVal pcc As String, ByVal ticketType As TicketEnums.SupportedTickets) As Boolean
        Dim offtechid As Object

        Select Case ticketType
            Case TicketEnums.SupportedTickets.Amadeus
                offtechid = CaltaVik.Globals.ExecuteScalar("SELECT office_TechId FROM istOffice WHERE office_AmadeusCode='" & SqlEscape(pcc) & "' AND office_SysActive=1", SqlConn, True)
            Case TicketEnums.SupportedTickets.Galileo
                offtechid = CaltaVik.Globals.ExecuteScalar("SELECT office_TechId FROM istOffice WHERE office_PCC='" & SqlEscape(pcc) & "' AND office_SysActive=1", SqlConn, True)
        End Select

        If Not IsNothing(offtechid) AndAlso Not IsDBNull(offtechid) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function GetClientTechIdByPCC(ByVal pcc_code As String, ByVal ticketType As TicketEnums.SupportedTickets) As Integer

        ' A code found among the active offices gives 0 without querying istClient; otherwise
        ' ISNULL maps a NULL client id to 0.
        If IsOwnOfficePCC(pcc_code, ticketType) Then Return 0

        Return CaltaVik.Globals.ExecuteScalar("SELECT ISNULL(client_TechId, 0) FROM istClient WHERE client_SysActive=1 AND client_PCC='" & SqlEscape(pcc_code) & "'", SqlConn, True)

    End Function

    ''' <summary>
    ''' Matches the agent code only among active users of the given active office, so the same code
    ''' in another office is not picked.
    ''' </summary>
    Private Function GetUserTechIdByPCC(ByVal user_pcc_code As String, ByVal office_techid As Integer) As Integer

        Dim usertechid As Integer = CaltaVik.Globals.ExecuteScalar("SELECT user_TechId FROM istUser, istOffice WHERE user_office_TechId=office_TechId AND user_Code='" & SqlEscape(user_pcc_code) & "' AND user_SysActive=1 AND office_SysActive=1 AND office_TechId=" & office_techid.ToString, SqlConn, True)
        If Not IsNothing(usertechid) AndAlso Not IsDBNull(usertechid) Then
            Return usertechid
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Logs an event tagged with the office and agent that issued the ticket. Lookup errors are
    ''' caught and turned into False, so they do not leave this method and cannot break
    ''' SaveTicketsSQL's ticket loop.
    ''' </summary>
    Private Function NusqlLog(ByVal eventtype_uniid As Integer, ByVal repjegy As Ticket, ByVal form As String, _
                                   Optional ByVal p1 As String = "", Optional ByVal p2 As String = "", _
                                     Optional ByVal p3 As String = "", Optional ByVal p4 As String = "") As Boolean

        Try

            Dim officetechid As Integer = Me.GetOfficeTechIdByPCC(repjegy.jegykiallito_iroda_pcc, repjegy.ticket_type)
            Dim usertechid As Integer = Me.GetUserTechIdByPCC(repjegy.jegykiallito_ugynok, officetechid)
            Return Logger.NusqlLog(eventtype_uniid, officetechid, usertechid, form, p1, p2, p3, p4, Nothing)

        Catch ex As Exception
            Logger.log(ex.ToString, "NusqlLog", EventLogEntryType.Warning, False)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Resolves a currency id from the name the parser supplied, such as HUF.
    ''' </summary>
    Private Function GetCurrencyUniIdByName(ByVal curr_name As String) As Integer

        Dim da_uniid As Integer = CaltaVik.Globals.ExecuteScalar("SELECT curr_UniId FROM istCurrency WHERE curr_Name='" & SqlEscape(curr_name) & "'", SqlConn, True)
        If Not IsNothing(da_uniid) AndAlso Not IsDBNull(da_uniid) Then
            Return da_uniid
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Inserts one ticket through istFlightTicketSP_Insert, then its segments, taxes and payments,
    ''' all on the caller's transaction command. It returns the new ft_UniId, which the stored
    ''' procedure hands back as a scalar.
    ''' </summary>
    Private Function CreateNewTicketRecord(ByRef my_sqlc As SqlCommand, ByVal repjegy As Ticket) As Integer

        Dim SqlComm As String = "EXEC istFlightTicketSP_Insert "
        ' Normal, manual, exchange and missing MIRs become active 'N' records; refunds become
        ' inactive 'R' and voids or spoiled tickets inactive 'V'. MIRType.Unknown becomes an
        ' inactive record with an empty type.
        If repjegy.mir_tipus <> TicketEnums.MIRType.Unknown Then
            Select Case repjegy.mir_tipus
                Case TicketEnums.MIRType.RegularMir, TicketEnums.MIRType.NonAccountingMir, _
                        TicketEnums.MIRType.Exchange, TicketEnums.MIRType.DualMir
                    SqlComm = SqlComm & "@ft_SysActive=1, @ft_Type='N', "
                Case TicketEnums.MIRType.Refund
                    SqlComm = SqlComm & "@ft_SysActive=0, @ft_Type='R', "
                Case TicketEnums.MIRType.Void, TicketEnums.MIRType.Spoiled
                    SqlComm = SqlComm & "@ft_SysActive=0, @ft_Type='V', "
            End Select
        Else
            SqlComm = SqlComm & "@ft_SysActive=0, @ft_Type='', "
        End If
        SqlComm = SqlComm & "@ft_airlines_UniId=" & Me.GetAirlineUniIdByCRS(repjegy.legitars_kodjaCRS).ToString & ", "
        SqlComm = SqlComm & "@ft_inv_UniId=0, "
        ' Booking and issuing offices are resolved separately, each from its own code, and each
        ' falls back to the center's default office when its code is unknown.
        Dim bookingoffice_TechId As Integer = Me.GetOfficeTechIdByPCC(repjegy.foglalo_iroda_pcc, repjegy.ticket_type)
        Dim jegykiallito_OfficeTechId As Integer = Me.GetOfficeTechIdByPCC(repjegy.jegykiallito_iroda_pcc, repjegy.ticket_type)
        Dim bookinguser_TechId As Integer
        Dim jegykiallito_UserTechId As Integer
        ' Only the last two characters of the booking agent field form the agent code, so ABCXY
        ' gives XY. A value of two characters or fewer leaves both user ids at 0.
        If Not IsNothing(repjegy.foglalo_ugynok) AndAlso repjegy.foglalo_ugynok.Length > 2 Then
            bookinguser_TechId = Me.GetUserTechIdByPCC(repjegy.foglalo_ugynok.Substring(repjegy.foglalo_ugynok.Length - 2, 2).Trim, bookingoffice_TechId)
            ' The issuing user id is filled only when the issuer equals that two-character code;
            ' otherwise it stays 0, even if the issuer exists.
            If repjegy.foglalo_ugynok.Substring(repjegy.foglalo_ugynok.Length - 2, 2).Equals(repjegy.jegykiallito_ugynok) Then
                jegykiallito_UserTechId = bookinguser_TechId
            End If

        End If
        SqlComm = SqlComm & "@ft_user_TechId=" & jegykiallito_UserTechId.ToString & ", "
        SqlComm = SqlComm & "@ft_office_TechId=" & jegykiallito_OfficeTechId.ToString & ", "
        SqlComm = SqlComm & "@ft_bookinguser_TechId=" & bookinguser_TechId.ToString & ", "
        SqlComm = SqlComm & "@ft_bookingoffice_TechId=" & bookingoffice_TechId.ToString & ", "
        SqlComm = SqlComm & "@ft_MakeOutDate='" & CaltaVik.Globals.DateTime2SQL(repjegy.rogzites_datuma) & "', "
        SqlComm = SqlComm & "@ft_Number='" & SqlEscape(repjegy.repjegy_szama.ToString) & "', "
        SqlComm = SqlComm & "@ft_Price=" & repjegy.ar.ToString.Replace(","c, "."c) & ", "
        ' The discount is derived from price and percentage: 200 at 5 percent gives 10.
        SqlComm = SqlComm & "@ft_Discount=" & (repjegy.ar * repjegy.arres_szazalekban / 100).ToString.Replace(",", ".") & ", "
        SqlComm = SqlComm & "@ft_DiscountPercent=" & repjegy.arres_szazalekban.ToString.Replace(",", ".") & ", "
        SqlComm = SqlComm & "@ft_TAX=" & repjegy.repteri_illetek.ToString.Replace(","c, "."c) & ", "
        SqlComm = SqlComm & "@ft_TAXExtra=0, "
        SqlComm = SqlComm & "@ft_PassangerName='" & SqlEscape(repjegy.utas_neve) & "', "
        Select Case repjegy.utas_tipusa
            Case TicketEnums.PassangerType.Adult
                SqlComm = SqlComm & "@ft_PassangerType='A', "
            Case TicketEnums.PassangerType.Child
                SqlComm = SqlComm & "@ft_PassangerType='C', "
            Case TicketEnums.PassangerType.Infant
                SqlComm = SqlComm & "@ft_PassangerType='I', "
            Case Else
                SqlComm = SqlComm & "@ft_PassangerType='', "
        End Select
        SqlComm = SqlComm & "@ft_Route='" & SqlEscape(repjegy.utvonal) & "', "
        ' This lookup uses my_sqlc and overwrites its CommandText. That is harmless because the
        ' insert statement is only assigned once SqlComm is complete.
        SqlComm = SqlComm & "@ft_destcountry_UniId=" & Me.GetCountryUniIdByAirportIATA(repjegy.celorszag, my_sqlc).ToString & ", "
        SqlComm = SqlComm & "@ft_Distance=" & repjegy.megtett_tav.ToString & ", "
        SqlComm = SqlComm & "@ft_Comment='" & SqlEscape(repjegy.megjegyzes) & "', "
        SqlComm = SqlComm & "@ft_cashrecdet_TechId=0, "
        SqlComm = SqlComm & "@ft_Segments=" & repjegy.szegmensek_szama.ToString & ", "
        SqlComm = SqlComm & "@ft_ImportFile='" & SqlEscape(repjegy.filename) & "', "
        SqlComm = SqlComm & "@ft_ImportDate='" & CaltaVik.Globals.DateTime2SQL(CaltaVik.Globals.SqlGetdate) & "',"
        SqlComm = SqlComm & "@ft_curr_UniId=" & Me.GetCurrencyUniIdByName(repjegy.valuta).ToString & ", "
        SqlComm = SqlComm & "@ft_crs_UniId=" & repjegy.crs_code.ToString & ", "
        SqlComm = SqlComm & "@ft_paymode_UniId=0, "
        SqlComm = SqlComm & "@ft_NotInvoice=0, "
        Select Case repjegy.csere_tipusa
            Case TicketEnums.ExchangeType.AddCollect
                SqlComm = SqlComm & "@ft_ExchangeType='A', "
            Case TicketEnums.ExchangeType.EvenExchange
                SqlComm = SqlComm & "@ft_ExchangeType='E', "
            Case TicketEnums.ExchangeType.Refund
                SqlComm = SqlComm & "@ft_ExchangeType='R', "
            Case Else
                SqlComm = SqlComm & "@ft_ExchangeType='', "
        End Select
        SqlComm = SqlComm & "@ft_RegistrationFee=0, "
        SqlComm = SqlComm & "@ft_class_UniId=0, "
        SqlComm = SqlComm & "@ft_DepartureDate='" & CaltaVik.Globals.DateTime2SQL(repjegy.indulas_datuma) & "', "
        SqlComm = SqlComm & "@ft_RecordLocator='" & SqlEscape(repjegy.foglalas_kodja) & "', "
        SqlComm = SqlComm & "@ft_TransactionNumber='" & SqlEscape(repjegy.tranzakcio_szam) & "', "
        SqlComm = SqlComm & "@ft_TourCode='" & SqlEscape(repjegy.tour_code) & "', "
        If repjegy.elektronikus_jegy Then
            SqlComm = SqlComm & "@ft_ElectronicTicket=1, "
        Else
            SqlComm = SqlComm & "@ft_ElectronicTicket=0, "
        End If
        SqlComm = SqlComm & "@ft_ConnectingNumber='" & SqlEscape(repjegy.csatlakozo_szamveg) & "', "
        SqlComm = SqlComm & "@ft_Discount2=0, "
        If repjegy.manualis_arazas Then
            SqlComm = SqlComm & "@ft_ManualPricing=1, "
        Else
            SqlComm = SqlComm & "@ft_ManualPricing=0, "
        End If
        If repjegy.automatikus_arazas Then
            SqlComm = SqlComm & "@ft_GlobalFares=1, "
        Else
            SqlComm = SqlComm & "@ft_GlobalFares=0, "
        End If
        If repjegy.stp_kiallitas Then
            SqlComm = SqlComm & "@ft_STP=1, "
        Else
            SqlComm = SqlComm & "@ft_STP=0, "
        End If
        SqlComm = SqlComm & "@ft_ExchangeNumber='" & SqlEscape(repjegy.csere_jegyszam) & "', "
        SqlComm = SqlComm & "@ft_PriceExtra=0, "
        SqlComm = SqlComm & "@ft_HandlingFee=0, "
        SqlComm = SqlComm & "@ft_FreeText='" & SqlEscape(repjegy.free_text) & "',"
        SqlComm = SqlComm & "@ft_GroupName='" & SqlEscape(repjegy.csoport_neve) & "',"

        ' A HUF ticket stores its own price as the HUF price; tickets in other currencies use the
        ' parser's converted ar_huf.
        If repjegy.valuta = "HUF" Then
            SqlComm = SqlComm & "@ft_PriceHUF=" & repjegy.ar.ToString.Replace(","c, "."c) & ","
        Else
            SqlComm = SqlComm & "@ft_PriceHUF=" & repjegy.ar_huf.ToString.Replace(","c, "."c) & ","
        End If
        ' The client is resolved from the issuing office's code, and a code belonging to an own
        ' office gives 0.
        SqlComm = SqlComm & "@ft_client_TechId=" & Me.GetClientTechIdByPCC(repjegy.jegykiallito_iroda_pcc, repjegy.ticket_type).ToString & ","
        SqlComm = SqlComm & "@ft_PositionNumber='" & SqlEscape(repjegy.pos_number) & "',"
        SqlComm = SqlComm & "@ft_MISRC='" & SqlEscape(repjegy.mis_rc) & "',"
        SqlComm = SqlComm & "@ft_InvoiceName='" & SqlEscape(repjegy.inv_neve) & "',"
        SqlComm = SqlComm & "@ft_InvoiceZip='" & SqlEscape(repjegy.inv_irsz) & "',"
        SqlComm = SqlComm & "@ft_InvoiceCity='" & SqlEscape(repjegy.inv_varos) & "',"
        SqlComm = SqlComm & "@ft_InvoiceAddress='" & SqlEscape(repjegy.inv_cim) & "',"
        SqlComm = SqlComm & "@ft_EInvoiceMail='" & SqlEscape(repjegy.inv_email) & "',"
        SqlComm = SqlComm & "@ft_CarrierFee=" & repjegy.jegykdij.ToString.Replace(","c, "."c)
        my_sqlc.CommandText = SqlComm

        ' new_ft_uniid and orig_ft_uniid hold the same id; segments use the first, taxes and
        ' payments the second.
        Dim new_ft_uniid As Integer = my_sqlc.ExecuteScalar, orig_ft_uniid As Integer

        orig_ft_uniid = new_ft_uniid

        'Szegmensek rögzítése:
        If Not IsNothing(repjegy.szegmensek) Then
            ' The values follow the stored procedure's positional order: record id, segment id,
            ' origin and destination airport, class, minutes, carrier, departure, fare basis,
            ' aircraft, flight number and baggage.
            For Each segment As RouteSegment In repjegy.szegmensek
                SqlComm = "EXEC istFlightTicketSegmentsSP_Insert " & new_ft_uniid.ToString & ", "
                SqlComm = SqlComm & segment.id.ToString & ", "
                Dim hova_apid, honnan_apid As Integer
                honnan_apid = 0
                hova_apid = 0
                Dim marning As String
                ' An empty airport code sends 0 as its id; an airport that is found is flagged
                ' airport_Important.
                If segment.honnan.Length > 0 Then
                    marning = "SELECT TOP 1 airport_UniId FROM istAirport WHERE airport_Code='" & SqlEscape(segment.honnan) & "'"
                    my_sqlc.CommandText = marning
                    ' ExecuteScalar gives Nothing for an unknown code, and the Integer assignment
                    ' turns that into 0.
                    honnan_apid = my_sqlc.ExecuteScalar
                    marning = "UPDATE istAirport SET airport_Important=1 WHERE airport_UniId=" & honnan_apid.ToString
                    my_sqlc.CommandText = marning
                    my_sqlc.ExecuteNonQuery()
                End If

                If segment.hova.Length > 0 Then
                    marning = "SELECT TOP 1 airport_UniId FROM istAirport WHERE airport_Code='" & SqlEscape(segment.hova) & "'"
                    my_sqlc.CommandText = marning
                    hova_apid = my_sqlc.ExecuteScalar
                    marning = "UPDATE istAirport SET airport_Important=1 WHERE airport_UniId=" & hova_apid.ToString
                    my_sqlc.CommandText = marning
                    my_sqlc.ExecuteNonQuery()
                End If

                If Not IsNothing(honnan_apid) Then
                    SqlComm = SqlComm & honnan_apid.ToString & ", "
                Else
                    SqlComm = SqlComm & "0, "
                End If
                If Not IsNothing(hova_apid) Then
                    SqlComm = SqlComm & hova_apid.ToString & ", "
                Else
                    SqlComm = SqlComm & "0, "
                End If
                SqlComm = SqlComm & "'" & SqlEscape(segment.osztaly) & "', "
                ' Flight time is sent in minutes: 1 h 30 min gives 90.
                SqlComm = SqlComm & segment.repulesi_ido.TotalMinutes.ToString & ", "
                SqlComm = SqlComm & "'" & SqlEscape(segment.legitarsasag) & "', "
                ' The zero DateTime means no departure was parsed and is sent as NULL.
                If segment.indulas.Equals(New DateTime(0)) Then
                    SqlComm = SqlComm & "NULL, "
                Else
                    SqlComm = SqlComm & "'" & CaltaVik.Globals.DateTime2SQL(segment.indulas) & "', "
                End If
                SqlComm = SqlComm & "'" & SqlEscape(segment.arazonosito) & "', "
                SqlComm = SqlComm & "'" & SqlEscape(segment.repulo_tipusa) & "', "
                SqlComm = SqlComm & "'" & SqlEscape(segment.jaratszam) & "', "
                SqlComm = SqlComm & "'" & SqlEscape(segment.poggyasz) & "'"
                my_sqlc.CommandText = SqlComm
                my_sqlc.ExecuteNonQuery()
            Next
        End If

        'Adók rögzítése:
        If Not IsNothing(repjegy.taxok) Then
            For Each actualtax As Tax In repjegy.taxok
                If Not IsNothing(actualtax) Then

                    ' These per-type tax rows are what the SupportedCRS.Amadeus refund branch
                    ' later reduces by fttax_Type.
                    SqlComm = "EXEC istFlightTicketTaxSP_Insert " & orig_ft_uniid.ToString & ", "
                    SqlComm = SqlComm & "'" & SqlEscape(actualtax.type) & "', "
                    SqlComm = SqlComm & actualtax.amount.ToString.Replace(",", ".")
                    my_sqlc.CommandText = SqlComm
                    my_sqlc.ExecuteNonQuery()

                End If
            Next
        End If

        'Fizetések rögzítése:
        If Not IsNothing(repjegy.fizetesek) Then
            For Each atpayment As Payment In repjegy.fizetesek
                If Not IsNothing(atpayment) Then

                    SqlComm = "EXEC istFlightTicketPaymentSP_Insert "
                    SqlComm = SqlComm & orig_ft_uniid.ToString & ", "

                    Select Case atpayment.payment_mode
                        Case TicketEnums.FormOfPayment.Cash
                            SqlComm = SqlComm & "1, "
                        Case TicketEnums.FormOfPayment.CreditCard, TicketEnums.FormOfPayment.CreditCardCRS, TicketEnums.FormOfPayment.CreditCardDisc
                            ' A card pays by its code: AX 2, DC 3, CA (EuroCard) 4, JC 5, MC 6, VI 7.
                            Dim card As Integer = Array.IndexOf(New String() {"AX", "DC", "CA", "JC", "MC", "VI"}, UCase(atpayment.hitelkartya_tipusa))
                            ' A card code outside the list falls back to 1, the same code as cash.
                            ' The value mc is upper-cased to MC, which is at index 4 and gives
                            ' code 6.
                            SqlComm = SqlComm & IIf(card < 0, 1, card + 2).ToString & ", "
                        Case TicketEnums.FormOfPayment.BankTransfer
                            SqlComm = SqlComm & "8, "
                        Case TicketEnums.FormOfPayment.MoneyOrder
                            SqlComm = SqlComm & "9, "
                        Case TicketEnums.FormOfPayment.NoPaymentRequired
                            SqlComm = SqlComm & "10, "
                        Case Else
                            SqlComm = SqlComm & "1, "
                    End Select
                    SqlComm = SqlComm & atpayment.amount.ToString.Replace(",", ".") & ", "
                    SqlComm = SqlComm & "'" & SqlEscape(atpayment.hitelkartya_tipusa) & "', "
                    SqlComm = SqlComm & "'" & SqlEscape(atpayment.hitelkartya_szama) & "', "
                    SqlComm = SqlComm & CaltaVik.Globals.Date2SqlStr(atpayment.hitelkartya_lejarat) & ", "
                    SqlComm = SqlComm & "'" & SqlEscape(atpayment.hitelkartya_elfogadokod) & "'"

                    my_sqlc.CommandText = SqlComm
                    my_sqlc.ExecuteNonQuery()

                End If
            Next
        End If

        Return orig_ft_uniid

    End Function

    ' Only one active ticket record per ticket number.
    Private Function SearchForActiveTicket(ByRef my_sqlc As SqlCommand, ByVal ft_Number As String, Optional ByVal ft_SysActive As Byte = 1, _
                                    Optional ByVal ft_Type As String = "N") As DataRow

        ' ft_Type may list several types separated by |, so N|M becomes ft_Type='N' OR
        ' ft_Type='M'. The parentheses keep that OR from loosening the ft_SysActive and ft_Number
        ' conditions.
        Dim where_ft_type As String = "ft_Type='" & ft_Type & "'"
        where_ft_type = where_ft_type.Replace("|", "' OR ft_Type='")

        Dim SqlComm As String = "SELECT TOP 1 * FROM istFlightTicket WHERE ft_SysActive=" & ft_SysActive.ToString & " " & _
                                "AND (" & where_ft_type & ") " & _
                                "AND ft_Number='" & SqlEscape(ft_Number) & "' ORDER BY ft_UniId DESC" ' Here we need the latest mir.

        Logger.log("Searching: " & SqlComm, "SearchForActiveTicket", EventLogEntryType.Information, True)

        my_sqlc.CommandText = SqlComm
        ' Fills through the caller's command, so the query runs inside the caller's transaction.
        ' The returned DataRow is a disconnected snapshot that later UPDATEs do not refresh.
        Dim da_adapter As New SqlDataAdapter(my_sqlc)
        Dim da_datatable As New DataTable
        da_adapter.Fill(da_datatable)

        Logger.log("Found " & da_datatable.Rows.Count.ToString & " record(s).", "SearchForActiveTicket", EventLogEntryType.Information, True)

        ' No match gives Nothing, and each caller tests for it.
        If da_datatable.Rows.Count > 0 Then
            Return da_datatable.Rows(0)
        Else
            Return Nothing
        End If

    End Function

    ' SaveTicketSQL
    ' Return True: törölje a másolóból
    Private Function SaveTicketsSQL(ByVal repjegyek As Ticket(), ByVal crs As CaltaVik.Enums.SupportedCRS) As Boolean

        ' Returns True when the batch was committed or there was nothing to save, and False after
        ' a rollback; ImportTickets archives the files only on True.
        Dim SqlConn As SqlConnection = Me.SqlConn
        Dim SqlComm As String
        Dim sql_command As SqlCommand
        Dim SqlTrans As SqlTransaction
        Dim RepJegyIx As Integer
        Dim inserted_unique_tickets As Integer = 0

        Try
            ' A Nothing or empty array never opens the connection and still counts as success.
            If Not IsNothing(repjegyek) AndAlso repjegyek.Length > 0 Then
                SqlConn.Open()
                sql_command = SqlConn.CreateCommand()
                ' One transaction spans every ticket of the parser run. Only ContinueForException
                ' is caught per ticket, so any other error in one ticket undoes the whole batch.
                SqlTrans = SqlConn.BeginTransaction("AgentSaveFlightTicket")
                sql_command.Connection = SqlConn
                sql_command.Transaction = SqlTrans

                For RepJegyIx = 0 To UBound(repjegyek)

                    Try

                        ' A ticket without a number is logged and marked ignored instead of being
                        ' saved.
                        If Not IsNothing(repjegyek(RepJegyIx).repjegy_szama) AndAlso repjegyek(RepJegyIx).repjegy_szama.Length > 0 Then

                            'Dual MIR detected, stop processing (no invoice correction is made):
                            If repjegyek(RepJegyIx).mir_tipus = TicketEnums.MIRType.DualMir Then

                                'Megnézzük, hogy van-e egyezés:
                                SqlComm = "SELECT ft_UniId FROM istFlightTicket WHERE ft_Number='" & SqlEscape(repjegyek(RepJegyIx).repjegy_szama.ToString) & "'"
                                sql_command.CommandText = SqlComm
                                ' For a DualMir ticket, a record with the same number, of any type
                                ' or state, marks the ticket as a duplicate.
                                If sql_command.ExecuteScalar() <> 0 Then
                                    Logger.log("Dual MIR detected (file:" & repjegyek(RepJegyIx).filename & ") (number:" & repjegyek(RepJegyIx).repjegy_szama.ToString & "), ignored.", "ImportTickets", EventLogEntryType.Information, False)
                                    Me.NusqlLog(94, repjegyek(RepJegyIx), "SaveTicketsSQL()", repjegyek(RepJegyIx).filename, repjegyek(RepJegyIx).repjegy_szama, repjegyek(RepJegyIx).utas_neve)
                                    ' The empty Catch at the end of this ticket's Try absorbs the
                                    ' exception and moves on to the next ticket, leaving the
                                    ' transaction open.
                                    Throw New ContinueForException()
                                End If

                            End If

                            Dim ft_Uniid As Integer = 0
                            Dim vtapp As Boolean = False
                            ' The duplicate check looks for the record type this MIR would leave
                            ' behind: C for an exchange, R for a refund, N otherwise. Void,
                            ' spoiled and cancelled-refund MIRs set vtapp and are processed
                            ' whatever the check finds.
                            SqlComm = "SELECT ft_UniId FROM istFlightTicket WHERE ft_Type='"
                            Select Case repjegyek(RepJegyIx).mir_tipus

                                Case TicketEnums.MIRType.Exchange : SqlComm = SqlComm & "C" 'Cserét ne kezeljük többszörösen!!!!!!
                                Case TicketEnums.MIRType.Refund : SqlComm = SqlComm & "R"
                                Case TicketEnums.MIRType.Void, TicketEnums.MIRType.Spoiled : vtapp = True

                                Case TicketEnums.MIRType.CancelledRefund : vtapp = True

                                Case Else : SqlComm = SqlComm & "N"
                            End Select

                            SqlComm = SqlComm & "' AND ft_Number='" & SqlEscape(repjegyek(RepJegyIx).repjegy_szama.ToString) & "'"
                            sql_command.CommandText = SqlComm
                            ' No row gives Nothing, which becomes 0 in the Integer and means the
                            ' ticket has not been imported yet.
                            ft_Uniid = sql_command.ExecuteScalar
                            ' A found record of the checked type means the ticket was already
                            ' imported, so it goes to the Else branch at the end.
                            If vtapp Or ft_Uniid = 0 Then

                                Select Case repjegyek(RepJegyIx).mir_tipus
                                    Case TicketEnums.MIRType.Exchange

                                        ' An exchange replaces the newest active N record carrying
                                        ' the exchanged ticket number.
                                        Dim csereznivaloft As DataRow = SearchForActiveTicket(sql_command, repjegyek(RepJegyIx).csere_jegyszam, 1, "N")

                                        ' ha nincs ilyen MIR rögzítve
                                        If IsNothing(csereznivaloft) Then

                                            Logger.log("Exchange MIR received for unavailable ticket number " & repjegyek(RepJegyIx).csere_jegyszam, "SaveTicketSQL", EventLogEntryType.Warning, False)
                                            Me.NusqlLog(90, repjegyek(RepJegyIx), "SaveTicketsSQL()", repjegyek(RepJegyIx).filename, repjegyek(RepJegyIx).repjegy_szama, repjegyek(RepJegyIx).utas_neve, repjegyek(RepJegyIx).csere_tipusa.ToString & " " & repjegyek(RepJegyIx).csere_jegyszam)
                                            Logger.Log2Mitenia(58, repjegyek(RepJegyIx).filename & " (" & repjegyek(RepJegyIx).csere_jegyszam & ")")
                                            ' When no original record exists, an even exchange is
                                            ' stored with price and tax 0; other exchange types
                                            ' keep their amounts.
                                            If repjegyek(RepJegyIx).csere_tipusa = TicketEnums.ExchangeType.EvenExchange Then
                                                repjegyek(RepJegyIx).ar = 0
                                                repjegyek(RepJegyIx).repteri_illetek = 0
                                            End If
                                            Me.CreateNewTicketRecord(sql_command, repjegyek(RepJegyIx))

                                            'Van ilyen MIR rögzítve:
                                        Else ' csereznivaloft
                                            ' Véglegesítés: 
                                            SqlComm = "UPDATE istFlightTicket SET ft_SysActive=0, ft_Type='C' WHERE ft_UniId=" & csereznivaloft.Item("ft_UniId").ToString
                                            ' The replaced record is retired as an inactive C
                                            ' record; GetPreviousFlightTicket later walks these C
                                            ' records to find earlier tickets of an exchange
                                            ' chain.
                                            sql_command.CommandText = SqlComm
                                            sql_command.ExecuteNonQuery()
                                            Dim new_ft_uniid As Integer
                                            ' For SupportedCRS.Galileo, the old record's tax is
                                            ' added to the new ticket before insertion, so an old
                                            ' 30 and a new 5 store 35.
                                            If crs = Enums.SupportedCRS.Galileo Then
                                                repjegyek(RepJegyIx).repteri_illetek += CDbl(csereznivaloft.Item("ft_TAX")) ' Második MIR: plusz 'ft_Tax' DN-re
                                            End If

                                            new_ft_uniid = Me.CreateNewTicketRecord(sql_command, repjegyek(RepJegyIx))
                                            'Korrekciós számla kiállítása:
                                            Dim ft_huf_hufft As Decimal
                                            If crs = Enums.SupportedCRS.Amadeus Then
                                                ' The new record's HUF price uses the old record's
                                                ' rate: 40000 HUF for a price of 100 gives 400, so a
                                                ' new price of 120 stores 48000. The value read back
                                                ' feeds the Amadeus correction.
                                                SqlComm = "UPDATE istFlightTicket SET ft_PriceHUF=ft_Price*(" & ((CDbl(csereznivaloft.Item("ft_PriceHUF"))) / (CDbl(csereznivaloft.Item("ft_Price")))).ToString.Replace(",", ".") & ") WHERE ft_UniId=" & new_ft_uniid.ToString
                                                sql_command.CommandText = SqlComm
                                                sql_command.ExecuteNonQuery()
                                                SqlComm = "SELECT ft_PriceHUF FROM istFlightTicket WHERE ft_UniId=" & new_ft_uniid.ToString
                                                sql_command.CommandText = SqlComm
                                                ft_huf_hufft = sql_command.ExecuteScalar()
                                            End If
                                            ' Corrections are issued only for exchanges that are
                                            ' not even and whose old record was already invoiced,
                                            ' meaning ft_inv_UniId above 0.
                                            If repjegyek(RepJegyIx).csere_tipusa <> TicketEnums.ExchangeType.EvenExchange And _
                                                csereznivaloft.Item("ft_inv_UniId") > 0 Then
                                                Select Case crs
                                                    Case Enums.SupportedCRS.Amadeus
                                                        InvoiceCorrectionRefund(sql_command, csereznivaloft, CInt(csereznivaloft.Item("ft_UniId")), new_ft_uniid, ft_huf_hufft, repjegyek(RepJegyIx).repteri_illetek, crs, repjegyek(RepJegyIx))
                                                    Case Enums.SupportedCRS.Galileo
                                                        InvoiceCorrectionRefund(sql_command, csereznivaloft, CInt(csereznivaloft.Item("ft_UniId")), new_ft_uniid, repjegyek(RepJegyIx).ar, repjegyek(RepJegyIx).repteri_illetek, crs, repjegyek(RepJegyIx))
                                                End Select
                                            End If

                                        End If

                                        Me.NusqlLog(87, repjegyek(RepJegyIx), "SaveTicketsSQL()", repjegyek(RepJegyIx).filename, repjegyek(RepJegyIx).repjegy_szama, repjegyek(RepJegyIx).utas_neve, repjegyek(RepJegyIx).csere_tipusa.ToString & " " & repjegyek(RepJegyIx).csere_jegyszam)

                                    Case TicketEnums.MIRType.Refund
                                        ' A refund is ignored when an active C record with this
                                        ' number exists; otherwise it targets the newest active N
                                        ' or M record.
                                        Dim aktualisxft As DataRow = SearchForActiveTicket(sql_command, repjegyek(RepJegyIx).repjegy_szama, 1, "C")

                                        'Nincs exchange:
                                        If IsNothing(aktualisxft) Then
                                            'Van normál jegy, ami visszaszámlázandó, VISSZASZÁMLÁZÁS

                                            aktualisxft = SearchForActiveTicket(sql_command, repjegyek(RepJegyIx).repjegy_szama, 1, "N|M")

                                            If Not IsNothing(aktualisxft) Then

                                                Logger.log("Normal ticket record (Type:" & aktualisxft.Item("ft_Type") & ") is found for refund MIR: " & repjegyek(RepJegyIx).repjegy_szama, "SaveTicketsSQL", EventLogEntryType.Information, True)

                                                ' Duplikálás:
                                                Dim ticketprice, tickettax As Double
                                                ' SupportedCRS.Amadeus: the refunded tax is the old
                                                ' tax minus the refund's tax figure.
                                                ' SupportedCRS.Galileo: the tax figure is first
                                                ' reduced by the price difference, so an old price
                                                ' of 100 and tax of 30, with a refund price of 80
                                                ' and a tax figure of 25, give 30 - (25 - 20) = 25.
                                                Select Case crs

                                                    Case Enums.SupportedCRS.Amadeus
                                                        ticketprice = repjegyek(RepJegyIx).ar
                                                        tickettax = CDbl(aktualisxft.Item("ft_Tax")) - repjegyek(RepJegyIx).repteri_illetek

                                                    Case Enums.SupportedCRS.Galileo
                                                        ticketprice = repjegyek(RepJegyIx).ar
                                                        tickettax = CDbl(aktualisxft.Item("ft_Tax")) - (repjegyek(RepJegyIx).repteri_illetek - (CDbl(aktualisxft.Item("ft_Price")) - repjegyek(RepJegyIx).ar))

                                                End Select
                                                ' The set list is an SQL literal inside the EXEC, so
                                                ' its own quotes are doubled. The file name is
                                                ' escaped twice because it sits one literal deeper.
                                                Select Case crs
                                                    Case Enums.SupportedCRS.Amadeus
                                                        SqlComm = "EXEC istFlightTicketSP_Duplicate " & aktualisxft.Item("ft_UniId").ToString & ", 0, 1, 'ft_ImportDate=GETDATE(), ft_Discount=" & (ticketprice * repjegyek(RepJegyIx).arres_szazalekban / 100).ToString.Replace(",", ".") & _
                                                        ", ft_DiscountPercent=" & repjegyek(RepJegyIx).arres_szazalekban.ToString.Replace(",", ".") & _
                                                        ", ft_ImportFile=''" & SqlEscape(SqlEscape(repjegyek(RepJegyIx).filename)) & "'', ft_Price=" & _
                                                         ticketprice.ToString.Replace(",", ".") & ", ft_Tax=" & tickettax.ToString.Replace(",", ".") & ", ft_MakeOutDate=''" & CaltaVik.Globals.DateTime2SQL(repjegyek(RepJegyIx).rogzites_datuma) & "'''"
                                                    Case Enums.SupportedCRS.Galileo
                                                        SqlComm = "EXEC istFlightTicketSP_Duplicate " & aktualisxft.Item("ft_UniId").ToString & ", 0, 0, 'ft_ImportDate=GETDATE(), ft_Discount=" & (ticketprice * repjegyek(RepJegyIx).arres_szazalekban / 100).ToString.Replace(",", ".") & _
                                                        ", ft_DiscountPercent=" & repjegyek(RepJegyIx).arres_szazalekban.ToString.Replace(",", ".") & _
                                                        ", ft_ImportFile=''" & SqlEscape(SqlEscape(repjegyek(RepJegyIx).filename)) & "'', ft_Price=" & _
                                                         ticketprice.ToString.Replace(",", ".") & ", ft_Tax=" & tickettax.ToString.Replace(",", ".") & ", ft_MakeOutDate=''" & CaltaVik.Globals.DateTime2SQL(repjegyek(RepJegyIx).rogzites_datuma) & "'''"
                                                End Select
                                                Logger.log(SqlComm, "SaveTicketsSQL", EventLogEntryType.Information, True)
                                                sql_command.CommandText = SqlComm
                                                ' The duplicate's id comes back here; the refund's
                                                ' price and tax rows belong to that record.
                                                Dim refUniId As Integer = sql_command.ExecuteScalar

                                                ' Visszajegy társjegyűvé módosítása:
                                                SqlComm = "UPDATE istFlightTicket SET ft_SysActive=0, ft_Type='R' WHERE ft_UniId=" & aktualisxft.Item("ft_UniId").ToString
                                                ' The original record is retired as an inactive R
                                                ' record, which is what a later CancelledRefund MIR
                                                ' looks for.
                                                sql_command.CommandText = SqlComm
                                                sql_command.ExecuteNonQuery()

                                                ' Only SupportedCRS.Amadeus refunds reduce the
                                                ' duplicate's per-type tax rows by the refund's tax
                                                ' amounts.
                                                If crs = Enums.SupportedCRS.Amadeus Then
                                                    For Each atax As Tax In repjegyek(RepJegyIx).taxok
                                                        SqlComm = "UPDATE istFlightTicketTax SET fttax_Amount=fttax_Amount-" & atax.amount.ToString.Replace(",", ".") & " WHERE fttax_ft_UniId=" & refUniId.ToString & " AND fttax_Type='" & SqlEscape(atax.type) & "'"
                                                        sql_command.CommandText = SqlComm
                                                        sql_command.ExecuteNonQuery()
                                                    Next
                                                End If

                                                Me.NusqlLog(86, repjegyek(RepJegyIx), "SaveTicketsSQL()", repjegyek(RepJegyIx).filename, repjegyek(RepJegyIx).repjegy_szama, repjegyek(RepJegyIx).utas_neve)

                                                ' Korrekciós számla esetén:
                                                SqlComm = "SELECT ft_Price FROM istFlightTicket WHERE ft_UniId = " & refUniId.ToString
                                                ' The price is read back from the duplicate so that
                                                ' the HUF conversion below works from the stored
                                                ' value.
                                                sql_command.CommandText = SqlComm
                                                Dim Note_price, Note_price_huf As Decimal
                                                Note_price = sql_command.ExecuteScalar
                                                ' The refund price is converted with the original
                                                ' record's HUF rate, so 80 at 400 HUF per unit gives
                                                ' 32000. A stored price of 0 gives no rate, and the HUF
                                                ' price stays 0.
                                                If CDbl(aktualisxft.Item("ft_Price")) <> 0 Then Note_price_huf = Note_price * (CDbl(aktualisxft.Item("ft_PriceHUF")) / CDbl(aktualisxft.Item("ft_Price")))
                                                If aktualisxft.Item("ft_inv_UniId") > 0 Then ' notice:
                                                    Select Case crs
                                                        Case Enums.SupportedCRS.Amadeus
                                                            InvoiceCorrectionRefund(sql_command, aktualisxft, CInt(aktualisxft.Item("ft_UniId")), refUniId, Note_price_huf, tickettax, crs, repjegyek(RepJegyIx))
                                                        Case Enums.SupportedCRS.Galileo
                                                            InvoiceCorrectionRefund(sql_command, aktualisxft, CInt(aktualisxft.Item("ft_UniId")), refUniId, ticketprice, tickettax, crs, repjegyek(RepJegyIx))
                                                    End Select
                                                End If

                                            Else
                                                Logger.log("Refund MIR received for unavailable ticket number " & repjegyek(RepJegyIx).repjegy_szama, "SaveTicketSQL", EventLogEntryType.Warning, False)
                                                Me.NusqlLog(89, repjegyek(RepJegyIx), "SaveTicketsSQL()", repjegyek(RepJegyIx).filename, repjegyek(RepJegyIx).repjegy_szama, repjegyek(RepJegyIx).utas_neve)
                                                Logger.Log2Mitenia(53, repjegyek(RepJegyIx).filename & " (" & repjegyek(RepJegyIx).repjegy_szama & ")")
                                            End If

                                            'Van exchange:
                                        Else

                                            Logger.log("Refund MIR ignored for exchange ticket number " & repjegyek(RepJegyIx).repjegy_szama, "SaveTicketSQL", EventLogEntryType.Information, False)
                                            Me.NusqlLog(95, repjegyek(RepJegyIx), "SaveTicketsSQL()", repjegyek(RepJegyIx).filename, repjegyek(RepJegyIx).repjegy_szama, repjegyek(RepJegyIx).utas_neve)

                                        End If

                                    ' A cancelled refund reactivates the inactive R records of the
                                    ' number and gives them the type of the current active N or M
                                    ' record. It then deletes that active record, but only when at
                                    ' least one R record was reactivated.
                                    Case TicketEnums.MIRType.CancelledRefund
                                        'Megkeresi az aktuális RepJegy rekordot:
                                        Dim aktualisnjft As DataRow = SearchForActiveTicket(sql_command, repjegyek(RepJegyIx).repjegy_szama, 1, "N|M")

                                        ' Ha megvan a rekord:
                                        If Not IsNothing(aktualisnjft) Then

                                            SqlComm = "UPDATE istFlightTicket SET ft_SysActive=1, ft_Type='" & aktualisnjft.Item("ft_Type") & "' WHERE ft_SysActive=0 AND ft_Type='R' AND ft_Number='" & SqlEscape(repjegyek(RepJegyIx).repjegy_szama) & "'"

                                            Logger.log(SqlComm, "SaveTicketsSQL", EventLogEntryType.Information, True)

                                            sql_command.CommandText = SqlComm
                                            If sql_command.ExecuteNonQuery() > 0 Then
                                                SqlComm = "EXEC istFlightTicketSP_Delete " & aktualisnjft.Item("ft_UniId").ToString
                                                Logger.log(SqlComm, "SaveTicketsSQL", EventLogEntryType.Information, True)
                                                sql_command.CommandText = SqlComm
                                                sql_command.ExecuteNonQuery()
                                            Else
                                                Logger.log("Cancelled refund MIR received, but no active refund can be found for ticket number " & repjegyek(RepJegyIx).repjegy_szama, "SaveTicketsSQL", EventLogEntryType.Warning, False)
                                                Me.NusqlLog(106, repjegyek(RepJegyIx), "SaveTicketsSQL()", repjegyek(RepJegyIx).filename, repjegyek(RepJegyIx).repjegy_szama, repjegyek(RepJegyIx).utas_neve)
                                                Logger.Log2Mitenia(106, repjegyek(RepJegyIx).filename & " (" & repjegyek(RepJegyIx).repjegy_szama & ")")
                                            End If

                                            ' Logged whenever the active record was found, whether
                                            ' or not a refund was restored.
                                            Me.NusqlLog(100, repjegyek(RepJegyIx), "SaveTicketsSQL()", repjegyek(RepJegyIx).filename, repjegyek(RepJegyIx).repjegy_szama, repjegyek(RepJegyIx).utas_neve)

                                        Else

                                            Logger.log("CancelledRefund MIR received for unavailable ticket number " & repjegyek(RepJegyIx).repjegy_szama, "SaveTicketSQL", EventLogEntryType.Warning, False)
                                            Me.NusqlLog(101, repjegyek(RepJegyIx), "SaveTicketsSQL()", repjegyek(RepJegyIx).filename, repjegyek(RepJegyIx).repjegy_szama, repjegyek(RepJegyIx).utas_neve)
                                            Logger.Log2Mitenia(57, repjegyek(RepJegyIx).filename & " (" & repjegyek(RepJegyIx).repjegy_szama & ")")

                                        End If


                                    Case TicketEnums.MIRType.Void, TicketEnums.MIRType.Spoiled
                                        ' Only the newest active N record can be voided or
                                        ' spoiled; it becomes an inactive V or S record.
                                        Dim aktualisvft As DataRow = SearchForActiveTicket(sql_command, repjegyek(RepJegyIx).repjegy_szama, 1, "N")
                                        If Not IsNothing(aktualisvft) Then
                                            Select Case repjegyek(RepJegyIx).mir_tipus
                                                Case TicketEnums.MIRType.Void
                                                    SqlComm = "UPDATE istFlightTicket SET ft_SysActive=0, ft_Type='V' WHERE ft_UniId=" & aktualisvft.Item("ft_UniId").ToString
                                                Case TicketEnums.MIRType.Spoiled
                                                    SqlComm = "UPDATE istFlightTicket SET ft_SysActive=0, ft_Type='S' WHERE ft_UniId=" & aktualisvft.Item("ft_UniId").ToString
                                            End Select
                                            sql_command.CommandText = SqlComm
                                            sql_command.ExecuteNonQuery()
                                            Me.NusqlLog(92, repjegyek(RepJegyIx), "SaveTicketsSQL()", repjegyek(RepJegyIx).filename, repjegyek(RepJegyIx).repjegy_szama, repjegyek(RepJegyIx).utas_neve)
                                            If aktualisvft.Item("ft_inv_UniId") > 0 Then

                                                'Megnézi, hogy több van-e benne:
                                                SqlComm = "SELECT COUNT(*) FROM istInvoiceDetail WHERE invdet_inv_UniId=" & aktualisvft.Item("ft_inv_UniId").ToString
                                                ' When the invoice has at most two detail lines and
                                                ' every one of them starts with this ticket number
                                                ' (PATINDEX returning 1), the whole invoice is
                                                ' cancelled. Otherwise a correction with price and
                                                ' tax 0 is issued, naming the same record as both
                                                ' original and new. Two lines from this ticket give
                                                ' a cancellation; a third line gives a correction.
                                                sql_command.CommandText = SqlComm
                                                Dim rowCountAll As Integer = sql_command.ExecuteScalar

                                                If rowCountAll <= 2 Then ' mivel két eleme is csak van a számlának benne (TAX, PRiCe), csak akkor törlünk ha 1 jegy... 
                                                    SqlComm = "SELECT COUNT(*) FROM istInvoiceDetail WHERE invdet_inv_UniId=" & aktualisvft.Item("ft_inv_UniId").ToString & " AND PATINDEX('" & SqlEscape(repjegyek(RepJegyIx).repjegy_szama) & "%', invdet_Name)=1"
                                                    sql_command.CommandText = SqlComm
                                                    Dim rowCountCurrent As Integer = sql_command.ExecuteScalar
                                                    If rowCountAll = rowCountCurrent Then
                                                        'itt a rekord törlése lesz!!!
                                                        InvoiceStorno(sql_command, aktualisvft.Item("ft_inv_UniId"))
                                                    Else
                                                        'itt a törlése, a rekord áthozása, meghagyása!!!
                                                        InvoiceCorrection(sql_command, aktualisvft.Item("ft_inv_UniId"), aktualisvft.Item("ft_UniId"), aktualisvft.Item("ft_UniId"), 0, 0, crs)
                                                    End If
                                                Else
                                                    'itt a törlése, a rekord áthozása, meghagyása!!!
                                                    InvoiceCorrection(sql_command, aktualisvft.Item("ft_inv_UniId"), aktualisvft.Item("ft_UniId"), aktualisvft.Item("ft_UniId"), 0, 0, crs)
                                                End If
                                            End If
                                        Else
                                            Select Case repjegyek(RepJegyIx).mir_tipus
                                                Case TicketEnums.MIRType.Void
                                                    Logger.log("Void MIR received for unavailable ticket number " & repjegyek(RepJegyIx).repjegy_szama, "SaveTicketSQL", EventLogEntryType.Warning, False)
                                                    Me.NusqlLog(99, repjegyek(RepJegyIx), "SaveTicketsSQL()", repjegyek(RepJegyIx).filename, repjegyek(RepJegyIx).repjegy_szama, repjegyek(RepJegyIx).utas_neve)
                                                    Logger.Log2Mitenia(52, repjegyek(RepJegyIx).filename & " (" & repjegyek(RepJegyIx).repjegy_szama & ")")
                                                Case TicketEnums.MIRType.Spoiled
                                                    Logger.log("Spoiled MIR received for unavailable ticket number " & repjegyek(RepJegyIx).repjegy_szama, "SaveTicketSQL", EventLogEntryType.Warning, False)
                                                    Me.NusqlLog(99, repjegyek(RepJegyIx), "SaveTicketsSQL()", repjegyek(RepJegyIx).filename, repjegyek(RepJegyIx).repjegy_szama, repjegyek(RepJegyIx).utas_neve)
                                                    Logger.Log2Mitenia(56, repjegyek(RepJegyIx).filename & " (" & repjegyek(RepJegyIx).repjegy_szama & ")")
                                            End Select

                                        End If

                                    Case TicketEnums.MIRType.Unvoid
                                        'Megkeresi az aktuális RepJegy rekordot:
                                        Dim aktualisuvft As DataRow = SearchForActiveTicket(sql_command, repjegyek(RepJegyIx).repjegy_szama, 0, "V")
                                        ' An unvoid duplicates the newest inactive V record
                                        ' through istFlightTicketSP_Duplicate with an empty set
                                        ' list; the V record itself is left as it is.
                                        If Not IsNothing(aktualisuvft) Then
                                            'Duplikálás:
                                            SqlComm = "EXEC istFlightTicketSP_Duplicate " & aktualisuvft.Item("ft_UniId").ToString & ", 1, 1, ''"
                                            Logger.log(SqlComm, "SaveTicketsSQL/Unvoid", EventLogEntryType.Information, True)
                                            sql_command.CommandText = SqlComm
                                            sql_command.ExecuteNonQuery()
                                            Me.NusqlLog(98, repjegyek(RepJegyIx), "SaveTicketsSQL()", repjegyek(RepJegyIx).filename, repjegyek(RepJegyIx).repjegy_szama, repjegyek(RepJegyIx).utas_neve)

                                        Else

                                            Logger.log("UnVoid MIR received for unavailable ticket number " & repjegyek(RepJegyIx).repjegy_szama, "SaveTicketSQL", EventLogEntryType.Warning, False)
                                            Me.NusqlLog(97, repjegyek(RepJegyIx), "SaveTicketsSQL()", repjegyek(RepJegyIx).filename, repjegyek(RepJegyIx).repjegy_szama, repjegyek(RepJegyIx).utas_neve)
                                            Logger.Log2Mitenia(55, repjegyek(RepJegyIx).filename & " (" & repjegyek(RepJegyIx).repjegy_szama & ")")

                                        End If

                                    Case Else

                                        ' Any MIR type not handled above is inserted as a new
                                        ' record, and CreateNewTicketRecord picks its active flag
                                        ' and type.
                                        Me.CreateNewTicketRecord(sql_command, repjegyek(RepJegyIx))
                                        Me.NusqlLog(85, repjegyek(RepJegyIx), "SaveTicketsSQL()", repjegyek(RepJegyIx).filename, repjegyek(RepJegyIx).repjegy_szama, repjegyek(RepJegyIx).utas_neve)

                                End Select

                                inserted_unique_tickets += 1

                            Else

                                ' Already imported tickets are flagged ignored but do not fail the
                                ' batch, so their file is still archived.
                                Logger.log("Ticket already imported (file:" & repjegyek(RepJegyIx).filename & ") (type:" & repjegyek(RepJegyIx).mir_tipus.ToString & ",number:" & repjegyek(RepJegyIx).repjegy_szama.ToString & "), ignored.", "ImportTickets", EventLogEntryType.Information, False)
                                repjegyek(RepJegyIx).ignored = True
                                Me.NusqlLog(93, repjegyek(RepJegyIx), "SaveTicketsSQL()", repjegyek(RepJegyIx).filename, repjegyek(RepJegyIx).repjegy_szama, repjegyek(RepJegyIx).utas_neve)

                            End If
                        Else
                            ' The file name goes into the form argument here, and no detail values
                            ' are passed.
                            Logger.log("Ticket has no number (file:" & repjegyek(RepJegyIx).filename & "), ignored.", "ImportTickets", EventLogEntryType.Information, False)
                            Me.NusqlLog(96, repjegyek(RepJegyIx), repjegyek(RepJegyIx).filename)
                            repjegyek(RepJegyIx).ignored = True
                        End If
                    Catch ex As ContinueForException
                    End Try

                Next

                ' Committing only after the last ticket makes the batch all-or-nothing.
                SqlTrans.Commit()

            End If

            SaveTicketsSQL = True

        Catch seor As SqlClient.SqlException

            ' The rollback has its own Try, so a rollback that fails, for example when the
            ' transaction was never started, does not replace the original error.
            Try
                SqlTrans.Rollback()
            Catch ex As Exception
            End Try

            ' RepJegyIx still holds the index of the ticket being processed when the error
            ' occurred, so the log names that ticket's number.
            If seor.Message.StartsWith("CorrectionNullStringError") Then Logger.log("Invoice correction error by ticket number " & repjegyek(RepJegyIx).repjegy_szama, "SaveTicketsSQL", EventLogEntryType.Warning, False)

            ' Every step assigns CommandText just before executing, so this is the statement the
            ' server rejected.
            Logger.log("SQL: " & sql_command.CommandText & Environment.NewLine & seor.ToString, "SaveTicketsSQL", EventLogEntryType.Warning, False)
            Logger.Log2Mitenia(112, "SQL: " & sql_command.CommandText & Environment.NewLine & seor.ToString)
            SaveTicketsSQL = False

        Catch ex As Exception

            Try
                SqlTrans.Rollback()
            Catch exr As Exception
            End Try

            ' Logs the last statement text built in this method, then the exception itself.
            Logger.log(SqlComm, "SaveTicketsSQL", EventLogEntryType.Warning, False)
            Logger.log(ex.ToString, "SaveTicketsSQL", EventLogEntryType.Warning, False)
            SaveTicketsSQL = False

        Finally

            ' Closing here lets the next batch call Open again, since Open throws on a connection
            ' that is already open.
            If SqlConn.State <> ConnectionState.Closed Then SqlConn.Close()

        End Try

    End Function

    ''' <summary>
    ''' Moves a processed file from crs_path into the backup subfolder and creates the folder on
    ''' first use. Only the file's name is kept, so the file is expected directly under crs_path.
    ''' When a file of that name is already archived, the new file is deleted instead of overwriting
    ''' the old one.
    ''' </summary>
    Private Sub BackupTicketFile(ByVal _fn As String)

        Dim ticketfilename As String = New FileInfo(_fn).Name()

        If Not Directory.Exists(crs_path & TicketImportBackupDir) Then
            Directory.CreateDirectory(crs_path & TicketImportBackupDir)
        End If

        If File.Exists(crs_path & TicketImportBackupDir & "\" & ticketfilename) Then
            File.Delete(crs_path & ticketfilename)
        Else
            File.Move(crs_path & ticketfilename, crs_path & TicketImportBackupDir & "\" & ticketfilename)
        End If

    End Sub

    ''' <summary>
    ''' Newest inactive C record with the number, that is, a ticket retired by an exchange; Nothing
    ''' when there is none.
    ''' </summary>
    Private Function GetPreviousFlightTicket(ByVal ft_exchangenumber As String, ByVal sqlc As SqlCommand) As DataRow
        Return SearchForActiveTicket(sqlc, ft_exchangenumber, 0, "C")
    End Function

    ''' <summary>
    ''' Walks back through the ft_ExchangeNumber links between retired C records and returns the
    ''' oldest one reached. If C record 2 points to C record 1 and record 1 has no further link,
    ''' record 1 is returned. The result is Nothing when the first lookup finds no C record.
    ''' </summary>
    Private Function GetFirstFlightTicket(ByVal ft_exchangenumber As String, ByVal sqlc As SqlCommand) As DataRow

        Dim fft As DataRow = GetPreviousFlightTicket(ft_exchangenumber, sqlc)
        Dim pft As DataRow = fft

        While Not IsNothing(pft)
            fft = pft
            pft = GetPreviousFlightTicket(fft.Item("ft_ExchangeNumber"), sqlc)
        End While
        Return fft

    End Function

    ' Doubles the quotes of a value written into an SQL string literal.
    Private Shared Function SqlEscape(ByVal value As String) As String
        ' Nothing passes through unchanged; concatenating it with & in the callers yields an empty
        ' string.
        If value Is Nothing Then Return value
        Return value.Replace("'", "''")
    End Function

End Class
