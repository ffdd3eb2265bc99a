' Saves one ticket held in a NetbookDS dataset to SQL Server through stored procedures: a header
' table plus fare, passenger and segment child tables. The constructor only keeps the shared
' connection and dataset, and Init must run before Save to build one SqlDataAdapter per table,
' each with four stored-procedure commands on that same connection. Save enlists all sixteen
' commands in a single transaction and writes the header rows. It then copies the first header
' row's key into the child rows, writes the three child tables in order, and accepts the dataset's
' changes after the commit. Each parameter pulls its value from a dataset column by name when an
' adapter writes a row.
Imports System.Data.SqlClient

Public Class NetbookSQL
    ''' <summary>
    ''' Every command built by the Init methods is bound to this one connection, which is what
    ''' allows the single transaction begun in Save to cover all four tables.
    ''' </summary>
    Private Connection As SqlConnection
    ''' <summary>
    ''' The caller's dataset is held by reference here, so key assignments and accepted changes made
    ''' by Save are visible to whoever passed it in.
    ''' </summary>
    Private FapadTicketDS1 As NetbookDS
    ''' <summary>
    ''' Header adapter; Save runs it first because its rows supply the key the child adapters need.
    ''' </summary>
    Private FapadTicketDA As System.Data.SqlClient.SqlDataAdapter
    ''' <summary>
    ''' Command fields come in groups of four whose number names the adapter: 1 header, 2 fare, 3
    ''' passenger, 4 segment. Each adapter also references its own four, and Save reaches them
    ''' through the adapter properties.
    ''' </summary>
    Private SqlSelectCommand1 As System.Data.SqlClient.SqlCommand
    Private SqlInsertCommand1 As System.Data.SqlClient.SqlCommand
    Private SqlUpdateCommand1 As System.Data.SqlClient.SqlCommand
    Private SqlDeleteCommand1 As System.Data.SqlClient.SqlCommand
    ''' <summary>
    ''' Fare adapter; it writes rows whose fpfare_fp_UniId Save has just set from the header.
    ''' </summary>
    Private FapadTicketFareDA As System.Data.SqlClient.SqlDataAdapter
    Private SqlSelectCommand2 As System.Data.SqlClient.SqlCommand
    Private SqlInsertCommand2 As System.Data.SqlClient.SqlCommand
    Private SqlUpdateCommand2 As System.Data.SqlClient.SqlCommand
    Private SqlDeleteCommand2 As System.Data.SqlClient.SqlCommand
    ''' <summary>
    ''' Passenger adapter, run second among the child tables.
    ''' </summary>
    Private FapadTicketPassengerDA As System.Data.SqlClient.SqlDataAdapter
    Private SqlSelectCommand3 As System.Data.SqlClient.SqlCommand
    Private SqlInsertCommand3 As System.Data.SqlClient.SqlCommand
    Private SqlUpdateCommand3 As System.Data.SqlClient.SqlCommand
    Private SqlDeleteCommand3 As System.Data.SqlClient.SqlCommand
    ''' <summary>
    ''' Segment adapter, run last before the commit.
    ''' </summary>
    Private FapadTicketSegmentDA As System.Data.SqlClient.SqlDataAdapter
    Private SqlSelectCommand4 As System.Data.SqlClient.SqlCommand
    Private SqlInsertCommand4 As System.Data.SqlClient.SqlCommand
    Private SqlUpdateCommand4 As System.Data.SqlClient.SqlCommand
    Private SqlDeleteCommand4 As System.Data.SqlClient.SqlCommand

#Region "Constructor"

    ''' <summary>
    ''' Nothing is opened or built here, so Init has to follow before Save. Otherwise the adapter
    ''' fields are still Nothing, and Save throws a NullReferenceException right after opening the
    ''' connection and starting the transaction; the Finally block then closes the connection.
    ''' </summary>
    Sub New(ByVal sqlConn As SqlConnection, ByVal ds As NetbookDS)
        Me.Connection = sqlConn
        Me.FapadTicketDS1 = ds
    End Sub

#End Region

#Region "Init Groups"

''' <summary>
''' Each helper reads Me.Connection when it runs, so the commands use whatever connection the field
''' holds at this point. The four calls are independent of one another, and calling Init again
''' replaces every adapter and command with new instances.
''' </summary>
Public Sub Init()
    Me.InitFapadTicketDA()
    Me.InitFapadTicketFareDA()
    Me.InitFapadTicketPassengerDA()
    Me.InitFapadTicketSegmentDA()
End Sub

#End Region

#Region "Save"

''' <summary>
''' Writes the header, fare, passenger and segment tables inside one transaction. The connection is
''' always left closed, even if it was open on entry. No exception is caught here, so any failure
''' reaches the caller after the connection is closed. Returns the number of ticket rows written.
''' </summary>
Public Function Save() As Int32
    Try
        ' A connection that is already open is reused; BeginTransaction then throws if that
        ' connection already has a transaction pending, because SqlConnection allows only one at a
        ' time.
        If (Me.Connection.State <> ConnectionState.Open) Then
            Me.Connection.Open()
        End If
        ' The transaction is never rolled back explicitly. When a step throws, Close in the
        ' Finally block ends the connection with the transaction still pending, and SQL Server
        ' discards its work. Changes are accepted in the dataset only after the commit, so after
        ' such a failure the rows keep their pending state and can be saved again.
        Dim Transaction As SqlTransaction = Me.Connection.BeginTransaction

        ' SqlClient refuses to run a command on a connection with a pending local transaction
        ' unless the command's Transaction names it. Each command of each adapter is therefore
        ' enlisted, the select commands included even though Save never fills.
        Me.FapadTicketDA.DeleteCommand.Transaction = Transaction
        Me.FapadTicketDA.InsertCommand.Transaction = Transaction
        Me.FapadTicketDA.SelectCommand.Transaction = Transaction
        Me.FapadTicketDA.UpdateCommand.Transaction = Transaction

        ' If any enlistment here were dropped, that table's Update would throw as soon as a row
        ' needed the unlisted command, and the header already written would be discarded with the
        ' transaction.
        Me.FapadTicketFareDA.DeleteCommand.Transaction = Transaction
        Me.FapadTicketFareDA.InsertCommand.Transaction = Transaction
        Me.FapadTicketFareDA.SelectCommand.Transaction = Transaction
        Me.FapadTicketFareDA.UpdateCommand.Transaction = Transaction

        Me.FapadTicketPassengerDA.DeleteCommand.Transaction = Transaction
        Me.FapadTicketPassengerDA.InsertCommand.Transaction = Transaction
        Me.FapadTicketPassengerDA.SelectCommand.Transaction = Transaction
        Me.FapadTicketPassengerDA.UpdateCommand.Transaction = Transaction

        Me.FapadTicketSegmentDA.DeleteCommand.Transaction = Transaction
        Me.FapadTicketSegmentDA.InsertCommand.Transaction = Transaction
        Me.FapadTicketSegmentDA.SelectCommand.Transaction = Transaction
        Me.FapadTicketSegmentDA.UpdateCommand.Transaction = Transaction

        ' With this turned off, each Update leaves the rows it wrote in their Added, Modified or
        ' Deleted state instead of accepting them row by row, so a failure in a later table cannot
        ' leave earlier rows marked as saved. Deleted rows likewise stay in their tables until the
        ' AcceptChanges calls remove them.
        Me.FapadTicketDA.AcceptChangesDuringUpdate = False
        Me.FapadTicketFareDA.AcceptChangesDuringUpdate = False
        Me.FapadTicketPassengerDA.AcceptChangesDuringUpdate = False
        Me.FapadTicketSegmentDA.AcceptChangesDuringUpdate = False


        ' Update picks the insert, update or delete command for each header row by its RowState
        ' and skips unchanged rows. If a command reports zero affected rows, Update throws a
        ' DBConcurrencyException and the save stops here.
        Dim saved As Int32 = Me.FapadTicketDA.Update(Me.FapadTicketDS1.istFapadTicket)
        ' Only the first header row supplies the key, so all child rows are tied to it however
        ' many header rows exist. The insert command sends no fp_UniId, so for a new header this
        ' reads what the row holds after Update; the commands keep the default UpdatedRowSource,
        ' so a row returned by the insert procedure is copied back into it. An empty header table,
        ' a first row marked Deleted or a null key makes this line throw. Example: header key 512
        ' puts 512 into every live child row's parent column.
        Dim parent_fp_uniid As Int32 = CInt(Me.FapadTicketDS1.istFapadTicket.Rows(0)("fp_UniId"))
        ' Every child row is overwritten, not only new ones, so a row loaded with another header's
        ' key is moved to this one. Setting a column on a row marked Deleted throws, so such rows
        ' are skipped; their delete commands need only the original key.
        For Each row As NetbookDS.istFapadTicketFareRow In Me.FapadTicketDS1.istFapadTicketFare
            If row.RowState <> DataRowState.Deleted Then
                ' Only the current version is written, so an Unchanged row loaded with key 40
                ' keeps 40 in its Original version while the update procedure receives the new
                ' value through @fpfare_fp_UniId.
                row.fpfare_fp_UniId = parent_fp_uniid
            End If
        Next
        For Each row As NetbookDS.istFapadTicketPassengerRow In Me.FapadTicketDS1.istFapadTicketPassenger
            If row.RowState <> DataRowState.Deleted Then
                ' New passenger rows get the header key here, before the insert command reads it
                ' from the row's current version as @fppass_fp_UniId.
                row.fppass_fp_UniId = parent_fp_uniid
            End If
        Next
        For Each row As NetbookDS.istFapadTicketSegmentRow In Me.FapadTicketDS1.istFapadTicketSegment
            If row.RowState <> DataRowState.Deleted Then
                ' Same rule for segments: the value set here is what @fpseg_fp_UniId carries for
                ' both inserts and updates.
                row.fpseg_fp_UniId = parent_fp_uniid
            End If
        Next
        ' Child tables are written only after the header and the key copy, inside the same
        ' transaction; their row counts are discarded, so the returned value counts header rows
        ' alone.
        Me.FapadTicketFareDA.Update(Me.FapadTicketDS1.istFapadTicketFare)
        Me.FapadTicketPassengerDA.Update(Me.FapadTicketDS1.istFapadTicketPassenger)
        Me.FapadTicketSegmentDA.Update(Me.FapadTicketDS1.istFapadTicketSegment)

        ' Commit precedes the AcceptChanges calls, so if Commit itself throws, no row is marked as
        ' saved and the Finally block still closes the connection.
        Transaction.Commit()
        ' AcceptChanges turns Added and Modified rows into Unchanged ones and drops Deleted rows,
        ' so a second Save straight after sends no commands for these tables.
        Me.FapadTicketDS1.istFapadTicket.AcceptChanges()
        Me.FapadTicketDS1.istFapadTicketFare.AcceptChanges()
        Me.FapadTicketDS1.istFapadTicketPassenger.AcceptChanges()
        Me.FapadTicketDS1.istFapadTicketSegment.AcceptChanges()
        Return saved

    Finally
        ' Runs on success and on every exception, including one from a failing Open. In that case
        ' the connection is already closed and this check skips Close.
        If (Me.Connection.State <> ConnectionState.Closed) Then
            Me.Connection.Close()
        End If
    End Try

End Function

#End Region

#Region "InitFapadTicketDA"

    ''' <summary>
    ''' Builds the header adapter and its four commands on the shared connection. Insert and update
    ''' send the same data columns, each parameter taking its value from the named column of the row
    ''' being written; update and delete also send the row's original key. SqlClient passes
    ''' stored-procedure parameters by name, so their order in a collection need not follow the
    ''' procedure's declaration.
    ''' </summary>
    Private Sub InitFapadTicketDA()
        '
        'FapadTicketDA
        '
        Me.FapadTicketDA = New System.Data.SqlClient.SqlDataAdapter()
        ' New instances on every call; the fields and the adapter properties refer to the same
        ' objects, so a change made through either is seen by the adapter.
        Me.SqlSelectCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.SqlInsertCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.SqlUpdateCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.SqlDeleteCommand1 = New System.Data.SqlClient.SqlCommand()
        '
        'FapadTicketDA
        '
        Me.FapadTicketDA.DeleteCommand = Me.SqlDeleteCommand1
        ' Update chooses among these by row state: Added rows use InsertCommand, Modified rows
        ' UpdateCommand and Deleted rows DeleteCommand.
        Me.FapadTicketDA.InsertCommand = Me.SqlInsertCommand1
        Me.FapadTicketDA.SelectCommand = Me.SqlSelectCommand1
        Me.FapadTicketDA.UpdateCommand = Me.SqlUpdateCommand1
        '
        'SqlSelectCommand1
        '
        Me.SqlSelectCommand1.CommandText = "[istFapadTicketSP_Select]"
        ' With StoredProcedure, CommandText is taken as a procedure name; the square brackets
        ' quote it as one identifier.
        Me.SqlSelectCommand1.CommandType = System.Data.CommandType.StoredProcedure
        Me.SqlSelectCommand1.Connection = Me.Connection
        ' Only the return-code parameter is declared, so the select procedure is called without
        ' input arguments and its integer return code lands here after it runs.
        Me.SqlSelectCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RETURN_VALUE", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.ReturnValue, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Current, Nothing))
        '
        'SqlInsertCommand1
        '
        Me.SqlInsertCommand1.CommandText = "[istFapadTicketSP_Insert]"
        Me.SqlInsertCommand1.CommandType = System.Data.CommandType.StoredProcedure
        Me.SqlInsertCommand1.Connection = Me.Connection
        ' The insert list has no fp_UniId entry, so the header key is never sent to the insert
        ' procedure.
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RETURN_VALUE", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.ReturnValue, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Current, Nothing))
        ' This four-argument form reads the named column's current value when the adapter writes a
        ' row; a DBNull value goes to the procedure as SQL NULL.
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_SysActive", System.Data.SqlDbType.Bit, 1, "fp_SysActive"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_paymode_UniId", System.Data.SqlDbType.Int, 4, "fp_paymode_UniId"))
        ' For NVarChar the size counts characters and caps what is sent: a 35-character fp_TrId
        ' goes out as its first 30.
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_TrId", System.Data.SqlDbType.NVarChar, 30, "fp_TrId"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_Auth", System.Data.SqlDbType.NVarChar, 20, "fp_Auth"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_Approve", System.Data.SqlDbType.NVarChar, 20, "fp_Approve"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_airline_UniId", System.Data.SqlDbType.Int, 4, "fp_airline_UniId"))
        ' DateTime maps to the SQL datetime type, whose range starts well after DateTime.MinValue,
        ' so a row holding that value makes the command fail when it runs.
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_BookDate", System.Data.SqlDbType.DateTime, 8, "fp_BookDate"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_curr_UniId", System.Data.SqlDbType.Int, 4, "fp_curr_UniId"))
        ' Precision 12 and scale 2 describe decimal(12,2): ten digits before the point and two
        ' after, at most 9999999999.99. Size 9 is the storage in bytes SQL Server uses for
        ' precisions 10 to 19.
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_GTotal", System.Data.SqlDbType.[Decimal], 9, System.Data.ParameterDirection.Input, False, CType(12, Byte), CType(2, Byte), "fp_GTotal", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_TAX", System.Data.SqlDbType.[Decimal], 9, System.Data.ParameterDirection.Input, False, CType(12, Byte), CType(2, Byte), "fp_TAX", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_ServiceFee", System.Data.SqlDbType.[Decimal], 9, System.Data.ParameterDirection.Input, False, CType(12, Byte), CType(2, Byte), "fp_ServiceFee", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_ForeignGTotal", System.Data.SqlDbType.[Decimal], 9, System.Data.ParameterDirection.Input, False, CType(12, Byte), CType(2, Byte), "fp_ForeignGTotal", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_curr_UniId_Foreign", System.Data.SqlDbType.Int, 4, "fp_curr_UniId_Foreign"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_Route", System.Data.SqlDbType.NVarChar, 200, "fp_Route"))
        ' The widest text parameter; comments beyond 1000 characters are cut to that length.
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_Comment", System.Data.SqlDbType.NVarChar, 1000, "fp_Comment"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_Segments", System.Data.SqlDbType.Int, 4, "fp_Segments"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_ImportDate", System.Data.SqlDbType.DateTime, 8, "fp_ImportDate"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_NotInvoice", System.Data.SqlDbType.Bit, 1, "fp_NotInvoice"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_RecordLocator", System.Data.SqlDbType.NVarChar, 20, "fp_RecordLocator"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_Reference", System.Data.SqlDbType.NVarChar, 20, "fp_Reference"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_LCC", System.Data.SqlDbType.NVarChar, 20, "fp_LCC"))
        ' Bit parameters carry the row's Boolean value as 0 or 1.
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_Way", System.Data.SqlDbType.Bit, 1, "fp_Way"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_LTkDay", System.Data.SqlDbType.DateTime, 8, "fp_LTkDay"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_office_TechId", System.Data.SqlDbType.Int, 4, "fp_office_TechId"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_ElectronicTicket", System.Data.SqlDbType.Bit, 1, "fp_ElectronicTicket"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_BookerName", System.Data.SqlDbType.NVarChar, 50, "fp_BookerName"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_BookerZip", System.Data.SqlDbType.NVarChar, 10, "fp_BookerZip"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_BookerCity", System.Data.SqlDbType.NVarChar, 30, "fp_BookerCity"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_BookerAddress", System.Data.SqlDbType.NVarChar, 50, "fp_BookerAddress"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_BookerPhone", System.Data.SqlDbType.NVarChar, 20, "fp_BookerPhone"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_BookerCell", System.Data.SqlDbType.NVarChar, 20, "fp_BookerCell"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_BookerFax", System.Data.SqlDbType.NVarChar, 20, "fp_BookerFax"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_BookerEmail", System.Data.SqlDbType.NVarChar, 30, "fp_BookerEmail"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_InvoiceName", System.Data.SqlDbType.NVarChar, 50, "fp_InvoiceName"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_InvoiceZip", System.Data.SqlDbType.NVarChar, 10, "fp_InvoiceZip"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_InvoiceCity", System.Data.SqlDbType.NVarChar, 30, "fp_InvoiceCity"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_InvoiceAddress", System.Data.SqlDbType.NVarChar, 50, "fp_InvoiceAddress"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_InvoicePhone", System.Data.SqlDbType.NVarChar, 20, "fp_InvoicePhone"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_InvoiceCell", System.Data.SqlDbType.NVarChar, 20, "fp_InvoiceCell"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_InvoiceFax", System.Data.SqlDbType.NVarChar, 20, "fp_InvoiceFax"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_InvoiceBill", System.Data.SqlDbType.Bit, 1, "fp_InvoiceBill"))
        ' Insert and update both end with ExtraFare, so the two lists carry the same data columns;
        ' the update list adds only the two key parameters.
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_ExtraFare", System.Data.SqlDbType.[Decimal], 9, System.Data.ParameterDirection.Input, False, CType(12, Byte), CType(2, Byte), "fp_ExtraFare", System.Data.DataRowVersion.Current, Nothing))
        '
        'SqlUpdateCommand1
        '
        Me.SqlUpdateCommand1.CommandText = "[istFapadTicketSP_Update]"
        Me.SqlUpdateCommand1.CommandType = System.Data.CommandType.StoredProcedure
        Me.SqlUpdateCommand1.Connection = Me.Connection
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RETURN_VALUE", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.ReturnValue, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_SysActive", System.Data.SqlDbType.Bit, 1, "fp_SysActive"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_paymode_UniId", System.Data.SqlDbType.Int, 4, "fp_paymode_UniId"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_TrId", System.Data.SqlDbType.NVarChar, 30, "fp_TrId"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_Auth", System.Data.SqlDbType.NVarChar, 20, "fp_Auth"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_Approve", System.Data.SqlDbType.NVarChar, 20, "fp_Approve"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_airline_UniId", System.Data.SqlDbType.Int, 4, "fp_airline_UniId"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_BookDate", System.Data.SqlDbType.DateTime, 8, "fp_BookDate"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_curr_UniId", System.Data.SqlDbType.Int, 4, "fp_curr_UniId"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_GTotal", System.Data.SqlDbType.[Decimal], 9, System.Data.ParameterDirection.Input, False, CType(12, Byte), CType(2, Byte), "fp_GTotal", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_TAX", System.Data.SqlDbType.[Decimal], 9, System.Data.ParameterDirection.Input, False, CType(12, Byte), CType(2, Byte), "fp_TAX", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_ServiceFee", System.Data.SqlDbType.[Decimal], 9, System.Data.ParameterDirection.Input, False, CType(12, Byte), CType(2, Byte), "fp_ServiceFee", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_ForeignGTotal", System.Data.SqlDbType.[Decimal], 9, System.Data.ParameterDirection.Input, False, CType(12, Byte), CType(2, Byte), "fp_ForeignGTotal", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_curr_UniId_Foreign", System.Data.SqlDbType.Int, 4, "fp_curr_UniId_Foreign"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_Route", System.Data.SqlDbType.NVarChar, 200, "fp_Route"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_Comment", System.Data.SqlDbType.NVarChar, 1000, "fp_Comment"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_Segments", System.Data.SqlDbType.Int, 4, "fp_Segments"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_ImportDate", System.Data.SqlDbType.DateTime, 8, "fp_ImportDate"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_NotInvoice", System.Data.SqlDbType.Bit, 1, "fp_NotInvoice"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_RecordLocator", System.Data.SqlDbType.NVarChar, 20, "fp_RecordLocator"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_Reference", System.Data.SqlDbType.NVarChar, 20, "fp_Reference"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_LCC", System.Data.SqlDbType.NVarChar, 20, "fp_LCC"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_Way", System.Data.SqlDbType.Bit, 1, "fp_Way"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_LTkDay", System.Data.SqlDbType.DateTime, 8, "fp_LTkDay"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_office_TechId", System.Data.SqlDbType.Int, 4, "fp_office_TechId"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_ElectronicTicket", System.Data.SqlDbType.Bit, 1, "fp_ElectronicTicket"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_BookerName", System.Data.SqlDbType.NVarChar, 50, "fp_BookerName"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_BookerZip", System.Data.SqlDbType.NVarChar, 10, "fp_BookerZip"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_BookerCity", System.Data.SqlDbType.NVarChar, 30, "fp_BookerCity"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_BookerAddress", System.Data.SqlDbType.NVarChar, 50, "fp_BookerAddress"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_BookerPhone", System.Data.SqlDbType.NVarChar, 20, "fp_BookerPhone"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_BookerCell", System.Data.SqlDbType.NVarChar, 20, "fp_BookerCell"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_BookerFax", System.Data.SqlDbType.NVarChar, 20, "fp_BookerFax"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_BookerEmail", System.Data.SqlDbType.NVarChar, 30, "fp_BookerEmail"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_InvoiceName", System.Data.SqlDbType.NVarChar, 50, "fp_InvoiceName"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_InvoiceZip", System.Data.SqlDbType.NVarChar, 10, "fp_InvoiceZip"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_InvoiceCity", System.Data.SqlDbType.NVarChar, 30, "fp_InvoiceCity"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_InvoiceAddress", System.Data.SqlDbType.NVarChar, 50, "fp_InvoiceAddress"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_InvoicePhone", System.Data.SqlDbType.NVarChar, 20, "fp_InvoicePhone"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_InvoiceCell", System.Data.SqlDbType.NVarChar, 20, "fp_InvoiceCell"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_InvoiceFax", System.Data.SqlDbType.NVarChar, 20, "fp_InvoiceFax"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_InvoiceBill", System.Data.SqlDbType.Bit, 1, "fp_InvoiceBill"))
        ' This parameter reads the Original row version, the key as loaded or last accepted, so
        ' the procedure can find the stored row even after the current key was edited. For
        ' example, a row loaded as 40 and changed to 41 sends 40 here and 41 in @fp_UniId. Update
        ' only runs this command for Modified rows, which always have an Original version.
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_fp_UniId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "fp_UniId", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_UniId", System.Data.SqlDbType.Int, 4, "fp_UniId"))
        ' Same decimal(12,2) shape as the other amounts, so ExtraFare shares their range.
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fp_ExtraFare", System.Data.SqlDbType.[Decimal], 9, System.Data.ParameterDirection.Input, False, CType(12, Byte), CType(2, Byte), "fp_ExtraFare", System.Data.DataRowVersion.Current, Nothing))
        '
        'SqlDeleteCommand1
        '
        Me.SqlDeleteCommand1.CommandText = "[istFapadTicketSP_Delete]"
        Me.SqlDeleteCommand1.CommandType = System.Data.CommandType.StoredProcedure
        Me.SqlDeleteCommand1.Connection = Me.Connection
        Me.SqlDeleteCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RETURN_VALUE", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.ReturnValue, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Current, Nothing))
        ' A Deleted row has no current version, so the original key is the only value the delete
        ' procedure can be given. A row added and then deleted before saving is left out of Update
        ' altogether.
        Me.SqlDeleteCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_fp_UniId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "fp_UniId", System.Data.DataRowVersion.Original, Nothing))

    End Sub

#End Region

#Region "InitFapadTicketFareDA"

    ''' <summary>
    ''' Same layout as the header adapter, for the fare table; Save overwrites fpfare_fp_UniId with
    ''' the header key just before this adapter's Update runs.
    ''' </summary>
    Private Sub InitFapadTicketFareDA()
        '
        'FapadTicketFareDA
        '
        Me.FapadTicketFareDA = New System.Data.SqlClient.SqlDataAdapter()
        Me.SqlSelectCommand2 = New System.Data.SqlClient.SqlCommand()
        Me.SqlInsertCommand2 = New System.Data.SqlClient.SqlCommand()
        Me.SqlUpdateCommand2 = New System.Data.SqlClient.SqlCommand()
        Me.SqlDeleteCommand2 = New System.Data.SqlClient.SqlCommand()
        '
        'FapadTicketFareDA
        '
        Me.FapadTicketFareDA.DeleteCommand = Me.SqlDeleteCommand2
        Me.FapadTicketFareDA.InsertCommand = Me.SqlInsertCommand2
        Me.FapadTicketFareDA.SelectCommand = Me.SqlSelectCommand2
        Me.FapadTicketFareDA.UpdateCommand = Me.SqlUpdateCommand2
        '
        'SqlSelectCommand2
        '
        Me.SqlSelectCommand2.CommandText = "[istFapadTicketFareSP_Select]"
        Me.SqlSelectCommand2.CommandType = System.Data.CommandType.StoredProcedure
        Me.SqlSelectCommand2.Connection = Me.Connection
        ' As for the header, the select procedure gets no input arguments from this class.
        Me.SqlSelectCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RETURN_VALUE", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.ReturnValue, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Current, Nothing))
        '
        'SqlInsertCommand2
        '
        Me.SqlInsertCommand2.CommandText = "[istFapadTicketFareSP_Insert]"
        Me.SqlInsertCommand2.CommandType = System.Data.CommandType.StoredProcedure
        Me.SqlInsertCommand2.Connection = Me.Connection
        Me.SqlInsertCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RETURN_VALUE", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.ReturnValue, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Current, Nothing))
        ' Carries the header key Save copied into the row, so even a fare row added without a
        ' parent key is inserted under the saved header.
        Me.SqlInsertCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpfare_fp_UniId", System.Data.SqlDbType.Int, 4, "fpfare_fp_UniId"))
        ' Size 1 sends only the first character of fpfare_Type.
        Me.SqlInsertCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpfare_Type", System.Data.SqlDbType.NVarChar, 1, "fpfare_Type"))
        ' TinyInt holds 0 to 255.
        Me.SqlInsertCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpfare_Num", System.Data.SqlDbType.TinyInt, 1, "fpfare_Num"))
        ' Fare amounts use the same decimal(12,2) shape as the header amounts.
        Me.SqlInsertCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpfare_BaseFare", System.Data.SqlDbType.[Decimal], 9, System.Data.ParameterDirection.Input, False, CType(12, Byte), CType(2, Byte), "fpfare_BaseFare", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlInsertCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpfare_DFare", System.Data.SqlDbType.[Decimal], 9, System.Data.ParameterDirection.Input, False, CType(12, Byte), CType(2, Byte), "fpfare_DFare", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlInsertCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpfare_Tax", System.Data.SqlDbType.[Decimal], 9, System.Data.ParameterDirection.Input, False, CType(12, Byte), CType(2, Byte), "fpfare_Tax", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlInsertCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpfare_Total", System.Data.SqlDbType.[Decimal], 9, System.Data.ParameterDirection.Input, False, CType(12, Byte), CType(2, Byte), "fpfare_Total", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlInsertCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpfare_ServiceFee", System.Data.SqlDbType.[Decimal], 9, System.Data.ParameterDirection.Input, False, CType(12, Byte), CType(2, Byte), "fpfare_ServiceFee", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlInsertCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpfare_ExtraFare", System.Data.SqlDbType.[Decimal], 9, System.Data.ParameterDirection.Input, False, CType(12, Byte), CType(2, Byte), "fpfare_ExtraFare", System.Data.DataRowVersion.Current, Nothing))
        '
        'SqlUpdateCommand2
        '
        Me.SqlUpdateCommand2.CommandText = "[istFapadTicketFareSP_Update]"
        Me.SqlUpdateCommand2.CommandType = System.Data.CommandType.StoredProcedure
        Me.SqlUpdateCommand2.Connection = Me.Connection
        Me.SqlUpdateCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RETURN_VALUE", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.ReturnValue, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlUpdateCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpfare_fp_UniId", System.Data.SqlDbType.Int, 4, "fpfare_fp_UniId"))
        Me.SqlUpdateCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpfare_Type", System.Data.SqlDbType.NVarChar, 1, "fpfare_Type"))
        Me.SqlUpdateCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpfare_Num", System.Data.SqlDbType.TinyInt, 1, "fpfare_Num"))
        Me.SqlUpdateCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpfare_BaseFare", System.Data.SqlDbType.[Decimal], 9, System.Data.ParameterDirection.Input, False, CType(12, Byte), CType(2, Byte), "fpfare_BaseFare", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlUpdateCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpfare_DFare", System.Data.SqlDbType.[Decimal], 9, System.Data.ParameterDirection.Input, False, CType(12, Byte), CType(2, Byte), "fpfare_DFare", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlUpdateCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpfare_Tax", System.Data.SqlDbType.[Decimal], 9, System.Data.ParameterDirection.Input, False, CType(12, Byte), CType(2, Byte), "fpfare_Tax", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlUpdateCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpfare_Total", System.Data.SqlDbType.[Decimal], 9, System.Data.ParameterDirection.Input, False, CType(12, Byte), CType(2, Byte), "fpfare_Total", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlUpdateCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpfare_ServiceFee", System.Data.SqlDbType.[Decimal], 9, System.Data.ParameterDirection.Input, False, CType(12, Byte), CType(2, Byte), "fpfare_ServiceFee", System.Data.DataRowVersion.Current, Nothing))
        ' The fare row is located by the key it was loaded with, as for the header; the current
        ' key follows in @fpfare_UniId.
        Me.SqlUpdateCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_fpfare_UniId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "fpfare_UniId", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpfare_UniId", System.Data.SqlDbType.Int, 4, "fpfare_UniId"))
        Me.SqlUpdateCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpfare_ExtraFare", System.Data.SqlDbType.[Decimal], 9, System.Data.ParameterDirection.Input, False, CType(12, Byte), CType(2, Byte), "fpfare_ExtraFare", System.Data.DataRowVersion.Current, Nothing))
        '
        'SqlDeleteCommand2
        '
        Me.SqlDeleteCommand2.CommandText = "[istFapadTicketFareSP_Delete]"
        Me.SqlDeleteCommand2.CommandType = System.Data.CommandType.StoredProcedure
        Me.SqlDeleteCommand2.Connection = Me.Connection
        Me.SqlDeleteCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RETURN_VALUE", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.ReturnValue, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Current, Nothing))
        ' Delete needs only the fare row's original key, so the parent column that Save skips on
        ' Deleted rows is never read here.
        Me.SqlDeleteCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_fpfare_UniId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "fpfare_UniId", System.Data.DataRowVersion.Original, Nothing))

    End Sub

#End Region

#Region "InitFapadTicketPassengerDA"

    ''' <summary>
    ''' Same layout for the passenger table; it has no decimal columns, and fppass_fp_UniId is the
    ''' column Save fills with the header key.
    ''' </summary>
    Private Sub InitFapadTicketPassengerDA()
        '
        'FapadTicketPassengerDA
        '
        Me.FapadTicketPassengerDA = New System.Data.SqlClient.SqlDataAdapter()
        Me.SqlSelectCommand3 = New System.Data.SqlClient.SqlCommand()
        Me.SqlInsertCommand3 = New System.Data.SqlClient.SqlCommand()
        Me.SqlUpdateCommand3 = New System.Data.SqlClient.SqlCommand()
        Me.SqlDeleteCommand3 = New System.Data.SqlClient.SqlCommand()
        '
        'FapadTicketPassengerDA
        '
        Me.FapadTicketPassengerDA.DeleteCommand = Me.SqlDeleteCommand3
        Me.FapadTicketPassengerDA.InsertCommand = Me.SqlInsertCommand3
        Me.FapadTicketPassengerDA.SelectCommand = Me.SqlSelectCommand3
        Me.FapadTicketPassengerDA.UpdateCommand = Me.SqlUpdateCommand3
        '
        'SqlSelectCommand3
        '
        Me.SqlSelectCommand3.CommandText = "[istFapadTicketPassengerSP_Select]"
        Me.SqlSelectCommand3.CommandType = System.Data.CommandType.StoredProcedure
        Me.SqlSelectCommand3.Connection = Me.Connection
        Me.SqlSelectCommand3.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RETURN_VALUE", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.ReturnValue, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Current, Nothing))
        '
        'SqlInsertCommand3
        '
        Me.SqlInsertCommand3.CommandText = "[istFapadTicketPassengerSP_Insert]"
        Me.SqlInsertCommand3.CommandType = System.Data.CommandType.StoredProcedure
        Me.SqlInsertCommand3.Connection = Me.Connection
        Me.SqlInsertCommand3.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RETURN_VALUE", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.ReturnValue, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlInsertCommand3.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fppass_fp_UniId", System.Data.SqlDbType.Int, 4, "fppass_fp_UniId"))
        Me.SqlInsertCommand3.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fppass_Type", System.Data.SqlDbType.NVarChar, 1, "fppass_Type"))
        Me.SqlInsertCommand3.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fppass_mister_UniId", System.Data.SqlDbType.Int, 4, "fppass_mister_UniId"))
        Me.SqlInsertCommand3.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fppass_Name", System.Data.SqlDbType.NVarChar, 50, "fppass_Name"))
        ' Birth dates and passport validity dates share the SQL datetime range limit of the header
        ' dates.
        Me.SqlInsertCommand3.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fppass_BirthDate", System.Data.SqlDbType.DateTime, 8, "fppass_BirthDate"))
        ' Passport numbers longer than 12 characters are cut to their first 12.
        Me.SqlInsertCommand3.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fppass_PasspNum", System.Data.SqlDbType.NVarChar, 12, "fppass_PasspNum"))
        Me.SqlInsertCommand3.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fppass_PasspType", System.Data.SqlDbType.NVarChar, 10, "fppass_PasspType"))
        Me.SqlInsertCommand3.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fppass_PasspValid", System.Data.SqlDbType.DateTime, 8, "fppass_PasspValid"))
        Me.SqlInsertCommand3.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fppass_PasspCountry", System.Data.SqlDbType.NVarChar, 20, "fppass_PasspCountry"))
        Me.SqlInsertCommand3.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fppass_PasspNation", System.Data.SqlDbType.NVarChar, 20, "fppass_PasspNation"))
        '
        'SqlUpdateCommand3
        '
        Me.SqlUpdateCommand3.CommandText = "[istFapadTicketPassengerSP_Update]"
        Me.SqlUpdateCommand3.CommandType = System.Data.CommandType.StoredProcedure
        Me.SqlUpdateCommand3.Connection = Me.Connection
        Me.SqlUpdateCommand3.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RETURN_VALUE", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.ReturnValue, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlUpdateCommand3.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fppass_fp_UniId", System.Data.SqlDbType.Int, 4, "fppass_fp_UniId"))
        Me.SqlUpdateCommand3.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fppass_Type", System.Data.SqlDbType.NVarChar, 1, "fppass_Type"))
        Me.SqlUpdateCommand3.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fppass_mister_UniId", System.Data.SqlDbType.Int, 4, "fppass_mister_UniId"))
        Me.SqlUpdateCommand3.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fppass_Name", System.Data.SqlDbType.NVarChar, 50, "fppass_Name"))
        Me.SqlUpdateCommand3.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fppass_BirthDate", System.Data.SqlDbType.DateTime, 8, "fppass_BirthDate"))
        Me.SqlUpdateCommand3.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fppass_PasspNum", System.Data.SqlDbType.NVarChar, 12, "fppass_PasspNum"))
        Me.SqlUpdateCommand3.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fppass_PasspType", System.Data.SqlDbType.NVarChar, 10, "fppass_PasspType"))
        Me.SqlUpdateCommand3.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fppass_PasspValid", System.Data.SqlDbType.DateTime, 8, "fppass_PasspValid"))
        Me.SqlUpdateCommand3.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fppass_PasspCountry", System.Data.SqlDbType.NVarChar, 20, "fppass_PasspCountry"))
        Me.SqlUpdateCommand3.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fppass_PasspNation", System.Data.SqlDbType.NVarChar, 20, "fppass_PasspNation"))
        ' Update finds the passenger by its original key, as for the other tables.
        Me.SqlUpdateCommand3.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_fppass_UniId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "fppass_UniId", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand3.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fppass_UniId", System.Data.SqlDbType.Int, 4, "fppass_UniId"))
        '
        'SqlDeleteCommand3
        '
        Me.SqlDeleteCommand3.CommandText = "[istFapadTicketPassengerSP_Delete]"
        Me.SqlDeleteCommand3.CommandType = System.Data.CommandType.StoredProcedure
        Me.SqlDeleteCommand3.Connection = Me.Connection
        Me.SqlDeleteCommand3.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RETURN_VALUE", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.ReturnValue, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Current, Nothing))
        ' Only the original passenger key is sent for a deletion.
        Me.SqlDeleteCommand3.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_fppass_UniId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "fppass_UniId", System.Data.DataRowVersion.Original, Nothing))

    End Sub

#End Region

#Region "InitFapadTicketSegmentDA"

    ''' <summary>
    ''' Same layout for the segment table; fpseg_fp_UniId is the column Save fills with the header
    ''' key, and segment rows are written last, just before the commit.
    ''' </summary>
    Private Sub InitFapadTicketSegmentDA()
        '
        'FapadTicketSegmentDA
        '
        Me.FapadTicketSegmentDA = New System.Data.SqlClient.SqlDataAdapter()
        Me.SqlSelectCommand4 = New System.Data.SqlClient.SqlCommand()
        Me.SqlInsertCommand4 = New System.Data.SqlClient.SqlCommand()
        Me.SqlUpdateCommand4 = New System.Data.SqlClient.SqlCommand()
        Me.SqlDeleteCommand4 = New System.Data.SqlClient.SqlCommand()
        '
        'FapadTicketSegmentDA
        '
        Me.FapadTicketSegmentDA.DeleteCommand = Me.SqlDeleteCommand4
        Me.FapadTicketSegmentDA.InsertCommand = Me.SqlInsertCommand4
        Me.FapadTicketSegmentDA.SelectCommand = Me.SqlSelectCommand4
        Me.FapadTicketSegmentDA.UpdateCommand = Me.SqlUpdateCommand4
        '
        'SqlSelectCommand4
        '
        Me.SqlSelectCommand4.CommandText = "[istFapadTicketSegmentSP_Select]"
        Me.SqlSelectCommand4.CommandType = System.Data.CommandType.StoredProcedure
        Me.SqlSelectCommand4.Connection = Me.Connection
        Me.SqlSelectCommand4.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RETURN_VALUE", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.ReturnValue, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Current, Nothing))
        '
        'SqlInsertCommand4
        '
        Me.SqlInsertCommand4.CommandText = "[istFapadTicketSegmentSP_Insert]"
        Me.SqlInsertCommand4.CommandType = System.Data.CommandType.StoredProcedure
        Me.SqlInsertCommand4.Connection = Me.Connection
        Me.SqlInsertCommand4.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RETURN_VALUE", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.ReturnValue, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Current, Nothing))
        ' Set by Save from the first header row before this insert runs.
        Me.SqlInsertCommand4.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpseg_fp_UniId", System.Data.SqlDbType.Int, 4, "fpseg_fp_UniId"))
        Me.SqlInsertCommand4.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpseg_departureairport_UniId", System.Data.SqlDbType.Int, 4, "fpseg_departureairport_UniId"))
        Me.SqlInsertCommand4.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpseg_arrivalairport_UniId", System.Data.SqlDbType.Int, 4, "fpseg_arrivalairport_UniId"))
        ' Class is sent as a single character.
        Me.SqlInsertCommand4.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpseg_Class", System.Data.SqlDbType.NVarChar, 1, "fpseg_Class"))
        Me.SqlInsertCommand4.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpseg_airline_UniId", System.Data.SqlDbType.Int, 4, "fpseg_airline_UniId"))
        Me.SqlInsertCommand4.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpseg_Date", System.Data.SqlDbType.DateTime, 8, "fpseg_Date"))
        ' Departure and arrival times each map to SQL datetime, so both must lie in that type's
        ' range.
        Me.SqlInsertCommand4.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpseg_DepartureDate", System.Data.SqlDbType.DateTime, 8, "fpseg_DepartureDate"))
        Me.SqlInsertCommand4.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpseg_ArrivalDate", System.Data.SqlDbType.DateTime, 8, "fpseg_ArrivalDate"))
        ' SmallInt holds -32768 to 32767.
        Me.SqlInsertCommand4.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpseg_Stops", System.Data.SqlDbType.SmallInt, 2, "fpseg_Stops"))
        Me.SqlInsertCommand4.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpseg_DepartureTerminal", System.Data.SqlDbType.NVarChar, 10, "fpseg_DepartureTerminal"))
        Me.SqlInsertCommand4.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpseg_ArrivalTerminal", System.Data.SqlDbType.NVarChar, 10, "fpseg_ArrivalTerminal"))
        ' Plane text beyond 20 characters is cut to its first 20.
        Me.SqlInsertCommand4.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpseg_Plane", System.Data.SqlDbType.NVarChar, 20, "fpseg_Plane"))
        '
        'SqlUpdateCommand4
        '
        Me.SqlUpdateCommand4.CommandText = "[istFapadTicketSegmentSP_Update]"
        Me.SqlUpdateCommand4.CommandType = System.Data.CommandType.StoredProcedure
        Me.SqlUpdateCommand4.Connection = Me.Connection
        Me.SqlUpdateCommand4.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RETURN_VALUE", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.ReturnValue, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlUpdateCommand4.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpseg_fp_UniId", System.Data.SqlDbType.Int, 4, "fpseg_fp_UniId"))
        Me.SqlUpdateCommand4.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpseg_departureairport_UniId", System.Data.SqlDbType.Int, 4, "fpseg_departureairport_UniId"))
        Me.SqlUpdateCommand4.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpseg_arrivalairport_UniId", System.Data.SqlDbType.Int, 4, "fpseg_arrivalairport_UniId"))
        Me.SqlUpdateCommand4.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpseg_Class", System.Data.SqlDbType.NVarChar, 1, "fpseg_Class"))
        Me.SqlUpdateCommand4.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpseg_airline_UniId", System.Data.SqlDbType.Int, 4, "fpseg_airline_UniId"))
        Me.SqlUpdateCommand4.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpseg_Date", System.Data.SqlDbType.DateTime, 8, "fpseg_Date"))
        Me.SqlUpdateCommand4.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpseg_DepartureDate", System.Data.SqlDbType.DateTime, 8, "fpseg_DepartureDate"))
        Me.SqlUpdateCommand4.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpseg_ArrivalDate", System.Data.SqlDbType.DateTime, 8, "fpseg_ArrivalDate"))
        Me.SqlUpdateCommand4.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpseg_Stops", System.Data.SqlDbType.SmallInt, 2, "fpseg_Stops"))
        Me.SqlUpdateCommand4.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpseg_DepartureTerminal", System.Data.SqlDbType.NVarChar, 10, "fpseg_DepartureTerminal"))
        Me.SqlUpdateCommand4.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpseg_ArrivalTerminal", System.Data.SqlDbType.NVarChar, 10, "fpseg_ArrivalTerminal"))
        Me.SqlUpdateCommand4.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpseg_Plane", System.Data.SqlDbType.NVarChar, 20, "fpseg_Plane"))
        ' Original key for locating the segment, current key in @fpseg_UniId, as in the other
        ' update commands.
        Me.SqlUpdateCommand4.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_fpseg_UniId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "fpseg_UniId", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand4.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fpseg_UniId", System.Data.SqlDbType.Int, 4, "fpseg_UniId"))
        '
        'SqlDeleteCommand4
        '
        Me.SqlDeleteCommand4.CommandText = "[istFapadTicketSegmentSP_Delete]"
        Me.SqlDeleteCommand4.CommandType = System.Data.CommandType.StoredProcedure
        Me.SqlDeleteCommand4.Connection = Me.Connection
        Me.SqlDeleteCommand4.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RETURN_VALUE", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.ReturnValue, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Current, Nothing))
        ' Only the original segment key is sent for a deletion.
        Me.SqlDeleteCommand4.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_fpseg_UniId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "fpseg_UniId", System.Data.DataRowVersion.Original, Nothing))

    End Sub

#End Region

End Class
