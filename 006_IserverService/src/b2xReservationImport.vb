Imports CaltaVik.Globals

''' <summary>
''' Writes one imported reservation, held in a typed ReservationXML dataset, into the database as a
''' single transaction. The parent reservation goes in first, then the child tables, and each child
''' translates its XML-side keys into the database ids that earlier inserts produced. Only rows
''' whose carried state is Added are accepted; any other state fails the import. Save is the public
''' entry point.
''' </summary>
Public Class b2xReservationImport
    ''' <summary>
    ''' Typed dataset supplying every table the save steps walk; set once by the constructor.
    ''' </summary>
    Private dsReservation As ReservationXML
    ''' <summary>
    ''' Connection supplied by the caller; Save opens it and closes it in its Finally block, so it
    ''' has to arrive closed, since SqlConnection.Open throws on an already open connection.
    ''' </summary>
    Private sqlConn As SqlClient.SqlConnection
    ''' <summary>
    ''' Transaction started in Save; every command used here, including the adapter commands built
    ''' in InitResDetContDA, is enlisted in it, so one Rollback undoes all steps.
    ''' </summary>
    Private sqlTran As SqlClient.SqlTransaction
    ''' <summary>
    ''' Single command object reused by all text-based save steps; each step overwrites CommandText
    ''' before executing.
    ''' </summary>
    Private sqlCmd As New SqlClient.SqlCommand
    ''' <summary>
    ''' Shared buffer for the EXEC text each step builds before handing it to sqlCmd.
    ''' </summary>
    Private cmdTxt As String
    ''' <summary>
    ''' Maps the XML-side res_TechId to the id returned by the reservation insert, e.g. XML key 1 to
    ''' database id 5123; every child table looks its parent up here.
    ''' </summary>
    Private ResIdMap As New Hashtable
    ''' <summary>
    ''' Passenger key map, filled by SaveResPass and read by SaveResPassTurn.
    ''' </summary>
    Private ResPassIdMap As New Hashtable
    ''' <summary>
    ''' Turn key map, filled by SaveResTurn and read by SaveResPassTurn and SaveResDet.
    ''' </summary>
    Private ResTurnIdMap As New Hashtable
    ''' <summary>
    ''' Detail key map, filled by SaveResDet and read only in the RowUpdating handler while
    ''' contingent rows are written.
    ''' </summary>
    Private ResDetIdMap As New Hashtable
    ''' <summary>
    ''' Declared WithEvents so ResDetContDA_RowUpdating can hook its RowUpdating event through
    ''' Handles.
    ''' </summary>
    Private WithEvents ResDetContDA As New SqlClient.SqlDataAdapter
    ''' <summary>
    ''' Used only on the rollback path of Save.
    ''' </summary>
    Private mitenia As MiteniaController

    ''' <summary>
    ''' The DataSet argument is assigned to a ReservationXML field, so it must actually be a
    ''' ReservationXML instance or the assignment throws InvalidCastException; no database work
    ''' happens here.
    ''' </summary>
    Public Sub New(ByVal dsRservation As DataSet, ByVal Connection As SqlClient.SqlConnection, ByVal mitenia As MiteniaController)
        dsReservation = dsRservation
        sqlConn = Connection
        Me.mitenia = mitenia
    End Sub

    ''' <summary>
    ''' Runs the save steps in dependency order inside one transaction and returns 0 after a commit
    ''' or 1 after a rollback caused by a step reporting failure; an exception rolls back and is
    ''' rethrown instead of producing a result.
    ''' </summary>
    Public Function Save() As Integer
        ' Stays 0 unless the rollback branch below sets it to 1.
        Dim Result As Integer = 0
        Try
            sqlConn.Open()
            ' The transaction must exist before any step runs, because every command, including
            ' those built later for the contingent adapter, binds to it.
            sqlTran = sqlConn.BeginTransaction()
            sqlCmd.Connection = sqlConn
            sqlCmd.Transaction = sqlTran
            Dim IsSuccess As Boolean
            ' The order is fixed by the key maps: reservations fill ResIdMap, which passengers and
            ' turns need; passenger turns need ResPassIdMap and ResTurnIdMap; details need
            ' ResTurnIdMap and fill ResDetIdMap for the contingent save. AndAlso short-circuits,
            ' so after the first False no later step runs.
            IsSuccess = SaveReservation()
            IsSuccess = IsSuccess AndAlso SaveResPass()
            IsSuccess = IsSuccess AndAlso SaveResTurn()
            IsSuccess = IsSuccess AndAlso SaveResPassTurn()
            IsSuccess = IsSuccess AndAlso SaveResDet()
            ' Comparison binds tighter than AndAlso, so this reads IsSuccess AndAlso
            ' (SaveResDetCont() = 0); the contingent step reports success as 0 rather than True.
            IsSuccess = IsSuccess AndAlso SaveResDetCont() = 0
            ' Transport stage groups are saved last and only when every earlier step passed; their
            ' result decides the commit together with IsSuccess.
            If IsSuccess AndAlso SaveResTransStageGroup() Then
                sqlTran.Commit()
            Else
                ' Rollback also discards the rows already inserted by steps that succeeded before
                ' the failing one.
                sqlTran.Rollback()
                ' The message receives the client mail of the first reservation row, so this path
                ' reads Rows(0) of istReservation.
                mitenia.UnsuccessfulReservationMessage(CStr(dsReservation.istReservation.Rows(0).Item("res_ClientMail")))
                Result = 1
            End If
        Catch
            sqlTran.Rollback()
            Throw
        Finally
            ' 0 is ConnectionState.Closed, so the connection is closed on every path once Open has
            ' succeeded.
            If sqlConn.State <> 0 Then
                sqlConn.Close()
            End If
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Inserts each reservation row through the insert procedure, archives its raw XML against the
    ''' new id and records the id mapping; returns False on the first row not marked Added, which
    ''' makes Save roll back.
    ''' </summary>
    Private Function SaveReservation() As Boolean
        Dim ResId As Integer = 0
        Dim RowState As Integer
        Dim row As ReservationXML.istReservationRow
        For Each row In dsReservation.istReservation
            ' The state comes from the res_RowState column carried in the data, not from the
            ' DataRow's own RowState, and is compared numerically against DataRowState values.
            RowState = row.res_RowState
            Select Case RowState
                Case DataRowState.Added
                    ' Text values pass through SqlText and are quoted, numbers are appended bare,
                    ' booleans become 1 or 0 through IIf, and SysActive and res_TechId are fixed.
                    ' Decimal fields swap a comma for a dot, so 1234,5 under a decimal-comma
                    ' culture becomes 1234.5; ToString without a format adds no group separators,
                    ' so that comma can only be the decimal one. The three booking dates are read
                    ' through Item, letting a DBNull reach Date2SqlStr instead of the typed
                    ' accessor's exception.
                    cmdTxt = "EXEC istReservationSP_Insert @res_SysActive = 1, @res_TechId = 0, @res_client_TechId_TourOperator = " & _
                        row.res_client_TechId_TourOperator.ToString & ", @res_client_TechId_Sales = " & row.res_client_TechId_Sales.ToString & _
                        ", @res_user_TechId = " & row.res_user_TechId.ToString & ", @res_office_TechId = " & row.res_office_TechId.ToString & _
                        ", @res_curr_UniId = " & row.res_curr_UniId.ToString & ", @res_client_TechId = " & row.res_client_TechId.ToString & _
                        ", @res_resstat_UniId = " & row.res_resstat_UniId.ToString & ", @res_restype_UniId = " & row.res_restype_UniId.ToString & _
                        ", @res_program_UniId = " & row.res_program_UniId.ToString & ", @res_catalog_UniId = " & row.res_catalog_UniId.ToString & _
                        ", @res_transtype_UniId = " & row.res_transtype_UniId.ToString & ", @res_Number = '', @res_NumberSales = '" & SqlText(row.res_NumberSales) & _
                        "', @res_PositionNumber = '" & SqlText(row.res_PositionNumber) & "', @res_DateFrom = " & Date2SqlStr(row.res_DateFrom) & _
                        ", @res_DateTo = " & Date2SqlStr(row.res_DateTo) & ", @res_BookingDate = " & Date2SqlStr(row.Item("res_BookingDate")) & _
                        ", @res_ConditionalDate = " & Date2SqlStr(row.Item("res_ConditionalDate")) & ", @res_DeadlineDate = " & Date2SqlStr(row.Item("res_DeadlineDate")) & _
                        ", @res_Adult = " & row.res_Adult.ToString & ", @res_Child = " & row.res_Child.ToString & ", @res_Infant = " & row.res_Infant.ToString & _
                        ", @res_Comment = '" & SqlText(row.res_Comment) & "', @res_Price = " & row.res_Price.ToString.Replace(",", ".") & ", @res_Margin = " & row.res_Margin.ToString.Replace(",", ".") & _
                        ", @res_Brokerage = " & row.res_Brokerage.ToString.Replace(",", ".") & ", @res_Discount = " & row.res_Discount.ToString.Replace(",", ".") & _
                        ", @res_ContractPrinted = " & IIf(row.res_ContractPrinted, 1, 0) & ", @res_VoucherPrinted = " & IIf(row.res_VoucherPrinted, 1, 0) & _
                        ", @res_OrderFormPrinted = " & IIf(row.res_OrderFormPrinted, 1, 0) & ", @res_TravCondPrinted = " & IIf(row.res_TravCondPrinted, 1, 0) & _
                        ", @res_TravelTicketPrinted = " & IIf(row.res_TravelTicketPrinted, 1, 0) & ", @res_ClientName = '" & SqlText(row.res_ClientName) & _
                        "', @res_ClientPostCode = '" & SqlText(row.res_ClientPostCode) & "', @res_ClientCity = '" & SqlText(row.res_ClientCity) & _
                        "', @res_ClientAddress = '" & SqlText(row.res_ClientAddress) & "', @res_ClientCountry_UniId = " & row.res_ClientCountry_UniId.ToString & _
                        ", @res_ClientPhone = '" & SqlText(row.res_ClientPhone) & "', @res_ClientMobile = '" & SqlText(row.res_ClientMobile) & _
                        "', @res_ClientFax = '" & SqlText(row.res_ClientFax) & "', @res_ClientMail = '" & SqlText(row.res_ClientMail) & "', @res_Program = '" & SqlText(row.res_Program) & _
                        "', @res_ConfirmationPrinted = " & IIf(row.res_ConfirmationPrinted, 1, 0) & ", @res_SubNumber = '" & SqlText(row.res_SubNumber) & _
                        "', @res_admin_TechId = " & row.res_admin_TechId.ToString & ", @res_orgstatus_UniId = " & row.res_orgstatus_UniId.ToString & _
                        ", @res_Several = " & IIf(row.res_Several, 1, 0) & ", @res_Accomodation = '" & SqlText(row.res_Accomodation) & "', @res_ResellerAgent = " & _
                        IIf(row.res_ResellerAgent, 1, 0) & ", @res_ResellerConsignee = " & IIf(row.res_ResellerConsignee, 1, 0) & ", @res_media_UniId = " & _
                        row.res_media_UniId.ToString & ", @res_StornoInsurance = " & IIf(row.res_StornoInsurance, 1, 0) & _
                        ", @res_OnlyTransport = " & IIf(row.res_OnlyTransport, 1, 0) & ", @res_ta_UniId = " & row.res_ta_UniId.ToString & _
                        ", @res_ClientEInvoiceMail = ''"

                    Exit Select

                ' Deleted, Modified and any other state abort the whole import: the function
                ' returns before anything is executed for this row.
                Case DataRowState.Deleted
                    Return False
                Case DataRowState.Modified
                    Return False
                Case Else
                    Return False
            End Select
            sqlCmd.CommandText = cmdTxt
            ' ExecuteScalar yields the first column of the first row the procedure returns, taken
            ' as the new reservation id; a procedure returning no rows yields Nothing, which
            ' converts to 0.
            ResId = sqlCmd.ExecuteScalar
            ' The raw XML of the reservation is stored next to its new database id, with quotes
            ' doubled by SqlText.
            sqlCmd.CommandText = "INSERT INTO istImportedReservationXML (impresxml_res_TechId, impresxml_String) VALUES (" & ResId.ToString & " ,'" & SqlText(row.res_XML) & "')"
            sqlCmd.ExecuteNonQuery()
            ' A repeated res_TechId keeps its first mapping, so children of that key attach to the
            ' first reservation inserted for it.
            If Not ResIdMap.Contains(row.res_TechId) Then ResIdMap.Add(row.res_TechId, ResId)
        Next row
        Return True
    End Function

    ''' <summary>
    ''' Inserts passengers, resolving each parent reservation through ResIdMap and recording the new
    ''' passenger id under respass_UniId; any row not marked Added returns False.
    ''' </summary>
    Private Function SaveResPass() As Boolean
        Dim ResPassId As Integer = 0
        Dim RowState As Integer
        Dim row As ReservationXML.istReservationPassengerRow
        For Each row In dsReservation.istReservationPassenger
            RowState = row.respass_RowState
            Select Case RowState
                Case DataRowState.Added
                    ' ResIdMap returns Nothing for a key SaveReservation did not record, and
                    ' calling ToString on it throws, which Save turns into a rollback. The
                    ' insurance detail id is fixed at 0.
                    cmdTxt = "EXEC istReservationPassengerSP_Insert @respass_pass_TechId = " & row.respass_pass_TechId.ToString & _
                                ", @respass_res_TechId = " & ResIdMap(row.respass_res_TechId).ToString & _
                                ", @respass_Name = '" & SqlText(row.respass_Name) & _
                                "', @respass_DateOfBirth = " & Date2SqlStr(row.Item("respass_DateOfBirth")) & _
                                ", @respass_Child = " & IIf(row.respass_Child, "1", "0") & _
                                ", @respass_Main = " & IIf(row.respass_Main, "1", "0") & _
                                ", @respass_SysActive = 1" & _
                                ", @respass_mister_UniId = " & row.respass_mister_UniId.ToString & _
                                ", @respass_accom_UniId = " & row.respass_accom_UniId.ToString & _
                                ", @respass_insdet_UniId = 0"
                Case DataRowState.Deleted
                    Return False
                Case DataRowState.Modified
                    Return False
                Case Else
                    Return False
            End Select
            sqlCmd.CommandText = cmdTxt
            ResPassId = sqlCmd.ExecuteScalar
            ' Keyed on the XML-side respass_UniId so SaveResPassTurn can translate its
            ' respassturn_respass_UniId; duplicates keep the first id.
            If Not ResPassIdMap.Contains(row.respass_UniId) Then ResPassIdMap.Add(row.respass_UniId, ResPassId)
        Next row
        Return True
    End Function

    ''' <summary>
    ''' Inserts reservation turns under their translated reservation id and records each new turn
    ''' id; any row not marked Added returns False.
    ''' </summary>
    Private Function SaveResTurn() As Boolean
        Dim ResTurnId As Integer = 0
        Dim RowState As Integer
        Dim row As ReservationXML.istReservationTurnRow
        For Each row In dsReservation.istReservationTurn
            RowState = row.resturn_RowState
            Select Case RowState
                Case DataRowState.Added
                    cmdTxt = "EXEC istReservationTurnSP_Insert @resturn_res_TechId = " & ResIdMap(row.resturn_res_TechId).ToString & _
                        ", @resturn_Name = '" & SqlText(row.resturn_Name) & "', @resturn_DateFrom = " & Date2SqlStr(row.resturn_DateFrom) & _
                        ", @resturn_DateTo = " & Date2SqlStr(row.resturn_DateTo) & ", @resturn_SysActive = 1, @resturn_HeadCount = " & row.resturn_HeadCount.ToString
                Case DataRowState.Deleted
                    Return False
                Case DataRowState.Modified
                    Return False
                Case Else
                    Return False
            End Select
            sqlCmd.CommandText = cmdTxt
            ResTurnId = sqlCmd.ExecuteScalar
            ' Example: XML turn 2 inserted as database id 88 makes every later reference to turn
            ' 2, in passenger turns and details, become 88.
            If Not ResTurnIdMap.Contains(row.resturn_UniId) Then ResTurnIdMap.Add(row.resturn_UniId, ResTurnId)
        Next row
        Return True
    End Function

    ''' <summary>
    ''' Links passengers to turns; all three foreign keys are translated through maps filled by the
    ''' three preceding steps, so this must run after them. The scalar result is discarded because
    ''' nothing references these rows later.
    ''' </summary>
    Private Function SaveResPassTurn() As Boolean
        Dim ResPassTurnId As Integer = 0
        Dim RowState As Integer
        Dim row As ReservationXML.istReservationPassengerTurnRow
        For Each row In dsReservation.istReservationPassengerTurn
            RowState = row.respassturn_RowState
            Select Case RowState
                Case DataRowState.Added
                    cmdTxt = "EXEC istReservationPassengerTurnSP_Insert @respassturn_SysActive = 1, @respassturn_res_TechId = " & ResIdMap(row.respassturn_res_TechId).ToString & _
                        ", @respassturn_respass_UniId = " & ResPassIdMap(row.respassturn_respass_UniId).ToString & _
                        ", @respassturn_resturn_UniId = " & ResTurnIdMap(row.respassturn_resturn_UniId).ToString & _
                        ", @respassturn_accom_UniId = " & row.respassturn_accom_UniId.ToString & ", @respassturn_roomtype_UniId = " & row.respassturn_roomtype_UniId.ToString & _
                        ", @respassturn_supply_UniId = " & row.respassturn_supply_UniId.ToString & ", @respassturn_transtype_UniId = " & _
                        row.respassturn_transtype_UniId.ToString
                Case DataRowState.Deleted
                    Return False
                Case DataRowState.Modified
                    Return False
                Case Else
                    Return False
            End Select
            sqlCmd.CommandText = cmdTxt
            sqlCmd.ExecuteScalar()
        Next row
        Return True
    End Function

    ''' <summary>
    ''' Inserts reservation details; the turn reference is optional and translated only when
    ''' nonzero, and new ids are kept in ResDetIdMap for the contingent rows.
    ''' </summary>
    Private Function SaveResDet() As Boolean
        Dim ResDetId As Integer = 0
        Dim RowState As Integer
        Dim row As ReservationXML.istReservationDetailRow
        For Each row In dsReservation.istReservationDetail
            RowState = row.resdet_RowState
            Select Case RowState
                Case DataRowState.Added
                    Dim ResTurnId As Integer = 0
                    ' Zero means the detail belongs to no turn and is sent as 0 without touching
                    ' the map; e.g. turn key 2 mapped to 88 sends 88.
                    If row.resdet_resturn_UniId <> 0 Then
                        ' A nonzero key absent from ResTurnIdMap yields Nothing, whose ToString
                        ' throws and rolls the import back.
                        ResTurnId = CInt(ResTurnIdMap.Item(row.resdet_resturn_UniId).ToString)
                    End If
                    ' Margin percent and its flag are always sent as 0 whatever the row holds; the
                    ' other decimals get the same comma-to-dot treatment as the reservation
                    ' insert.
                    cmdTxt = "EXEC istReservationDetailSP_Insert @resdet_res_TechId = " & ResIdMap.Item(row.resdet_res_TechId).ToString & _
                        ", @resdet_progserv_UniId = " & row.resdet_progserv_UniId.ToString & _
                        ", @resdet_Name = '" & SqlText(row.resdet_Name) & _
                        "', @resdet_PriceGross = " & row.resdet_PriceGross.ToString.Replace(",", ".") & _
                        ", @resdet_Margin = " & row.resdet_Margin.ToString.Replace(",", ".") & _
                        ", @resdet_Brokerage = " & row.resdet_Brokerage.ToString.Replace(",", ".") & _
                        ", @resdet_Person = " & row.resdet_Person.ToString & _
                        ", @resdet_Amount = " & row.resdet_Amount.ToString & _
                        ", @resdet_PriceSum = " & row.resdet_PriceSum.ToString.Replace(",", ".") & _
                        ", @resdet_Discount = " & row.resdet_Discount.ToString.Replace(",", ".") & _
                        ", @resdet_SysActive = 1" & _
                        ", @resdet_PriceVAT = " & row.resdet_PriceVAT.ToString.Replace(",", ".") & _
                        ", @resdet_unittype_UniId = " & row.resdet_unittype_UniId.ToString & _
                        ", @resdet_DateFrom = " & Date2SqlStr(row.resdet_DateFrom) & _
                        ", @resdet_DateTo = " & Date2SqlStr(row.resdet_DateTo) & _
                        ", @resdet_accom_UniId = " & row.resdet_accom_UniId.ToString & _
                        ", @resdet_transgroup_UniId = " & row.resdet_transgroup_UniId.ToString & _
                        ", @resdet_supply_UniId = " & row.resdet_supply_UniId.ToString & _
                        ", @resdet_realizeservice_TechId = " & row.resdet_realizeservice_TechId.ToString & _
                        ", @resdet_client_TechId = " & row.resdet_client_TechId.ToString & _
                        ", @resdet_DiscountPercent = " & row.resdet_DiscountPercent.ToString.Replace(",", ".") & _
                        ", @resdet_DiscountPercentBit = " & IIf(row.resdet_DiscountPercentBit, "1", "0") & _
                        ", @resdet_BrokeragePercent = " & row.resdet_BrokeragePercent.ToString.Replace(",", ".") & _
                        ", @resdet_BrokeragePercentBit = " & IIf(row.resdet_BrokeragePercentBit, "1", "0") & _
                        ", @resdet_SupplyPrice = " & row.resdet_SupplyPrice.ToString.Replace(",", ".") & _
                        ", @resdet_servprice_UniId = " & row.resdet_servprice_UniId.ToString & _
                        ", @resdet_Invoiceable = " & IIf(row.resdet_Invoiceable, "1", "0") & _
                        ", @resdet_Insured = " & IIf(row.resdet_Insured, "1", "0") & _
                        ", @resdet_Generated = " & IIf(row.resdet_Generated, 1, 0) & _
                        ", @resdet_resturn_UniId = " & ResTurnId.ToString & _
                        ", @resdet_accomroomtype_UniId = " & row.resdet_accomroomtype_UniId.ToString & _
                        ", @resdet_supplycurr_UniId = " & row.resdet_supplycurr_UniId.ToString & _
                        ", @resdet_ForeignName = '" & SqlText(row.resdet_ForeignName) & "'" & _
                        ", @resdet_MarginPercent = 0, @resdet_MarginPercentBit = 0"
                Case DataRowState.Deleted
                    Return False
                Case DataRowState.Modified
                    Return False
                Case Else
                    Return False
            End Select
            sqlCmd.CommandText = cmdTxt
            ResDetId = sqlCmd.ExecuteScalar
            ' Keyed on resdet_UniId, which the contingent rows carry in resdetcont_resdet_UniId.
            If Not ResDetIdMap.Contains(row.resdet_UniId) Then ResDetIdMap.Add(row.resdet_UniId, ResDetId)
        Next row
        Return True
    End Function

    ''' <summary>
    ''' Inserts transport stage groups with their reservation id translated through ResIdMap; it
    ''' runs only after the contingent step and returns False on any row not marked Added.
    ''' </summary>
    Private Function SaveResTransStageGroup() As Boolean
        Dim Result As Integer = 0
        Dim RowState As Integer
        Dim row As ReservationXML.istReservationTransportStageGroupRow
        For Each row In dsReservation.istReservationTransportStageGroup
            RowState = row.restransstagegroup_RowState
            Select Case RowState
                Case DataRowState.Added
                    cmdTxt = "EXEC istReservationTransportStageGroupSP_Insert @restransstagegroup_transcont_UniId = " & row.restransstagegroup_transcont_UniId.ToString & _
                        ", @restransstagegroup_transstage_UniId = " & row.restransstagegroup_transstage_UniId.ToString & _
                        ", @restransstagegroup_HeadCount = '" & row.restransstagegroup_HeadCount.ToString & _
                        "', @restransstagegroup_res_TechId = " & ResIdMap(row.restransstagegroup_res_TechId).ToString
                Case DataRowState.Deleted
                    Return False
                Case DataRowState.Modified
                    Return False
                Case Else
                    Return False
            End Select
            sqlCmd.CommandText = cmdTxt
            ' No id is read back, since nothing references these rows afterwards.
            sqlCmd.ExecuteNonQuery()
        Next
        Return True
    End Function

    ''' <summary>
    ''' Writes the detail contingent table through a data adapter instead of built EXEC text, then
    ''' returns 1 if any row ends with a specific status text and 0 otherwise; Save treats only 0 as
    ''' success.
    ''' </summary>
    Private Function SaveResDetCont() As Integer
        ' The adapter commands are built here, after Save has started the transaction, because
        ' they bind to sqlConn and sqlTran as they stand at this moment.
        InitResDetContDA()
        ' CheckCont has no source column, so it is set by hand on each command and stays 1 for
        ' every row written in this Update.
        ResDetContDA.InsertCommand.Parameters("@resdetcont_CheckCont").Value = 1
        ResDetContDA.UpdateCommand.Parameters("@resdetcont_CheckCont").Value = 1
        ResDetContDA.DeleteCommand.Parameters("@resdetcont_CheckCont").Value = 1
        ' Update runs the insert, update or delete procedure for each row according to its DataRow
        ' RowState, raising RowUpdating first so the detail id can be swapped. Because a command's
        ' UpdatedRowSource defaults to Both, values a procedure returns can be written back into
        ' the row through the table mapping, which is how the status checked below can reflect the
        ' database's answer.
        ResDetContDA.Update(dsReservation.istReservationDetailCont)

        Dim row As DataRow
        ' After a successful Update the deleted rows have been accepted and removed, so only
        ' inserted or updated rows are scanned.
        For Each row In dsReservation.istReservationDetailCont.Rows
            ' One row carrying this status text is enough to report failure, which makes Save roll
            ' back everything.
            If row("resdetcont_Status") = "Nincs elég konti" Then
                Return 1
            End If
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Fires after the adapter has filled the parameters from the row and before the command runs,
    ''' so overwriting the parameter here replaces the XML-side detail key with the database id from
    ''' ResDetIdMap; e.g. detail key 7 inserted as 4410 is sent as 4410.
    ''' </summary>
    Private Sub ResDetContDA_RowUpdating(ByVal sender As Object, ByVal e As System.Data.SqlClient.SqlRowUpdatingEventArgs) Handles ResDetContDA.RowUpdating
        Dim row As ReservationXML.istReservationDetailContRow = e.Row
        Select Case e.StatementType
            Case StatementType.Insert
                ResDetContDA.InsertCommand.Parameters("@resdetcont_resdet_UniId").Value = ResDetIdMap.Item(row.resdetcont_resdet_UniId)
            Case StatementType.Update
                ResDetContDA.UpdateCommand.Parameters("@resdetcont_resdet_UniId").Value = ResDetIdMap.Item(row.resdetcont_resdet_UniId)
            ' Deletes need only the original contingent id, so nothing is translated for them.
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Builds the four stored procedure commands for the contingent adapter and the mapping from
    ''' the adapter's "Table" result to istReservationDetailCont, then returns the same adapter held
    ''' in the field.
    ''' </summary>
    Private Function InitResDetContDA() As SqlClient.SqlDataAdapter
        Dim resdetcontDeleteCommand As New SqlClient.SqlCommand
        Dim resdetcontInsertCommand As New SqlClient.SqlCommand
        Dim resdetcontSelectCommand As New SqlClient.SqlCommand
        Dim resdetcontUpdateCommand As New SqlClient.SqlCommand
        With ResDetContDA
            .DeleteCommand = resdetcontDeleteCommand
            .InsertCommand = resdetcontInsertCommand
            .SelectCommand = resdetcontSelectCommand
            ' Every mapped column keeps the same name in the result and in the dataset table.
            .TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "istReservationDetailCont", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("resdetcont_UniId", "resdetcont_UniId"), New System.Data.Common.DataColumnMapping("resdetcont_SysActive", "resdetcont_SysActive"), New System.Data.Common.DataColumnMapping("resdetcont_resdet_UniId", "resdetcont_resdet_UniId"), New System.Data.Common.DataColumnMapping("resdetcont_transcont_UniId", "resdetcont_transcont_UniId"), New System.Data.Common.DataColumnMapping("resdetcont_transstage_UniId", "resdetcont_transstage_UniId"), New System.Data.Common.DataColumnMapping("resdetcont_HeadCount", "resdetcont_HeadCount"), New System.Data.Common.DataColumnMapping("resdetcont_accomcont_UniId", "resdetcont_accomcont_UniId"), New System.Data.Common.DataColumnMapping("resdetcont_Amount", "resdetcont_Amount"), New System.Data.Common.DataColumnMapping("resdetcont_headcont_UniId", "resdetcont_headcont_UniId"), New System.Data.Common.DataColumnMapping("resdetcont_Request", "resdetcont_Request"), New System.Data.Common.DataColumnMapping("resdetcont_Requested", "resdetcont_Requested"), New System.Data.Common.DataColumnMapping("resdetcont_Status", "resdetcont_Status"), New System.Data.Common.DataColumnMapping("resdet_res_TechId", "resdet_res_TechId"), New System.Data.Common.DataColumnMapping("accomcont_Date", "accomcont_Date"), New System.Data.Common.DataColumnMapping("accomcont_Deleted", "accomcont_Deleted"), New System.Data.Common.DataColumnMapping("accomroomtype_accom_UniId", "accomroomtype_accom_UniId"), New System.Data.Common.DataColumnMapping("transcont_DateTimeFrom", "transcont_DateTimeFrom"), New System.Data.Common.DataColumnMapping("transcont_DateTimeTo", "transcont_DateTimeTo"), New System.Data.Common.DataColumnMapping("city_Name_StageDeparture", "city_Name_StageDeparture"), New System.Data.Common.DataColumnMapping("city_Name_StageArrival", "city_Name_StageArrival"), New System.Data.Common.DataColumnMapping("transline_Number", "transline_Number"), New System.Data.Common.DataColumnMapping("headcount_Name", "headcount_Name"), New System.Data.Common.DataColumnMapping("accomroomtype_UniId", "accomroomtype_UniId"), New System.Data.Common.DataColumnMapping("resdetcont_Deleted", "resdetcont_Deleted")})})
            .UpdateCommand = resdetcontUpdateCommand

            With resdetcontDeleteCommand
                .CommandText = "[istReservationDetailContSP_Delete]"
                .CommandType = CommandType.StoredProcedure
                .Connection = sqlConn
                .Transaction = sqlTran
                ' The delete procedure identifies the row by the original version of
                ' resdetcont_UniId.
                .Parameters.Add(New SqlClient.SqlParameter("@Original_resdetcont_UniId", SqlDbType.[Int], 4, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "resdetcont_UniId", DataRowVersion.Original, Nothing))
                .Parameters.Add(New SqlClient.SqlParameter("@resdetcont_CheckCont", SqlDbType.Bit, 1))
            End With
            With resdetcontInsertCommand
                .CommandText = "[istReservationDetailContSP_Insert]"
                .CommandType = CommandType.StoredProcedure
                .Connection = sqlConn
                .Transaction = sqlTran
                .Parameters.Add(New SqlClient.SqlParameter("@resdetcont_SysActive", SqlDbType.Bit, 1, "resdetcont_SysActive"))
                .Parameters.Add(New SqlClient.SqlParameter("@resdetcont_resdet_UniId", SqlDbType.Int, 4, "resdetcont_resdet_UniId"))
                .Parameters.Add(New SqlClient.SqlParameter("@resdetcont_transcont_UniId", SqlDbType.Int, 4, "resdetcont_transcont_UniId"))
                .Parameters.Add(New SqlClient.SqlParameter("@resdetcont_transstage_UniId", SqlDbType.Int, 4, "resdetcont_transstage_UniId"))
                .Parameters.Add(New SqlClient.SqlParameter("@resdetcont_HeadCount", SqlDbType.Int, 4, "resdetcont_HeadCount"))
                .Parameters.Add(New SqlClient.SqlParameter("@resdetcont_accomcont_UniId", SqlDbType.Int, 4, "resdetcont_accomcont_UniId"))
                .Parameters.Add(New SqlClient.SqlParameter("@resdetcont_Amount", SqlDbType.Int, 4, "resdetcont_Amount"))
                .Parameters.Add(New SqlClient.SqlParameter("@resdetcont_headcont_UniId", SqlDbType.Int, 4, "resdetcont_headcont_UniId"))
                .Parameters.Add(New SqlClient.SqlParameter("@resdetcont_Requested", SqlDbType.Int, 4, "resdetcont_Requested"))
                .Parameters.Add(New SqlClient.SqlParameter("@resdetcont_Request", SqlDbType.Int, 4, "resdetcont_Request"))
                ' CheckCont is bound to no column here either; SaveResDetCont assigns its value
                ' before Update.
                .Parameters.Add(New SqlClient.SqlParameter("@resdetcont_CheckCont", SqlDbType.Int, 4))
            End With
            With resdetcontSelectCommand
                .CommandText = "[istReservationDetailContSP_Select]"
                .CommandType = CommandType.StoredProcedure
                .Connection = sqlConn
                .Transaction = sqlTran
                .Parameters.Add(New SqlClient.SqlParameter("@resdet_res_TechId", SqlDbType.Int, 4))
            End With
            With resdetcontUpdateCommand
                .CommandText = "[istReservationDetailContSP_Update]"
                .CommandType = CommandType.StoredProcedure
                .Connection = sqlConn
                .Transaction = sqlTran
                .Parameters.Add(New SqlClient.SqlParameter("@resdetcont_SysActive", SqlDbType.Bit, 1, "resdetcont_SysActive"))
                .Parameters.Add(New SqlClient.SqlParameter("@resdetcont_resdet_UniId", SqlDbType.Int, 4, "resdetcont_resdet_UniId"))
                .Parameters.Add(New SqlClient.SqlParameter("@resdetcont_transcont_UniId", SqlDbType.Int, 4, "resdetcont_transcont_UniId"))
                .Parameters.Add(New SqlClient.SqlParameter("@resdetcont_transstage_UniId", SqlDbType.Int, 4, "resdetcont_transstage_UniId"))
                .Parameters.Add(New SqlClient.SqlParameter("@resdetcont_HeadCount", SqlDbType.Int, 4, "resdetcont_HeadCount"))
                .Parameters.Add(New SqlClient.SqlParameter("@resdetcont_accomcont_UniId", SqlDbType.Int, 4, "resdetcont_accomcont_UniId"))
                .Parameters.Add(New SqlClient.SqlParameter("@resdetcont_Amount", SqlDbType.Int, 4, "resdetcont_Amount"))
                ' Update passes both the original and the current resdetcont_UniId, so the
                ' procedure can locate the row by its old key.
                .Parameters.Add(New SqlClient.SqlParameter("@Original_resdetcont_UniId", SqlDbType.Int, 4, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "resdetcont_UniId", DataRowVersion.Original, Nothing))
                .Parameters.Add(New SqlClient.SqlParameter("@resdetcont_UniId", SqlDbType.Int, 4, "resdetcont_UniId"))
                .Parameters.Add(New SqlClient.SqlParameter("@resdetcont_headcont_UniId", SqlDbType.Int, 4, "resdetcont_headcont_UniId"))
                .Parameters.Add(New SqlClient.SqlParameter("@resdetcont_Requested", SqlDbType.Int, 4, "resdetcont_Requested"))
                .Parameters.Add(New SqlClient.SqlParameter("@resdetcont_Request", SqlDbType.Int, 4, "resdetcont_Request"))
                .Parameters.Add(New SqlClient.SqlParameter("@resdetcont_Deleted", SqlDbType.Int, 4, "resdetcont_Deleted"))
                .Parameters.Add(New SqlClient.SqlParameter("@resdetcont_CheckCont", SqlDbType.Bit, 1))
            End With
        End With
        Return ResDetContDA
    End Function

    ''' <summary>
    ''' Doubles each single quote so the value stays inside the quoted literal it is placed in, e.g.
    ''' O'Neil becomes O''Neil; Nothing becomes an empty string.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function

End Class
