Imports CaltaVik.Globals
Imports System.Data.SqlClient

''' <summary>
''' Turns one booking XML document into typed reservation rows. The constructor copies the XML into
''' dsB2CXML. StartParse then loads the booked services and center settings from the database and
''' builds the reservation, its single turn, detail rows with contingent and transport stage rows,
''' passengers and passenger-turn rows in dsReservation, which it returns. The Create steps read
''' each other's rows through Rows(0), so they only work in the order StartParse calls them.
''' </summary>
Public Class nu3b2cParser

    ''' <summary>
    ''' Output dataset that StartParse fills and returns; its istReservation table holds one row,
    ''' which every later step reads as Rows(0).
    ''' </summary>
    Private dsReservation As ReservationXML
    ''' <summary>
    ''' Typed copy of the input XML, plus the service and option rows StartParse loads and the
    ''' lookup tables FillAssistantTables rebuilds.
    ''' </summary>
    Private dsB2CXML As B2CXML
    ''' <summary>
    ''' Only the catalog lookup in CreateReservation passes this connection; every other query call
    ''' here passes Nothing.
    ''' </summary>
    Private sqlconn As SqlConnection
    ''' <summary>
    ''' Kept so CreateReservation can store the untouched input in res_XML.
    ''' </summary>
    Private xmlStr As String

#Region "SQL Strings"

    ''' <summary>
    ''' Returns the TechId of every active client whose travel agency is the agency of an active
    ''' center.
    ''' </summary>
    Private Const sqlGetCenterClientTechId As String = "SELECT client_TechId " & _
    "FROM istCenter, istClient WHERE center_trag_UniId = client_trag_UniId " & _
    "AND client_SysActive = 1 AND center_SysActive = 1"

    ''' <summary>
    ''' Yields a non-zero count when the given client is active and its travel agency is either an
    ''' active center's agency or has trag_trag_UniId pointing at one. The #CLIENTTECHID# token has
    ''' to be replaced by a number before the text is valid SQL.
    ''' </summary>
    Private Const sqlGetClientByTravelAgency As String = "SELECT COUNT(*) " & _
        "FROM istClient WHERE client_TechId = #CLIENTTECHID# " & _
        "AND client_SysActive = 1 " & _
        "AND client_TechId IN " & _
        "(SELECT client_TechId FROM istClient, istTravelAgency " & _
        "WHERE client_trag_UniId = trag_UniId AND client_SysActive = 1 AND trag_SysActive = 1 " & _
        "AND (trag_trag_UniId IN (SELECT center_trag_UniId FROM istCenter WHERE center_SysActive = 1) " & _
        "OR trag_UniId IN (SELECT center_trag_UniId FROM istCenter WHERE center_SysActive = 1)))"

#End Region

    ''' <summary>
    ''' The XML is parsed right here, so malformed XML or an element table unknown to B2CXML makes
    ''' the constructor throw; no database work happens before StartParse.
    ''' </summary>
    Public Sub New(ByVal xmlStr As String, ByVal sqlconn As SqlConnection)
        Me.dsB2CXML = New B2CXML
        Me.dsReservation = New ReservationXML

        FilldsB2CXML(xmlStr)

        Me.xmlStr = xmlStr
        Me.sqlconn = sqlconn
    End Sub

    ''' <summary>
    ''' Copies every table of the XML into the same-named typed table of dsB2CXML, turning empty
    ''' values into type defaults. The column type is looked up by position currCol in the typed
    ''' table, but the value is written under the XML column's name, so the XML columns must come in
    ''' the same order as the typed schema's.
    ''' </summary>
    Private Sub FilldsB2CXML(ByVal xmlstr As String)
        Dim dsXML As New DataSet
        Dim currDr As DataRow

        ' Without an inline schema, ReadXml infers string columns, so values arrive as text or
        ' DBNull and the typed columns convert them on assignment.
        dsXML.ReadXml(New System.IO.StringReader(xmlstr))

        For Each currtbl As DataTable In dsXML.Tables
            For Each currRow As DataRow In currtbl.Rows
                ' Tables(name) returns Nothing for a name B2CXML does not define, and NewRow then
                ' throws, so every element table in the XML must exist in the typed schema.
                currDr = dsB2CXML.Tables(currtbl.TableName).NewRow
                For currCol As Integer = 0 To currRow.ItemArray.Length - 1

                    ' DBNull and empty strings get a default per typed column type: "" for String,
                    ' 0 for Int32, False for Boolean. DateTime columns, and columns of any other
                    ' type, keep what the new row was created with.
                    If IsDBNull(currRow.Item(currCol)) OrElse currRow.Item(currCol) = "" Then
                        Select Case dsB2CXML.Tables(currtbl.TableName).Columns(currCol).DataType.Name
                            Case "DateTime"
                            Case "String"
                                currDr(currtbl.Columns(currCol).ColumnName) = ""
                            Case "Int32"
                                currDr(currtbl.Columns(currCol).ColumnName) = 0
                            Case "Boolean"
                                currDr(currtbl.Columns(currCol).ColumnName) = False
                        End Select
                    Else
                        ' Dates go through CDate, which parses with the current culture; every
                        ' other value is assigned as is and converted by the typed column.
                        If dsB2CXML.Tables(currtbl.TableName).Columns(currCol).DataType.Name = "DateTime" Then
                            currDr(currtbl.Columns(currCol).ColumnName) = CDate(currRow.Item(currCol))
                        Else
                            currDr(currtbl.Columns(currCol).ColumnName) = currRow.Item(currCol)
                        End If
                    End If
                Next
                dsB2CXML.Tables(currtbl.TableName).Rows.Add(currDr)
            Next
        Next

        ' Marks all copied rows Unchanged. Later edits, such as servrule_UniId in
        ' CreateReservationDetail, leave rows Modified, which the CurrentRows view there still
        ' includes.
        dsB2CXML.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Loads what the Create steps need, then runs them in a fixed order. The reservation row comes
    ''' first because every later step reads its res_UniId, the turn comes before the details that
    ''' take its resturn_UniId, and passengers come before passenger-turn rows. A second call would
    ''' add a second reservation row that the later steps never read.
    ''' </summary>
    Public Function StartParse() As DataSet
        Dim strIn As String = ""

        ' Builds an IN list of the booked price ids: ids 12 and 40 give ", 12, 40", which becomes
        ' " 12, 40" after the first character is dropped.
        For Each b2cDetRow As B2CXML.istReservationDetailRow In dsB2CXML.istReservationDetail.Rows
            strIn += ", " & b2cDetRow.resdet_servprice_UniId.ToString
        Next

        ' Needs at least one detail row, because Substring(1) on an empty string throws
        ' ArgumentOutOfRangeException.
        strIn = strIn.Substring(1)

        ' Loads the service rows for the booked prices into dsB2CXML. CreateReservation reads
        ' Rows(0) of that table and CreateReservationDetail looks up every detail's price in it,
        ' so each booked price id must be found.
        ExecuteReader("SELECT * FROM isvReservationService_B2C " & _
        "WHERE servprice_UniId IN (" & strIn & ")", Nothing, dsB2CXML.isvReservationService_B2C, False, Nothing, -1)

        ' Loads only the position number options that are switched on (value 1), in
        ' posnumop_Number order; CreateReservation appends their segments in that order.
        ExecuteReader("SELECT posnumop_UniId, posnumop_Name, posnumop_Value FROM istPositionnumberOption " & _
                      "WHERE posnumop_Value = 1 AND posnumop_SysActive = 1 ORDER BY posnumop_Number", Nothing, dsB2CXML.istPositionNumberOption, False, Nothing, -1)

        CreateReservation()
        CreateReservationTurn()
        CreateReservationDetail()
        CreateReservationPassenger()
        CreateReservationPassengerTurn()

        Return Me.dsReservation
    End Function

    ''' <summary>
    ''' Builds the single istReservation row. Header values come from the first input reservation
    ''' row, currency and program from the first service row, and the owners, user, office and
    ''' catalog from database lookups. It also composes res_PositionNumber from the enabled options.
    ''' </summary>
    Private Sub CreateReservation()
        Dim B2CResRow As B2CXML.istReservationRow
        Dim reservationDr As ReservationXML.istReservationRow
        Dim b2cServRow As B2CXML.isvReservationService_B2CRow

        ' Only this first service row supplies currency and program; those fields of the other
        ' booked services are not read.
        b2cServRow = CType(dsB2CXML.isvReservationService_B2C.Rows(0), B2CXML.isvReservationService_B2CRow)

        reservationDr = dsReservation.istReservation.NewistReservationRow
        B2CResRow = dsB2CXML.istReservation(0)

        ' res_TechId takes whatever res_UniId the new row already holds; turns, details and
        ' passengers link to the reservation through res_UniId.
        reservationDr.res_TechId = reservationDr.res_UniId
        reservationDr.res_SysActive = True
        ' The tour operator is the active client of an active center's travel agency; with several
        ' active centers, TOP 1 without ORDER BY picks any one of them.
        reservationDr.res_client_TechId_TourOperator = CType(ExecuteScalar("SELECT client_TechId FROM istClient WHERE client_SysActive = 1 AND client_trag_UniId IN (SELECT TOP 1 center_trag_UniId FROM istCenter WHERE center_SysActive = 1)", Nothing, False), Integer)
        ' A B2C booking sells as the tour operator itself, with reservation type 3 and the
        ' center's B2C user. Otherwise the sales client is the one linked to loggedtrag_UniId,
        ' with type 4 and the B2B user. Type 4 is what later makes CreateReservationDetail compute
        ' brokerage.
        If CBool(B2CResRow.res_B2C) Then
            reservationDr.res_client_TechId_Sales = reservationDr.res_client_TechId_TourOperator
            reservationDr.res_restype_UniId = 3
            reservationDr.res_user_TechId = CInt(ExecuteScalar("SELECT center_user_TechId_B2C FROM istCenter WHERE center_SysActive = 1", Nothing, False))
        Else
            Dim salesResult As Object = ExecuteScalar("SELECT client_TechId FROM istClient WHERE client_SysActive = 1 AND client_trag_UniId = " & B2CResRow.loggedtrag_UniId.ToString, Nothing, False)
            ' Nothing or DBNull here means the logged agency has no active client. The parse stops
            ' at this point instead of letting CInt turn Nothing into 0 or fail on DBNull.
            If salesResult Is Nothing OrElse IsDBNull(salesResult) Then
                Throw New InvalidOperationException("No active client matches the reservation's sales id.")
            End If
            reservationDr.res_client_TechId_Sales = CInt(salesResult)
            reservationDr.res_restype_UniId = 4
            reservationDr.res_user_TechId = CInt(ExecuteScalar("SELECT center_user_TechId_B2B FROM istCenter WHERE center_SysActive = 1", Nothing, False))
        End If

        ' The office belongs to the user chosen in the branch above, so this lookup has to follow
        ' it.
        reservationDr.res_office_TechId = CInt(ExecuteScalar("SELECT user_office_TechId FROM istUser WHERE user_SysActive = 1 AND user_TechId = " & reservationDr.res_user_TechId.ToString, Nothing, False))
        reservationDr.res_curr_UniId = b2cServRow.servprice_pricecurr_UniId
        reservationDr.res_client_TechId = 0
        reservationDr.res_resstat_UniId = 1
        reservationDr.res_program_UniId = b2cServRow.progserv_prog_UniId
        ' The catalog comes from the program of the first service row.
        reservationDr.res_catalog_UniId = CInt(ExecuteScalar("SELECT prog_catalog_UniId FROM istProgram WHERE prog_SysActive = 1 AND prog_UniId = " & b2cServRow.progserv_prog_UniId.ToString, sqlconn, False))
        reservationDr.res_transtype_UniId = 0
        reservationDr.res_Number = ""
        reservationDr.res_NumberSales = ""
        reservationDr.res_DateFrom = B2CResRow.res_DateFrom
        reservationDr.res_DateTo = B2CResRow.res_DateTo
        reservationDr.res_BookingDate = B2CResRow.res_BookingDate
        reservationDr.res_DeadlineDate = Now.Date
        reservationDr.res_Adult = B2CResRow.res_Adult
        reservationDr.res_Child = B2CResRow.res_Child
        reservationDr.res_Infant = B2CResRow.res_Infant
        ' Appends the payment mode in parentheses, after a Hungarian 'payment method' label, to
        ' the client's comment.
        reservationDr.res_Comment = B2CResRow.res_ClientComment & "(Fizetési mód: " & B2CResRow.res_PaymentMode & ")"
        ' Provisional value: CreateReservationDetail later overwrites res_Price with the sum of
        ' the detail rows' PriceSum.
        reservationDr.res_Price = CDec(B2CResRow.res_Price)
        reservationDr.res_Margin = 0
        ' Starts at 0 because CreateReservationDetail adds each B2B detail's brokerage onto it.
        reservationDr.res_Brokerage = 0
        reservationDr.res_Discount = 0
        reservationDr.res_ContractPrinted = False
        reservationDr.res_VoucherPrinted = False
        reservationDr.res_OrderFormPrinted = False
        reservationDr.res_TravCondPrinted = False
        reservationDr.res_TravelTicketPrinted = False
        reservationDr.res_ClientName = B2CResRow.res_ClientName
        reservationDr.res_ClientPostCode = B2CResRow.res_ClientPostCode
        reservationDr.res_ClientCity = B2CResRow.res_ClientCity
        reservationDr.res_ClientAddress = B2CResRow.res_ClientAddress
        reservationDr.res_ClientCountry_UniId = B2CResRow.res_ClientCountry_UniId
        reservationDr.res_ClientPhone = B2CResRow.res_ClientPhone
        reservationDr.res_ClientMobile = B2CResRow.res_ClientMobile
        reservationDr.res_ClientFax = B2CResRow.res_ClientFax
        reservationDr.res_ClientMail = B2CResRow.res_ClientMail
        reservationDr.res_Program = ""
        reservationDr.res_ConfirmationPrinted = False
        reservationDr.res_SubNumber = "01"
        reservationDr.res_admin_TechId = 0
        reservationDr.res_orgstatus_UniId = 7
        reservationDr.res_Several = False
        reservationDr.res_Accomodation = ""
        reservationDr.res_ResellerAgent = False
        reservationDr.res_ResellerConsignee = True
        reservationDr.res_media_UniId = 0
        ' True when the input carries a positive cancellation insurance price;
        ' CreateReservationDetail uses the same test to add the insurance detail row.
        reservationDr.res_StornoInsurance = B2CResRow.res_CancInsPrice > 0
        reservationDr.res_OnlyTransport = False
        ' res_RowState is an ordinary column holding the intended state; it is separate from the
        ' DataRow's own RowState.
        reservationDr.res_RowState = DataRowState.Added
        reservationDr.res_ta_UniId = B2CResRow.res_ta_UniId
        reservationDr.res_PositionNumber = ""

        ' Each enabled option appends one segment. Option 1 adds the tour operator agency's
        ' trag_UID, 8 the catalog code, 3 the program code, 6 the start date and 7 the end date,
        ' both dates as two-digit year plus zero-padded month and day. Every segment except option
        ' 7 ends with a dash, and other option ids add nothing.
        For Each currDr As DataRow In dsB2CXML.istPositionNumberOption.Rows
            Select Case currDr.Item("posnumop_UniId")
                Case 1
                    reservationDr.res_PositionNumber += ExecuteScalar("SELECT trag_UID FROM istClient, istTravelAgency WHERE trag_SysActive = 1 AND trag_UniId = client_trag_UniId AND client_SysActive = 1 AND client_TechId = " & reservationDr.res_client_TechId_TourOperator.ToString, Nothing, False) + "-"
                Case 8
                    reservationDr.res_PositionNumber += ExecuteScalar("SELECT catalog_Code FROM istCatalog WHERE catalog_UniId = " & reservationDr.res_catalog_UniId.ToString, Nothing, False) + "-"
                Case 3
                    reservationDr.res_PositionNumber += ExecuteScalar("SELECT prog_Code FROM istProgram WHERE prog_UniId = " & reservationDr.res_program_UniId.ToString, Nothing, False) + "-"
                Case 6
                    ' Substring(2, 2) keeps the last two digits of a four-digit year, and PadLeft
                    ' turns month 3 into 03.
                    reservationDr.res_PositionNumber += (reservationDr.res_DateFrom.Year.ToString).Substring(2, 2)
                    reservationDr.res_PositionNumber += (reservationDr.res_DateFrom.Month.ToString.PadLeft(2, "0"c))
                    reservationDr.res_PositionNumber += (reservationDr.res_DateFrom.Day.ToString.PadLeft(2, "0"c)) & "-"
                Case 7
                    reservationDr.res_PositionNumber += (reservationDr.res_DateTo.Year.ToString).Substring(2, 2)
                    reservationDr.res_PositionNumber += (reservationDr.res_DateTo.Month.ToString.PadLeft(2, "0"c))
                    reservationDr.res_PositionNumber += (reservationDr.res_DateTo.Day.ToString.PadLeft(2, "0"c))
            End Select
        Next

        ' A lookup that returns an empty string leaves only its dash. The doubled dash that
        ' follows is folded into one here.
        reservationDr.res_PositionNumber = reservationDr.res_PositionNumber.ToString.Replace("--", "-")
        ' A leading dash appears when the first segment is empty. At least one segment must exist,
        ' because Substring(0, 1) on an empty string throws.
        If reservationDr.res_PositionNumber.ToString.Substring(0, 1) = "-" Then reservationDr.res_PositionNumber = reservationDr.res_PositionNumber.ToString.Substring(1)
        ' Drops the trailing dash left when the last option is not 7. For example, options 1, 3
        ' and 6 give AB-P12-yyMMdd-, which ends as AB-P12-yyMMdd.
        If reservationDr.res_PositionNumber.ToString.Substring(reservationDr.res_PositionNumber.ToString.Length - 1) = "-" Then reservationDr.res_PositionNumber = reservationDr.res_PositionNumber.ToString.Substring(0, reservationDr.res_PositionNumber.ToString.Length - 1)

        reservationDr.res_XML = xmlStr
        dsReservation.istReservation.Rows.Add(reservationDr)
    End Sub

    ''' <summary>
    ''' Creates the reservation's only turn, dated by the first input detail row rather than by the
    ''' reservation header. Detail, contingent and passenger-turn rows all link to this turn's
    ''' resturn_UniId.
    ''' </summary>
    Private Sub CreateReservationTurn()
        Dim turnDataRow As ReservationXML.istReservationTurnRow

        turnDataRow = Me.dsReservation.istReservationTurn.NewistReservationTurnRow
        turnDataRow.resturn_DateFrom = CDate(dsB2CXML.istReservationDetail.Rows(0).Item("resdet_DateFrom"))
        turnDataRow.resturn_DateTo = CDate(dsB2CXML.istReservationDetail.Rows(0).Item("resdet_DateTo"))
        turnDataRow.resturn_HeadCount = 1
        turnDataRow.resturn_Name = "1. turnus"
        ' Links the turn to the reservation through res_UniId, which CreateReservation must
        ' already have added as Rows(0).
        turnDataRow.resturn_res_TechId = CInt(dsReservation.istReservation.Rows(0)("res_UniId"))
        turnDataRow.resturn_RowState = DataRowState.Added
        turnDataRow.resturn_SysActive = True

        dsReservation.istReservationTurn.Rows.Add(turnDataRow)
    End Sub

    ''' <summary>
    ''' Turns each input detail into a reservation detail. For each one it sets the price by service
    ''' rule, adds B2B brokerage to the reservation and creates the accommodation, head-count and
    ''' transport contingent rows. Afterwards it adds a generated cancellation insurance row when
    ''' one was bought, and sets res_Price to the total of all PriceSum values.
    ''' </summary>
    Private Sub CreateReservationDetail()
        Dim resDetDataRow As ReservationXML.istReservationDetailRow
        Dim bServRow As B2CXML.isvReservationService_B2CRow
        Dim totalPrice As Decimal
        Dim b2cResDetRow As B2CXML.istReservationDetailRow
        Dim baseServ As B2CXML.isvReservationService_B2CRow
        ' Sorted by service rule, so the base services (rule 1) are read before the percent-priced
        ' services that GetBaseService looks up among the rows already read.
        Dim sorById As New DataView(dsB2CXML.istReservationDetail, "", "servrule_UniId", DataViewRowState.CurrentRows)

        ' Copies each detail's service rule from its service row so the view above can sort on it;
        ' the view was built before these values were set, but it re-sorts as the rows change.
        ' Select(...)(0) throws IndexOutOfRangeException when a price id has no service row.
        For Each b2cResDetRow In dsB2CXML.istReservationDetail.Rows
            b2cResDetRow.servrule_UniId = dsB2CXML.isvReservationService_B2C.Select("servprice_UniId = " & b2cResDetRow.resdet_servprice_UniId.ToString)(0)("servrule_UniId")
        Next

        For i As Integer = 0 To sorById.Count - 1
            b2cResDetRow = sorById.Item(i).Row

            bServRow = dsB2CXML.isvReservationService_B2C.Select("servprice_UniId = " & b2cResDetRow.resdet_servprice_UniId.ToString)(0)

            resDetDataRow = dsReservation.istReservationDetail.NewistReservationDetailRow

            ' Every detail points at the single reservation row through its res_UniId.
            resDetDataRow.resdet_res_TechId = CInt(dsReservation.istReservation.Rows(0)("res_UniId"))
            resDetDataRow.resdet_progserv_UniId = b2cResDetRow.resdet_progserv_UniId
            resDetDataRow.resdet_Name = bServRow.progserv_Name
            resDetDataRow.resdet_Margin = bServRow.servprice_Margin
            resDetDataRow.resdet_Discount = 0
            resDetDataRow.resdet_Generated = False
            resDetDataRow.resdet_SysActive = True
            resDetDataRow.resdet_PriceVAT = bServRow.servprice_PriceVAT
            resDetDataRow.resdet_unittype_UniId = bServRow.unittype_UniId

            resDetDataRow.resdet_DateFrom = b2cResDetRow.resdet_DateFrom
            resDetDataRow.resdet_DateTo = b2cResDetRow.resdet_DateTo

            ' Only base services (rule 1) that carry a room type or a supply keep the
            ' accommodation id. FillAssistantTables ignores details whose accommodation is 0.
            If bServRow.servrule_UniId = 1 And (bServRow.accomroomtype_UniId > 0 Or bServRow.progserv_supply_UniId > 0) Then
                resDetDataRow.resdet_accom_UniId = bServRow.accom_UniId
            Else
                resDetDataRow.resdet_accom_UniId = 0
            End If

            resDetDataRow.resdet_transgroup_UniId = bServRow.progserv_transgroup_UniId
            resDetDataRow.resdet_supply_UniId = bServRow.progserv_supply_UniId
            resDetDataRow.resdet_realizeservice_TechId = bServRow.progserv_realizeservice_TechId
            resDetDataRow.resdet_client_TechId = bServRow.progserv_client_TechId
            resDetDataRow.resdet_DiscountPercent = 0
            resDetDataRow.resdet_DiscountPercentBit = False
            resDetDataRow.resdet_BrokeragePercent = 0
            resDetDataRow.resdet_BrokeragePercentBit = False
            resDetDataRow.resdet_SupplyPrice = bServRow.servprice_SupplyPrice
            resDetDataRow.resdet_servprice_UniId = bServRow.servprice_UniId
            resDetDataRow.resdet_Invoiceable = bServRow.progserv_Invoiceable
            resDetDataRow.resdet_Insured = bServRow.progserv_Insured
            resDetDataRow.resdet_Generated = False

            ' Every detail belongs to the one turn created by CreateReservationTurn.
            resDetDataRow.resdet_resturn_UniId = CInt(dsReservation.istReservationTurn.Rows(0)("resturn_UniId"))
            resDetDataRow.resdet_accomroomtype_UniId = bServRow.accomroomtype_UniId
            resDetDataRow.resdet_supplycurr_UniId = bServRow.servprice_supplycurr_UniId
            resDetDataRow.resdet_ForeignName = ""
            resDetDataRow.resdet_RowState = DataRowState.Added
            ' Stored on the detail because GetBaseService filters the details already added by
            ' this rule.
            resDetDataRow.servrule_UniId = bServRow.servrule_UniId

            resDetDataRow.resdet_Person = b2cResDetRow.resdet_Person
            resDetDataRow.resdet_Amount = b2cResDetRow.resdet_Amount
            ' PriceSum is copied from the input rather than recomputed from the prices set below,
            ' and it alone feeds res_Price.
            resDetDataRow.resdet_PriceSum = b2cResDetRow.resdet_PriceSum

            ' Called before this row is added, so only earlier rows can be found as its base
            ' service.
            baseServ = GetBaseService(resDetDataRow)

            ' Rule 219 prices the service as a negative percentage of its own gross: gross 10000
            ' at 15 percent gives PriceGross -1500. Brokerage is negated too, and margin and VAT
            ' are also multiplied by amount and persons. Rule 234 uses the same formulas with
            ' positive signs.
            If bServRow.servrule_UniId = 219 Then
                resDetDataRow.resdet_Brokerage = bServRow.servprice_Brokerage * -1
                resDetDataRow.resdet_Discount = 0
                resDetDataRow.resdet_Margin = bServRow.servprice_Margin * resDetDataRow.resdet_Amount * resDetDataRow.resdet_Person * -1
                resDetDataRow.resdet_PriceGross = (bServRow.servprice_PriceGross * bServRow.servprice_PricePercent) / -100
                resDetDataRow.resdet_PriceVAT = (bServRow.servprice_PriceVAT * bServRow.servprice_PricePercent) / -100 * resDetDataRow.resdet_Amount * resDetDataRow.resdet_Person
            ElseIf bServRow.servrule_UniId = 234 Then
                resDetDataRow.resdet_Brokerage = bServRow.servprice_Brokerage
                resDetDataRow.resdet_Discount = 0
                resDetDataRow.resdet_Margin = bServRow.servprice_Margin * resDetDataRow.resdet_Amount * resDetDataRow.resdet_Person
                resDetDataRow.resdet_PriceGross = (bServRow.servprice_PriceGross * bServRow.servprice_PricePercent) / 100
                resDetDataRow.resdet_PriceVAT = (bServRow.servprice_PriceVAT * bServRow.servprice_PricePercent) / 100 * resDetDataRow.resdet_Amount * resDetDataRow.resdet_Person
            Else
                resDetDataRow.resdet_Brokerage = bServRow.servprice_Brokerage
                resDetDataRow.resdet_Discount = 0
                resDetDataRow.resdet_Margin = bServRow.servprice_Margin * resDetDataRow.resdet_Amount * resDetDataRow.resdet_Person
                ' A percent-priced service takes its gross as a reduction of the base service's
                ' gross: base 20000 at 25 percent gives 20000 × (1 − 0.25) = 15000. It needs
                ' exactly one matching base detail; otherwise baseServ is Nothing and reading it
                ' throws NullReferenceException.
                If bServRow.servprice_PricePercentBit = True Then
                    resDetDataRow.resdet_PriceGross = CDec((baseServ.servprice_PriceGross * (1 - (bServRow.servprice_PricePercent / 100))))
                    resDetDataRow.resdet_PriceVAT = CDec((baseServ.servprice_PriceVAT * (1 - (bServRow.servprice_PricePercent / 100)) * resDetDataRow.resdet_Amount * resDetDataRow.resdet_Person))
                Else
                    ' A fixed price keeps PriceGross per unit, while PriceVAT is the total over
                    ' amount and persons.
                    resDetDataRow.resdet_PriceGross = bServRow.servprice_PriceGross
                    resDetDataRow.resdet_PriceVAT = bServRow.servprice_PriceVAT * resDetDataRow.resdet_Amount * resDetDataRow.resdet_Person
                End If
            End If

            ' Only B2B reservations (type 4) get brokerage. The reservation total grows by the
            ' per-unit brokerage times persons times amount, so 1200 × 2 persons × 1 adds 2400.
            ' Other types reset brokerage to 0, discarding the value set above.
            If dsReservation.istReservation.Rows(0)("res_restype_UniId") = 4 Then
                resDetDataRow.resdet_Brokerage = CalculateBrokerage(resDetDataRow)
                dsReservation.istReservation.Rows(0).BeginEdit()
                dsReservation.istReservation.Rows(0)("res_Brokerage") += resDetDataRow.resdet_Brokerage * resDetDataRow.resdet_Person * resDetDataRow.resdet_Amount
                dsReservation.istReservation.Rows(0).EndEdit()
            Else
                resDetDataRow.resdet_Brokerage = 0
            End If

            ' Added before the contingent steps and before the next iteration, so later
            ' percent-priced rows can find it as their base service.
            dsReservation.istReservationDetail.Rows.Add(resDetDataRow)

            ' Accom cont ápolása az egyes szolgáltatásokhoz 
            SetAccomContToService(bServRow, resDetDataRow, b2cResDetRow.resdet_Room)

            ' Transport cont ápolása az egyes szolgáltatásokhoz 
            SetTransportContToService(bServRow, resDetDataRow, b2cResDetRow.resdet_transcont_UniId, b2cResDetRow.resdet_transcontback_UniId)

        Next

        ' Az összesítõ sormentés elõtti feltöltése
        ExecuteReader("SELECT TOP 1 center_StornoNone, center_StornoDateFrom, center_StornoAddReq, " & _
                      "center_StornoAdd, center_InvoiceWithoutInsurance, center_StornoFee " & _
                      "FROM istCenter WHERE center_SysActive = 1", Nothing, dsReservation.istCenter, False, Nothing, -1)

        ' Cancellation insurance becomes one generated detail with person and amount 1, priced at
        ' the input res_CancInsPrice. Its price and turn ids are 0, so FillAssistantTables skips
        ' it, and resdet_Generated makes CalculateBrokerage return 0 for it.
        If dsB2CXML.istReservation.Rows(0)("res_CancInsPrice") > 0 Then
            resDetDataRow = dsReservation.istReservationDetail.NewistReservationDetailRow
            resDetDataRow.resdet_res_TechId = CInt(dsReservation.istReservation.Rows(0)("res_UniId"))
            resDetDataRow.resdet_progserv_UniId = 0
            resDetDataRow.resdet_Margin = 0
            resDetDataRow.resdet_Brokerage = 0
            resDetDataRow.resdet_Discount = 0
            resDetDataRow.resdet_SysActive = True
            resDetDataRow.resdet_PriceVAT = 0
            resDetDataRow.resdet_accom_UniId = 0
            resDetDataRow.resdet_transgroup_UniId = 0
            resDetDataRow.resdet_supply_UniId = 0
            resDetDataRow.resdet_realizeservice_TechId = 0
            resDetDataRow.resdet_client_TechId = 0
            resDetDataRow.resdet_DiscountPercent = 0
            resDetDataRow.resdet_DiscountPercentBit = 0
            resDetDataRow.resdet_BrokeragePercent = 0
            resDetDataRow.resdet_BrokeragePercentBit = False
            resDetDataRow.resdet_SupplyPrice = 0
            resDetDataRow.resdet_servprice_UniId = 0
            resDetDataRow.resdet_Generated = True
            resDetDataRow.resdet_resturn_UniId = 0
            resDetDataRow.resdet_accomroomtype_UniId = 0
            resDetDataRow.resdet_supplycurr_UniId = 0
            resDetDataRow.resdet_ForeignName = ""
            resDetDataRow.resdet_Person = 1
            resDetDataRow.resdet_Amount = 1
            resDetDataRow.resdet_DateFrom = CDate(dsReservation.istReservation.Rows(0)("res_DateFrom"))
            resDetDataRow.resdet_DateTo = CDate(dsReservation.istReservation.Rows(0)("res_DateTo"))
            resDetDataRow.resdet_Insured = False
            ' The row is invoiceable unless the center row loaded just above has
            ' center_InvoiceWithoutInsurance set; that query must return a row, since Rows(0) is
            ' read.
            resDetDataRow.resdet_Invoiceable = Not dsReservation.istCenter.Rows(0)("center_InvoiceWithoutInsurance")
            resDetDataRow.resdet_PriceGross = CDec((dsB2CXML.istReservation.Rows(0)("res_CancInsPrice")))
            resDetDataRow.resdet_PriceSum = resDetDataRow.resdet_PriceGross
            resDetDataRow.resdet_Name = "Útlemondási biztosítás"
            resDetDataRow.resdet_unittype_UniId = 2
            resDetDataRow.resdet_Generated = True
            resDetDataRow.resdet_RowState = DataRowState.Added

            ' Ha nam nulla az ár, akkor hozzáadjuk a szolgáltatáshoz
            If resDetDataRow.resdet_PriceGross > 0 Then dsReservation.istReservationDetail.Rows.Add(resDetDataRow)
        End If

        ' res_Price becomes the sum of PriceSum over all details, insurance included: services of
        ' 50000 and 30000 plus insurance of 2000 give 82000.
        totalPrice = 0
        For Each resDetRow As ReservationXML.istReservationDetailRow In dsReservation.istReservationDetail.Rows
            totalPrice += resDetRow.resdet_PriceSum
        Next

        dsReservation.istReservation.Rows(0).BeginEdit()
        dsReservation.istReservation.Rows(0)("res_Price") = totalPrice
        dsReservation.istReservation.Rows(0).EndEdit()
    End Sub

    ''' <summary>
    ''' Creates contingent rows for one detail. A base service with a room type gets either one row
    ''' per night from the daily allotment table, when the room type is date-handled, or one row
    ''' with accomcont 0; each of these books Rooms rooms. A per-person bed service with a
    ''' head-count contingent also gets one row booking the detail's persons, so one detail can
    ''' receive both kinds.
    ''' </summary>
    Private Sub SetAccomContToService(ByVal ProgServRow As B2CXML.isvReservationService_B2CRow, ByVal ReservationService As ReservationXML.istReservationDetailRow, ByVal Rooms As Integer)
        Dim resDetContRow As ReservationXML.istReservationDetailContRow
        Dim accomContdt As DataTable
        Dim accomContRow As DataRow

        If ReservationService.resdet_accomroomtype_UniId > 0 And ProgServRow.servrule_UniId = 1 Then
            If ProgServRow.accomroomtype_DateHandler Then
                ' Dates run from DateFrom inclusive to DateTo exclusive, one row per night:
                ' arriving on day 10 and leaving on day 13 selects days 10, 11 and 12, so three
                ' cont rows are made. When no allotment rows match, no cont row is added.
                accomContdt = ExecuteReader("" & _
                "SELECT accomcont_UniId, accomcont_Date, accomcont_Deleted, accomcont_IsRequest, accomcont_IsCont, accomcont_Amount - accomcont_Booked AS accomcont_Free, accomcont_DateGuarantee, accomcont_Guarantee " & _
                "FROM istAccomodationCont " & _
                "WHERE accomcont_SysActive = 1 AND accomcont_Date >= " & _
                Date2SqlStr(ReservationService.resdet_DateFrom) & " AND accomcont_Date < " & _
                Date2SqlStr(ReservationService.resdet_DateTo) & " AND accomcont_accomroomtype_UniId = " & _
                ReservationService.resdet_accomroomtype_UniId.ToString, Nothing, Nothing, False, Nothing, -1)

                For Each accomContRow In accomContdt.Rows
                    resDetContRow = dsReservation.istReservationDetailCont.NewistReservationDetailContRow
                    resDetContRow.resdetcont_accomcont_UniId = CType(accomContRow.Item("accomcont_UniId"), Integer)
                    resDetContRow.resdetcont_HeadCount = 0
                    resDetContRow.resdetcont_resdet_UniId = ReservationService.resdet_UniId
                    resDetContRow.resdetcont_transcont_UniId = 0
                    resDetContRow.resdetcont_transstage_UniId = 0
                    resDetContRow.resdetcont_SysActive = True
                    resDetContRow.resdetcont_Requested = 0
                    ' Every night books the same room count, which comes from the input detail's
                    ' resdet_Room.
                    resDetContRow.resdetcont_Amount = Rooms
                    resDetContRow.resdetcont_Request = 0
                    resDetContRow.resdetcont_headcont_UniId = 0
                    resDetContRow.resdetcont_Status = 4

                    dsReservation.istReservationDetailCont.Rows.Add(resDetContRow)
                Next
            Else
                ' A room type without date handling gets one row that is not tied to any allotment
                ' day.
                resDetContRow = dsReservation.istReservationDetailCont.NewistReservationDetailContRow
                resDetContRow.resdetcont_accomcont_UniId = 0
                resDetContRow.resdetcont_Amount = Rooms
                resDetContRow.resdetcont_HeadCount = 0
                resDetContRow.resdetcont_resdet_UniId = ReservationService.resdet_UniId
                resDetContRow.resdetcont_transcont_UniId = 0
                resDetContRow.resdetcont_transstage_UniId = 0
                resDetContRow.resdetcont_SysActive = True
                resDetContRow.resdetcont_Requested = 0
                resDetContRow.resdetcont_Request = 0
                resDetContRow.resdetcont_headcont_UniId = 0
                resDetContRow.resdetcont_Status = 4

                dsReservation.istReservationDetailCont.Rows.Add(resDetContRow)
            End If
        End If

        ' Head-count contingents apply only to per-person units that have a headcount id, and only
        ' to base, main-bed or extra-bed services.
        If ProgServRow.unittype_Person = True And ProgServRow.progserv_headcount_UniId > 0 And (ProgServRow.servrule_UniId = 1 Or ProgServRow.servrule_MainBed Or ProgServRow.servrule_ExtraBed) Then
            resDetContRow = dsReservation.istReservationDetailCont.NewistReservationDetailContRow
            resDetContRow.resdetcont_accomcont_UniId = 0
            resDetContRow.resdetcont_Amount = 0
            resDetContRow.resdetcont_HeadCount = ReservationService.resdet_Person
            resDetContRow.resdetcont_resdet_UniId = ReservationService.resdet_UniId
            resDetContRow.resdetcont_transcont_UniId = 0
            resDetContRow.resdetcont_transstage_UniId = 0
            resDetContRow.resdetcont_SysActive = True
            resDetContRow.resdetcont_Requested = 0
            resDetContRow.resdetcont_Request = 0
            resDetContRow.resdetcont_Status = 4

            ' The contingent is matched on the exact start date, end date and headcount id.
            resDetContRow.resdetcont_headcont_UniId = CInt(ExecuteScalar("SELECT headcont_UniId FROM istHeadCountCont " & _
                                                           "WHERE headcont_DateFrom = " & Date2SqlStr(ReservationService.resdet_DateFrom) & _
                                                           " AND headcont_DateTo = " & Date2SqlStr(ReservationService.resdet_DateTo) & _
                                                           " AND headcont_headcount_UniId = " & ProgServRow.progserv_headcount_UniId.ToString, Nothing, False))
            dsReservation.istReservationDetailCont.Rows.Add(resDetContRow)
        End If
    End Sub

    ''' <summary>
    ''' For service types 2, 5 and 6 on base or bed services, books each numbered stage of the
    ''' outward and return transport contingents for the detail's persons. It also keeps one
    ''' istReservationTransportStageGroup row per contingent and stage pair, holding the summed head
    ''' count.
    ''' </summary>
    Private Sub SetTransportContToService(ByVal ProgServRow As B2CXML.isvReservationService_B2CRow, ByVal ReservationService As ReservationXML.istReservationDetailRow, ByVal transcont_UniId_There As Integer, ByVal transcont_UniId_Back As Integer)
        Dim resDetContRow As ReservationXML.istReservationDetailContRow
        Dim resTransStageRow As ReservationXML.istReservationTransportStageGroupRow
        Dim dtMain As DataTable
        Dim rowMain As DataRow
        Dim foundRows() As ReservationXML.istReservationTransportStageGroupRow

        If (ProgServRow.progserv_servtype_UniId = 2 Or ProgServRow.progserv_servtype_UniId = 5 Or ProgServRow.progserv_servtype_UniId = 6) And _
                        (ProgServRow.servrule_MainBed Or ProgServRow.servrule_ExtraBed Or ProgServRow.servrule_UniId = 1) Then

            dtMain = New DataTable

            ' Transcont feltöltése, 1 sor a tételbõl
            ExecuteReader("SELECT transstage_UniId, transcont_UniId FROM istTransportStage, istTransportStation, " & _
                "istTransportLine, istTransportCont WHERE transline_SysActive = 1 AND transstation_SysActive = 1 " & _
                "AND transstage_SysActive = 1 AND transcont_SysActive = 1 AND transstation_transline_UniId = " & _
                "transline_UniId AND transstage_transstation_UniId_Departure = transstation_UniId AND transcont_transline_UniId = transline_UniId " & _
                "AND transstage_Number <> 0 AND transcont_UniId IN (" & _
                transcont_UniId_There.ToString & ", " & transcont_UniId_Back.ToString & ")", Nothing, dtMain, False, Nothing, -1)

            ' Every stage row returned produces one cont row carrying the detail's persons; the
            ' query leaves out stages numbered 0.
            For Each rowMain In dtMain.Rows
                resDetContRow = dsReservation.istReservationDetailCont.NewistReservationDetailContRow
                resDetContRow.resdetcont_accomcont_UniId = 0
                resDetContRow.resdetcont_Amount = 0
                resDetContRow.resdetcont_HeadCount = ReservationService.resdet_Person
                resDetContRow.resdetcont_resdet_UniId = ReservationService.resdet_UniId
                resDetContRow.resdetcont_transcont_UniId = CInt(rowMain.Item("transcont_UniId"))
                resDetContRow.resdetcont_transstage_UniId = CInt(rowMain.Item("transstage_UniId"))
                resDetContRow.resdetcont_SysActive = True
                resDetContRow.resdetcont_Requested = 0
                resDetContRow.resdetcont_Request = 0
                resDetContRow.resdetcont_RowState = DataRowState.Added
                resDetContRow.resdetcont_headcont_UniId = 0

                dsReservation.istReservationDetailCont.Rows.Add(resDetContRow)

                ' Ide jön amit az istReservationTransportStageGroup tábla feltöltésében eldöntöttünk
                foundRows = dsReservation.istReservationTransportStageGroup.Select("restransstagegroup_transcont_UniId = " & rowMain.Item("transcont_UniId").ToString & _
                                                                           " AND restransstagegroup_transstage_UniId = " & rowMain.Item("transstage_UniId").ToString)

                ' An existing group row for the same contingent and stage only grows by this
                ' detail's persons: details of 2 and 1 persons on one stage give a single row with
                ' head count 3.
                If Not foundRows Is Nothing AndAlso foundRows.Length = 1 Then
                    foundRows(0).BeginEdit()
                    foundRows(0).restransstagegroup_HeadCount += ReservationService.resdet_Person
                    foundRows(0).EndEdit()
                Else
                    resTransStageRow = dsReservation.istReservationTransportStageGroup.NewistReservationTransportStageGroupRow

                    resTransStageRow.restransstagegroup_res_TechId = ReservationService.resdet_res_TechId
                    resTransStageRow.restransstagegroup_transcont_UniId = CInt(rowMain.Item("transcont_UniId"))
                    resTransStageRow.restransstagegroup_transstage_UniId = CInt(rowMain.Item("transstage_UniId"))
                    resTransStageRow.restransstagegroup_HeadCount = ReservationService.resdet_Person
                    resTransStageRow.restransstagegroup_RowState = DataRowState.Added

                    dsReservation.istReservationTransportStageGroup.Rows.Add(resTransStageRow)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Makes one passenger per input guest, in input order, and the first guest becomes the main
    ''' passenger. A missing birth date leaves respass_DateOfBirth as the new row set it.
    ''' </summary>
    Private Sub CreateReservationPassenger()
        Dim reservationPassengerDr As ReservationXML.istReservationPassengerRow

        For i As Integer = 0 To dsB2CXML.istGuest.Rows.Count - 1
            reservationPassengerDr = dsReservation.istReservationPassenger.NewistReservationPassengerRow
            reservationPassengerDr.respass_Name = CStr((dsB2CXML.istGuest.Rows(i)("istguest_Name")))
            reservationPassengerDr.respass_Main = i = 0
            If Not IsDBNull(dsB2CXML.istGuest.Rows(i)("istguest_Birth")) Then reservationPassengerDr.respass_DateOfBirth = CDate(dsB2CXML.istGuest.Rows(i)("istguest_Birth"))
            reservationPassengerDr.respass_Child = False
            reservationPassengerDr.respass_insdet_UniId = 0
            reservationPassengerDr.respass_accom_UniId = 0
            reservationPassengerDr.respass_mister_UniId = 0
            reservationPassengerDr.respass_pass_TechId = 0
            reservationPassengerDr.respass_res_TechId = CInt(dsReservation.istReservation.Rows(0).Item("res_UniId"))
            ' DataViewRowState.Added has the same value, 4, as the DataRowState.Added used for the
            ' other tables.
            reservationPassengerDr.respass_RowState = DataViewRowState.Added
            reservationPassengerDr.respass_SysActive = True
            dsReservation.istReservationPassenger.Rows.Add(reservationPassengerDr)
        Next
    End Sub

    ''' <summary>
    ''' Creates one passenger-turn row for every passenger and turn pair, with every choice set to
    ''' 0; with three guests and the single turn this gives three rows. It then builds the lookup
    ''' tables and sets the choices from them.
    ''' </summary>
    Private Sub CreateReservationPassengerTurn()
        Dim reservationPassengerTurnDr As ReservationXML.istReservationPassengerTurnRow
        Dim reservationPassengerRow As ReservationXML.istReservationPassengerRow
        Dim reservationTurnRow As ReservationXML.istReservationTurnRow

        For Each reservationPassengerRow In dsReservation.istReservationPassenger.Rows
            For Each reservationTurnRow In dsReservation.istReservationTurn.Rows
                reservationPassengerTurnDr = dsReservation.istReservationPassengerTurn.NewistReservationPassengerTurnRow
                reservationPassengerTurnDr.respassturn_accom_UniId = 0
                reservationPassengerTurnDr.respassturn_res_TechId = CInt(dsReservation.istReservation.Rows(0).Item("res_UniId"))
                reservationPassengerTurnDr.respassturn_respass_UniId = reservationPassengerRow.respass_UniId
                reservationPassengerTurnDr.respassturn_resturn_UniId = reservationTurnRow.resturn_UniId
                reservationPassengerTurnDr.respassturn_roomtype_UniId = 0
                reservationPassengerTurnDr.respassturn_RowState = DataViewRowState.Added
                reservationPassengerTurnDr.respassturn_supply_UniId = 0
                reservationPassengerTurnDr.respassturn_SysActive = True
                reservationPassengerTurnDr.respassturn_transtype_UniId = 0

                dsReservation.istReservationPassengerTurn.Rows.Add(reservationPassengerTurnDr)
            Next
        Next

        ' Must run before RefreshValuesInResPassTurnTable, which reads the tables filled here.
        FillAssistantTables()
        RefreshValuesInResPassTurnTable()
    End Sub

    ''' <summary>
    ''' Rebuilds four lookup tables in dsB2CXML for each turn: the accommodations, room types and
    ''' supply types of the turn's base-service details, and the transport types of the transport
    ''' contingents booked for the turn. Each entry is added once per turn, and each table ends with
    ''' a placeholder row whose ids are 0.
    ''' </summary>
    Private Sub FillAssistantTables()
        Dim b2cServRow As B2CXML.isvReservationService_B2CRow
        Dim reservationRow, reservationDetailRow As DataRow
        Dim borderAccomView As DataView
        Dim subViewCont As DataView
        Dim contRowView As DataRowView
        Dim serviceRowView As DataRowView
        Dim transContIdAr() As Integer
        Dim transContIdInAr As String
        Dim dtTemp As DataTable
        Dim drTemp As DataRow
        Dim dsTrType As B2CXML.istTransportTypeRow

        ' --- Accom Tábla feltölése
        dsB2CXML.istAccomodation.Rows.Clear()
        ' The four tables are cleared first, so a repeated call does not keep earlier rows.
        dsB2CXML.istAccomodationRoomType.Rows.Clear()
        dsB2CXML.istAccomodationSupplyType.Rows.Clear()
        ' --- Transport Tábla feltölése
        dsB2CXML.istTransportType.Rows.Clear()

        For Each reservationRow In dsReservation.istReservationTurn.Rows
            ' Turns marked deleted get no lookup rows.
            If reservationRow.RowState <> DataRowState.Deleted Then
                For Each reservationDetailRow In dsReservation.istReservationDetail.Rows
                    ' Details with price id 0, such as the generated insurance row, have no
                    ' service row and are skipped.
                    If reservationDetailRow.Item("resdet_servprice_UniId") <> 0 Then
                        b2cServRow = dsB2CXML.isvReservationService_B2C.Select("servprice_UniId = " & reservationDetailRow.Item("resdet_servprice_UniId").ToString)(0)
                        ' The Select on istAccomodation keeps the same accommodation from being
                        ' added twice for one turn.
                        If (b2cServRow.servrule_UniId = 1 And reservationDetailRow("resdet_resturn_UniId") = reservationRow("resturn_UniId")) _
                            AndAlso Not (reservationDetailRow("resdet_accom_UniId") = 0) _
                            AndAlso dsB2CXML.istAccomodation.Select("accom_UniId = " & reservationDetailRow("resdet_accom_UniId").ToString & _
                                               " AND accom_resturn_UniId = " & reservationRow("resturn_UniId").ToString).Length = 0 _
                            Then

                            ' Values are given positionally, so they must follow the typed table's
                            ' column order: id, name, turn.
                            dsB2CXML.istAccomodation.Rows.Add(New Object() {reservationDetailRow("resdet_accom_UniId"), b2cServRow.accom_Name, reservationRow("resturn_UniId")})
                        End If
                    End If
                Next

                ' Feltöltöm az Accom Room Type tábla
                For Each reservationDetailRow In dsReservation.istReservationDetail.Rows
                    If reservationDetailRow.Item("resdet_servprice_UniId") <> 0 Then
                        b2cServRow = dsB2CXML.isvReservationService_B2C.Select("servprice_UniId = " & reservationDetailRow.Item("resdet_servprice_UniId").ToString)(0)
                        ' A room type is unique per accommodation, turn and room type id.
                        If (b2cServRow.servrule_UniId = 1 And reservationDetailRow("resdet_resturn_UniId") = reservationRow("resturn_UniId")) _
                            AndAlso _
                            Not (reservationDetailRow("resdet_accomroomtype_UniId") = 0) _
                            AndAlso _
                            dsB2CXML.istAccomodationRoomType.Select("accomroomtype_accom_UniId = " & reservationDetailRow("resdet_accom_UniId").ToString & " AND accomroomtype_resturn_UniId = " & reservationRow("resturn_UniId").ToString & " AND accomroomtype_UniId = " & reservationDetailRow("resdet_accomroomtype_UniId").ToString).Length = 0 _
                            Then

                            dsB2CXML.istAccomodationRoomType.Rows.Add(New Object() {reservationDetailRow("resdet_accomroomtype_UniId"), reservationDetailRow("resdet_accom_UniId"), b2cServRow.roomtype_Name, reservationRow("resturn_UniId")})
                        End If
                    End If
                Next

                ' flzem az Accom Supply Type táblát
                For Each reservationDetailRow In dsReservation.istReservationDetail.Rows
                    If reservationDetailRow.Item("resdet_servprice_UniId") <> 0 Then
                        b2cServRow = dsB2CXML.isvReservationService_B2C.Select("servprice_UniId = " & reservationDetailRow.Item("resdet_servprice_UniId").ToString)(0)
                        ' Supply types use the same key, with resdet_supply_UniId as the id.
                        If (b2cServRow.servrule_UniId = 1 And reservationDetailRow("resdet_resturn_UniId") = reservationRow("resturn_UniId")) _
                            AndAlso _
                            Not (reservationDetailRow("resdet_supply_UniId") = 0) _
                            AndAlso _
                            dsB2CXML.istAccomodationSupplyType.Select("accomsupplytype_accom_UniId = " & reservationDetailRow("resdet_accom_UniId").ToString & " AND accomsupplytype_resturn_UniId = " & reservationRow("resturn_UniId").ToString & " AND accomsupplytype_UniId = " & reservationDetailRow("resdet_supply_UniId").ToString).Length = 0 _
                            Then

                            dsB2CXML.istAccomodationSupplyType.Rows.Add(New Object() {reservationDetailRow("resdet_supply_UniId"), reservationDetailRow("resdet_accom_UniId"), b2cServRow.supply_Name, reservationRow("resturn_UniId")})
                        End If
                    End If
                Next

                ' A fentiekhez generalok egy DataView-t, hogy az adott turnushoz tartozó servicek
                ' ResDetCont táblájában csak ezeket a szolgáltatásokat tartalmazó sorok jelenjenek meg
                transContIdAr = Nothing
                borderAccomView = New DataView(dsReservation.istReservationDetail)
                subViewCont = New DataView(dsReservation.istReservationDetailCont)
                borderAccomView.RowFilter = "resdet_resturn_UniId = " & reservationRow("resturn_UniId").ToString

                ' Collects the distinct transport contingent ids from the cont rows of the turn's
                ' details: ids 5, 7, 5 give the array 5, 7 and the list "5, 7".
                For Each serviceRowView In borderAccomView
                    subViewCont.RowFilter = "resdetcont_transcont_UniId <> 0 AND resdetcont_resdet_UniId = " & serviceRowView("resdet_UniId").ToString
                    For Each contRowView In subViewCont
                        If transContIdAr Is Nothing Then
                            ' ReDim Preserve on Nothing creates a one-element array, and each
                            ' later ReDim grows it by one.
                            ReDim Preserve transContIdAr(0)
                            transContIdAr(transContIdAr.Length - 1) = CInt(contRowView("resdetcont_transcont_UniId"))
                        Else
                            If Array.IndexOf(transContIdAr, contRowView("resdetcont_transcont_UniId")) = -1 Then
                                ReDim Preserve transContIdAr(transContIdAr.Length)
                                transContIdAr(transContIdAr.Length - 1) = CInt(contRowView("resdetcont_transcont_UniId"))
                            End If
                        End If
                    Next
                Next

                transContIdInAr = ""

                If Not transContIdAr Is Nothing Then
                    For Each i As Integer In transContIdAr
                        transContIdInAr += i.ToString & ", "
                    Next
                    ' Removes the final ", " separator.
                    transContIdInAr = transContIdInAr.Substring(0, transContIdInAr.Length - 2)

                    ' Each distinct transport type used by those contingents becomes a lookup row
                    ' tagged with this turn.
                    dtTemp = ExecuteReader("SELECT DISTINCT transtype_UniId, transtype_Name FROM istTransportCont, " & _
                                            "istTransportLine, istTransportType WHERE transcont_transline_UniId = transline_UniId " & _
                                            "AND transline_transtype_UniId = transtype_UniId AND transcont_SysActive = 1 AND " & _
                                            "transline_SysActive = 1 AND transtype_SysActive = 1 AND transcont_UniId IN (" & _
                                            transContIdInAr & ")", Nothing, Nothing, False, Nothing, -1)
                    For Each drTemp In dtTemp.Rows
                        dsTrType = dsB2CXML.istTransportType.NewistTransportTypeRow
                        dsTrType.transtype_Name = CStr(drTemp("transtype_Name"))
                        dsTrType.transtype_UniId = CInt(drTemp("transtype_UniId"))
                        dsTrType.transtype_resturn_UniId = CInt(reservationRow("resturn_UniId"))

                        dsB2CXML.istTransportType.Rows.Add(dsTrType)
                    Next
                End If
            End If
        Next

        ' Kiegészités Üres sorokkal
        dsB2CXML.istAccomodation.Rows.Add(New Object() {0, "--- Üres ---", 0})
        ' The placeholder row, with id 0, turn 0 and a Hungarian 'empty' label, goes after the
        ' real rows; RefreshValuesInResPassTurnTable counts it and relies on it coming last.
        ' AcceptChanges then marks all lookup rows Unchanged.
        dsB2CXML.istAccomodation.AcceptChanges()

        dsB2CXML.istAccomodationRoomType.Rows.Add(New Object() {0, 0, "--- Üres ---", 0})
        dsB2CXML.istAccomodationRoomType.AcceptChanges()

        dsB2CXML.istAccomodationSupplyType.Rows.Add(New Object() {0, 0, "--- Üres ---", 0})
        dsB2CXML.istAccomodationSupplyType.AcceptChanges()

        dsB2CXML.istTransportType.Rows.Add(New Object() {0, "--- Üres ---", 0})
        dsB2CXML.istTransportType.AcceptChanges()
    End Sub

    ''' <summary>
    ''' For each passenger-turn row, keeps a chosen accommodation, room type, supply or transport
    ''' type while it is still offered. If it is not, the choice becomes the only real option when
    ''' exactly one exists, or 0 otherwise. The views show the placeholder plus the turn's options,
    ''' so a Count of 2 means one real option.
    ''' </summary>
    Private Sub RefreshValuesInResPassTurnTable()
        Dim borderAccomView As New DataView(dsB2CXML.istAccomodation)
        Dim borderAccomRoomTypeView As New DataView(dsB2CXML.istAccomodationRoomType)
        Dim borderAccomSupplyTypeView As New DataView(dsB2CXML.istAccomodationSupplyType)
        Dim borderTransportTypeView As New DataView(dsB2CXML.istTransportType)
        Dim reservationPassengerTurnDr As ReservationXML.istReservationPassengerTurnRow
        Dim reservationTurnRow As ReservationXML.istReservationTurnRow
        Dim reservationPassengerRow As ReservationXML.istReservationPassengerRow
        Dim wasTrue As Boolean

        For Each reservationTurnRow In dsReservation.istReservationTurn.Rows
            ' Shows the placeholder and this turn's rows only.
            borderAccomView.RowFilter = "accom_UniId = 0 OR accom_resturn_UniId = " & reservationTurnRow.resturn_UniId.ToString
            borderTransportTypeView.RowFilter = "transtype_UniId = 0 OR transtype_resturn_UniId = " & reservationTurnRow.resturn_UniId.ToString

            For Each reservationPassengerRow In dsReservation.istReservationPassenger.Rows
                ' CreateReservationPassengerTurn made a row for every passenger and turn pair, so
                ' index 0 always exists here.
                reservationPassengerTurnDr = CType(dsReservation.istReservationPassengerTurn.Select("respassturn_resturn_UniId = " & reservationTurnRow.resturn_UniId.ToString & " AND respassturn_respass_UniId = " & reservationPassengerRow.respass_UniId.ToString)(0), ReservationXML.istReservationPassengerTurnRow)
                reservationPassengerTurnDr.BeginEdit()

                ' With Count 1 only the placeholder is left, so the choice is 0. With Count 2 and
                ' no match for the current value, row 0 is the real option, because the view has
                ' no sort and the placeholder was added last. With more options and no match, the
                ' choice is 0.
                If borderAccomView.Count > 1 Then
                    wasTrue = dsB2CXML.istAccomodation.Select("accom_resturn_UniId = " & reservationTurnRow.resturn_UniId.ToString & " AND accom_UniId = " & reservationPassengerTurnDr.respassturn_accom_UniId.ToString).Length > 0
                    If Not wasTrue And borderAccomView.Count = 2 Then
                        reservationPassengerTurnDr.respassturn_accom_UniId = CInt(borderAccomView(0)("accom_UniId"))
                    ElseIf Not wasTrue Then
                        reservationPassengerTurnDr.respassturn_accom_UniId = 0
                    End If
                Else
                    reservationPassengerTurnDr.respassturn_accom_UniId = 0
                End If

                ' Room and supply types are limited to the accommodation in row 0 of the
                ' accommodation view, which is the one chosen above when there is a single real
                ' option. With only the placeholder left, the filter keeps just entries for
                ' accommodation 0.
                borderAccomRoomTypeView.RowFilter = "(accomroomtype_resturn_UniId = " & reservationTurnRow.resturn_UniId.ToString & " OR accomroomtype_resturn_UniId = 0) AND " & "(accomroomtype_accom_UniId = 0 OR accomroomtype_accom_UniId = " & borderAccomView(0)("accom_UniId").ToString & ")"
                borderAccomSupplyTypeView.RowFilter = "(accomsupplytype_resturn_UniId = " & reservationTurnRow.resturn_UniId.ToString & " OR accomsupplytype_resturn_UniId = 0) AND " & "(accomsupplytype_accom_UniId = 0 OR accomsupplytype_accom_UniId = " & borderAccomView(0)("accom_UniId").ToString & ")"

                If borderAccomRoomTypeView.Count > 1 Then
                    ' The still-offered check matches the passenger's chosen accommodation and
                    ' room type rather than the turn.
                    wasTrue = dsB2CXML.istAccomodationRoomType.Select("accomroomtype_accom_UniId = " & reservationPassengerTurnDr.respassturn_accom_UniId.ToString & " AND accomroomtype_UniId = " & reservationPassengerTurnDr.respassturn_roomtype_UniId.ToString).Length > 0
                    If Not wasTrue And borderAccomRoomTypeView.Count = 2 Then
                        reservationPassengerTurnDr.respassturn_roomtype_UniId = CInt(borderAccomRoomTypeView(0)("accomroomtype_UniId"))
                    ElseIf Not wasTrue Then
                        reservationPassengerTurnDr.respassturn_roomtype_UniId = 0
                    End If
                Else
                    reservationPassengerTurnDr.respassturn_roomtype_UniId = 0
                End If

                If borderAccomSupplyTypeView.Count > 1 Then
                    wasTrue = dsB2CXML.istAccomodationSupplyType.Select("accomsupplytype_accom_UniId = " & reservationPassengerTurnDr.respassturn_accom_UniId.ToString & " AND accomsupplytype_UniId = " & reservationPassengerTurnDr.respassturn_supply_UniId.ToString).Length > 0
                    If Not wasTrue And borderAccomSupplyTypeView.Count = 2 Then
                        reservationPassengerTurnDr.respassturn_supply_UniId = CInt(borderAccomSupplyTypeView(0)("accomsupplytype_UniId"))
                    ElseIf Not wasTrue Then
                        reservationPassengerTurnDr.respassturn_supply_UniId = 0
                    End If
                Else
                    reservationPassengerTurnDr.respassturn_supply_UniId = 0
                End If

                ' Transport types follow the same rule, within this turn's options.
                If borderTransportTypeView.Count > 1 Then
                    wasTrue = dsB2CXML.istTransportType.Select("transtype_resturn_UniId = " & reservationTurnRow.resturn_UniId.ToString & " AND transtype_UniId = " & reservationPassengerTurnDr.respassturn_transtype_UniId.ToString).Length > 0
                    If Not wasTrue And borderTransportTypeView.Count = 2 Then
                        reservationPassengerTurnDr.respassturn_transtype_UniId = CInt(borderTransportTypeView(0)("transtype_UniId"))
                    ElseIf Not wasTrue Then
                        reservationPassengerTurnDr.respassturn_transtype_UniId = 0
                    End If
                Else
                    reservationPassengerTurnDr.respassturn_transtype_UniId = 0
                End If
                reservationPassengerTurnDr.EndEdit()
            Next
        Next
    End Sub

    ' Ezzel a segédeljárással megkzendöm kellett hogy a NULL-ért, mivel a 
    ' CType(DataRow.Item(),ReservationPassengerTurnRow) nem volt képes kezelni
    ' az ilyen típusu NULL értéket
    Private Function GetBaseService(ByVal ResDetRow As ReservationXML.istReservationDetailRow) As B2CXML.isvReservationService_B2CRow
        ' Finds the service row of the base service (rule 1) with the same program service and
        ' turn, looking only at details already added. Each of the two lookups must match exactly
        ' one row; otherwise the result is Nothing.
        Dim ReturnRows As B2CXML.isvReservationService_B2CRow = Nothing
        Dim ResDetBaseServRow As ReservationXML.istReservationDetailRow = Nothing

        ' The same filter runs twice, first to count the matches and then to take the row.
        If dsReservation.istReservationDetail.Select("servrule_UniId = 1 AND resdet_progserv_UniId = " + _
                                              ResDetRow.resdet_progserv_UniId.ToString + _
                                              " AND resdet_resturn_UniId = " + ResDetRow.resdet_resturn_UniId.ToString).Length = 1 Then

            ResDetBaseServRow = dsReservation.istReservationDetail.Select("servrule_UniId = 1 AND resdet_progserv_UniId = " + _
                                                                          ResDetRow.resdet_progserv_UniId.ToString + _
                                                                          " AND resdet_resturn_UniId = " + ResDetRow.resdet_resturn_UniId.ToString)(0)

            If dsB2CXML.isvReservationService_B2C.Select("servprice_UniId = " + ResDetBaseServRow.resdet_servprice_UniId.ToString).Length = 1 Then
                ReturnRows = dsB2CXML.isvReservationService_B2C.Select("servprice_UniId = " + _
                                                                       ResDetBaseServRow.resdet_servprice_UniId.ToString)(0)
            End If
        End If

        Return ReturnRows
    End Function

    ''' <summary>
    ''' Returns the per-unit brokerage for a detail; the caller multiplies it by persons and amount.
    ''' A commission from istBrokerageZone for the sales client and the price's zone comes first,
    ''' and without one the price's own percentage or fixed amount is used.
    ''' </summary>
    Friend Function CalculateBrokerage(ByVal resdet_dr As ReservationXML.istReservationDetailRow, Optional ByVal servprice_dr As DataRow = Nothing) As Decimal
        'ha generált sor akkor jutalék nem számítható
        If resdet_dr.Item("resdet_Generated") Then
            Return 0
        End If

        ' Callers may pass the price row; otherwise it is read from istServicePrice, and that
        ' price must exist because Rows(0) is read.
        If servprice_dr Is Nothing Then
            servprice_dr = ExecuteReader("SELECT servprice_brokeragepercentbit, " & _
                                    "servprice_brokzonename_UniId, servprice_brokeragepercent, " & _
                                    "servprice_brokerage FROM istServicePrice " & _
                                    "WHERE servprice_UniId=" & resdet_dr.resdet_servprice_UniId.ToString, Nothing, Nothing, False, Nothing, -1).Rows(0)
        End If

        ' Reads res_client_TechId_Sales from the reservation row, so CreateReservation must have
        ' run first.
        Dim multiplier As Object = ExecuteScalar("SELECT brokzone_Comission " & _
             "FROM istBrokerageZone WHERE brokzone_SysActive = 1 AND brokzone_client_TechId = " & _
                  dsReservation.istReservation.Rows(0)("res_client_TechId_Sales").ToString & _
                  " AND brokzone_brokzonename_UniId = " & servprice_dr("servprice_brokzonename_UniId").ToString, Nothing, False)
        ' Only Nothing counts as no zone here. The percentage path takes gross / 100 × percent, so
        ' gross 15000 at 8 percent gives 1200.
        If multiplier Is Nothing Then
            If servprice_dr.Item("servprice_brokeragepercentbit") Then
                Return Math.Round(resdet_dr.resdet_PriceGross / 100 * servprice_dr.Item("servprice_brokeragepercent"))
            Else
                Return CType(servprice_dr.Item("servprice_brokerage"), Decimal)
            End If
        Else
            ' Math.Round without a mode rounds halves to even, so 12.5 becomes 12.
            Return Math.Round(resdet_dr.resdet_PriceGross / 100 * CType(multiplier, Double))
        End If

    End Function

End Class
