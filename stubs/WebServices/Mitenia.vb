' Stand-in for the central Mitenia web service, for running the project here: the web methods the
' agent service (MiteniaController, AgentLogger, ControlChannel) and the client's MiteniaComm call.
' Answers come from DataSet XML files in the data folder (best written with
' DataSet.WriteXml(file, XmlWriteMode.WriteSchema), so the column types travel); a missing file
' gives an empty result of the shape the callers read. What the callers send is kept in the
' output folder (calls.log, uploads/, reservations/, RegisterOnliner-<center>.xml,
' GenerateServices-<n>.xml).
Module Mitenia
    Public Const Ns As String = "http://mitenia.caltavik.hu/mitenia/MiteniaService"
    Private Const SessionCookie As String = "MiteniaSession"

    Private ReadOnly Lock As New Object
    Private ReadOnly Sessions As New Dictionary(Of String, Integer)
    Private Seq As Integer

    Public Function Invoke(ByVal method As String, ByVal r As SoapRequest) As Object
        Select Case method
            Case "RegisterOnliner" : Return RegisterOnliner(r)
            Case "ClientLogin" : Return ClientLogin(r)
            Case "Logout" : Return Logout(r)
            Case "UpdateTimer" : Return UpdateTimer(r)
            Case "UpdateSyncDS"
                LogCall(method, Center(r))
                Return SyncDS()
            Case "LogEvent"
                LogCall(method, Center(r), r.Int("EventType"), r.Str("msg"))
                Return True
            Case "SyncTableStart" : Return SyncTableStart(r)
            Case "SyncTableEnd"
                LogCall(method, Center(r), r.Str("tablename"), r.Bool("success"), r.Int("received_recs"), r.Str("remoteErrorStr"))
                Return r.Int("received_recs")
            Case "GetUpdatesStart" : Return GetUpdatesStart(r)
            Case "GetUpdateFile" : Return GetUpdateFile(r)
            Case "GetUploadedUniIds" : Return GetUploadedUniIds(r)
            Case "UploadTable" : Return UploadTable(r)
            Case "GenerateServices" : Return GenerateServices(r)
            Case "GenerateControlChannelPassword" : Return GenerateControlChannelPassword(r)
            Case "UnsuccessfulReservationMessage" : Return UnsuccessfulReservationMessage(r)
            Case "GetCatalogProgram"
                LogCall(method, Center(r))
                Return LoadData("CatalogProgram.xml")
            Case "GetServices"
                LogCall(method, Center(r), r.Int("trag_UniId"), r.Str("DateFrom"), r.Str("DateTo"), r.Int("Program_UniId"), r.Int("ServiceFilterType"), r.Int("DateFilterType"))
                Return LoadData("Services.xml")
            Case "GetTransportStages"
                LogCall(method, Center(r), r.Int("trag_UniId"), String.Join(",", r.StrArray("TurnTransGroupId")), r.Bool("OnlyTransport"))
                Return LoadData("TransportStages.xml")
            Case "GetAccomCont"
                LogCall(method, Center(r), r.Int("trag_UniId"), r.Str("DateFrom"), r.Str("DateTo"), r.Int("accomroomtype_UniId"))
                Return LoadData("AccomCont.xml")
            Case "ReservationSending" : Return ReservationSending(r)
        End Select
        Throw New NotSupportedException("Web method not served by the stand-in: " & method)
    End Function

    '-------------------------------------------------------------------
    '   Sessions: a login sets a cookie that names the center
    '-------------------------------------------------------------------
    Private Sub StartSession(ByVal r As SoapRequest, ByVal centerId As Integer)
        Dim token As String = Guid.NewGuid.ToString("N")
        SyncLock Lock
            Sessions(token) = centerId
        End SyncLock
        r.Context.Response.AppendHeader("Set-Cookie", SessionCookie & "=" & token & "; path=/")
    End Sub

    ' The center of the caller's session, or -1 without a login.
    Private Function Center(ByVal r As SoapRequest) As Integer
        Dim token As String = r.Cookie(SessionCookie)
        SyncLock Lock
            If Not IsNothing(token) AndAlso Sessions.ContainsKey(token) Then Return Sessions(token)
        End SyncLock
        Return -1
    End Function

    Private Function RegisterOnliner(ByVal r As SoapRequest) As DataSet
        Dim centerDS As DataSet = r.DataSetVal("centerDS")
        Dim centerId As Integer = 0, version As String = ""
        If Not IsNothing(centerDS) Then
            Dim t As DataTable = centerDS.Tables("istCenter")
            If Not IsNothing(t) AndAlso t.Rows.Count > 0 AndAlso t.Columns.Contains("center_Mitenia_UniId") AndAlso Not IsDBNull(t.Rows(0)("center_Mitenia_UniId")) Then centerId = CInt(t.Rows(0)("center_Mitenia_UniId"))
            For Each at As DataTable In centerDS.Tables
                If at.Columns.Contains("agent_Version") AndAlso at.Rows.Count > 0 Then version = at.Rows(0)("agent_Version").ToString
            Next
            centerDS.WriteXml(Path.Combine(OutDir, "RegisterOnliner-" & centerId & ".xml"), XmlWriteMode.WriteSchema)
        End If
        StartSession(r, centerId)
        LogCall("RegisterOnliner", centerId, version)
        Return SyncDS()
    End Function

    Private Function ClientLogin(ByVal r As SoapRequest) As Boolean
        Dim centerId As Integer = r.Int("miteniaCenterId")
        StartSession(r, centerId)
        LogCall("ClientLogin", centerId, r.Str("machine_id"), r.Str("login"))
        Return True
    End Function

    Private Function Logout(ByVal r As SoapRequest) As String
        Dim centerId As Integer = Center(r)
        SyncLock Lock
            Dim token As String = r.Cookie(SessionCookie)
            If Not IsNothing(token) Then Sessions.Remove(token)
        End SyncLock
        LogCall("Logout", centerId)
        If centerId < 0 Then Return "Not logged in."
        Return "Center " & centerId & " logged out."
    End Function

    ' Seconds until the agent's next update cycle: centerconf_CycleTimer of the center config the
    ' agent syncs (nutCenterConfig.xml), 1800 without one; 0 without a login, so the agent logs in.
    Private Function UpdateTimer(ByVal r As SoapRequest) As Integer
        Dim centerId As Integer = Center(r), sec As Integer = 0
        If centerId >= 0 Then
            sec = 1800
            Dim t As DataTable = LoadData("nutCenterConfig.xml").Tables("nutCenterConfig")
            If Not IsNothing(t) AndAlso t.Rows.Count > 0 AndAlso t.Columns.Contains("centerconf_CycleTimer") AndAlso Not IsDBNull(t.Rows(0)("centerconf_CycleTimer")) Then sec = CInt(t.Rows(0)("centerconf_CycleTimer"))
        End If
        LogCall("UpdateTimer", centerId, sec)
        Return sec
    End Function

    '-------------------------------------------------------------------
    '   Data files
    '-------------------------------------------------------------------
    Private Function LoadData(ByVal file As String) As DataSet
        Dim ds As New DataSet
        Dim p As String = Path.Combine(DataDir, Path.GetFileName(file))
        If IO.File.Exists(p) Then
            ds.ReadXml(p)
            ds.AcceptChanges()
        End If
        Return ds
    End Function

    ' Adds the table with the given (name, type) columns when the data file did not hold it.
    Private Function Shape(ByVal ds As DataSet, ByVal table As String, ByVal ParamArray cols() As Object) As DataTable
        If ds.Tables.Contains(table) Then Return ds.Tables(table)
        Dim t As DataTable = ds.Tables.Add(table)
        For i As Integer = 0 To cols.Length - 2 Step 2
            t.Columns.Add(CStr(cols(i)), CType(cols(i + 1), Type))
        Next
        Return t
    End Function

    ' SyncDS.xml: the tables the agent syncs (SyncTable) and may upload (AllowedUploadTable).
    Private Function SyncDS() As DataSet
        Dim ds As DataSet = LoadData("SyncDS.xml")
        Shape(ds, "SyncTable", "synctable_Name", GetType(String), "synctable_Prefix", GetType(String), "synctable_Delete", GetType(Byte))
        Shape(ds, "AllowedUploadTable", "utable_Name", GetType(String), "utable_Prefix", GetType(String), "utable_Select", GetType(String), "utable_B2B2C", GetType(Boolean))
        Return ds
    End Function

    Private Function UploadPrefix(ByVal table As String) As String
        For Each row As DataRow In SyncDS.Tables("AllowedUploadTable").Rows
            If String.Equals(row("utable_Name").ToString, table, StringComparison.OrdinalIgnoreCase) Then Return row("utable_Prefix").ToString
        Next
        Return Nothing
    End Function

    ' <tablename>.xml (nutCountry.xml, objAvail.xml, nutCenterConfig.xml ...): the rows of the
    ' table, and optionally a nutCenterConnect table of rows no longer connected to the center.
    Private Function SyncTableStart(ByVal r As SoapRequest) As DataSet
        Dim tablename As String = r.Str("tablename"), tsField As String = r.Str("ts_Field")
        Dim ds As DataSet = LoadData(tablename & ".xml")
        If ds.Tables.Count = 1 AndAlso ds.Tables(0).TableName <> "nutCenterConnect" Then ds.Tables(0).TableName = tablename
        Dim prefix As String = tsField
        If prefix.EndsWith("_ts") Then prefix = prefix.Substring(0, prefix.Length - 3)
        Dim t As DataTable = Shape(ds, tablename, prefix & "_UniId", GetType(Integer), prefix & "_SysActive", GetType(Boolean), tsField, GetType(Date))
        Shape(ds, "nutCenterConnect", "centerconn_table_UniId", GetType(Integer), "centerconn_SysActive", GetType(Boolean))
        LogCall("SyncTableStart", Center(r), tablename, tsField, t.Rows.Count)
        Return ds
    End Function

    ' nutUpdate.xml: the update rows; their files are in the data folder's updates/. An empty
    ' update_AgentHash/update_ProgramHash is filled with the SHA1 of the named file.
    Private Function GetUpdatesStart(ByVal r As SoapRequest) As DataSet
        Dim ds As DataSet = LoadData("nutUpdate.xml")
        Dim t As DataTable = Shape(ds, "nutUpdate", "update_UniId", GetType(Integer), "update_SysActive", GetType(Boolean), "update_Desc", GetType(String), _
            "update_AgentVersion", GetType(String), "update_AgentURL", GetType(String), "update_AgentHash", GetType(Byte()), _
            "update_ProgramVersion", GetType(String), "update_ProgramURL", GetType(String), "update_ProgramHash", GetType(Byte()), _
            "update_SQLscript", GetType(String), "update_SQLdone", GetType(Boolean), "update_ReleaseDate", GetType(Date), "update_Date", GetType(Date))
        For Each kind As String In New String() {"Agent", "Program"}
            Dim url As String = "update_" & kind & "URL", hash As String = "update_" & kind & "Hash"
            If Not t.Columns.Contains(url) Then Continue For
            If Not t.Columns.Contains(hash) Then t.Columns.Add(hash, GetType(Byte()))
            If t.Columns(hash).DataType IsNot GetType(Byte()) Then Continue For
            For Each row As DataRow In t.Rows
                Dim f As String = UpdateFilePath(row(url).ToString)
                If IsDBNull(row(hash)) AndAlso Not IsNothing(f) Then
                    row(hash) = New Security.Cryptography.SHA1Managed().ComputeHash(IO.File.ReadAllBytes(f))
                End If
            Next
        Next
        ds.AcceptChanges()
        LogCall("GetUpdatesStart", Center(r), t.Rows.Count)
        Return ds
    End Function

    ' The file under the data folder's updates/, or Nothing.
    Private Function UpdateFilePath(ByVal filename As String) As String
        If String.IsNullOrEmpty(filename) Then Return Nothing
        Dim dir As String = Path.Combine(DataDir, "updates") & Path.DirectorySeparatorChar
        Dim full As String = Path.GetFullPath(Path.Combine(dir, filename.Replace("\", "/")))
        If Not full.StartsWith(dir) OrElse Not IO.File.Exists(full) Then Return Nothing
        Return full
    End Function

    Private Function GetUpdateFile(ByVal r As SoapRequest) As Byte()
        Dim filename As String = r.Str("filename")
        Dim f As String = UpdateFilePath(filename)
        LogCall("GetUpdateFile", Center(r), filename, Not IsNothing(f))
        If IsNothing(f) Then Return Nothing
        Return IO.File.ReadAllBytes(f)
    End Function

    '-------------------------------------------------------------------
    '   Uploads: each table's rows are kept, by <prefix>_UniId, in out/uploads/<table>.xml
    '-------------------------------------------------------------------
    Private Function GetUploadedUniIds(ByVal r As SoapRequest) As DataSet
        Dim table As String = r.Str("tablename")
        Dim prefix As String = UploadPrefix(table)
        LogCall("GetUploadedUniIds", Center(r), table)
        If IsNothing(prefix) Then Return Nothing
        Dim ds As New DataSet
        Dim t As DataTable = ds.Tables.Add("nut" & table)
        t.Columns.Add(prefix & "_orig_UniId", GetType(Integer))
        SyncLock Lock
            Dim stored As DataTable = LoadUploads(table)
            If Not IsNothing(stored) AndAlso stored.Columns.Contains(prefix & "_UniId") Then
                For Each row As DataRow In stored.Rows
                    t.Rows.Add(row(prefix & "_UniId"))
                Next
            End If
        End SyncLock
        ds.AcceptChanges()
        Return ds
    End Function

    Private Function LoadUploads(ByVal table As String) As DataTable
        Dim p As String = Path.Combine(OutDir, "uploads", Path.GetFileName(table) & ".xml")
        If Not IO.File.Exists(p) Then Return Nothing
        Dim ds As New DataSet
        ds.ReadXml(p, XmlReadMode.ReadSchema)
        Return ds.Tables(table)
    End Function

    ' Returns the number of rows received, which the agent compares with what it sent.
    Private Function UploadTable(ByVal r As SoapRequest) As Integer
        Dim ds As DataSet = r.DataSetVal("ds")
        Dim count As Integer = 0
        Directory.CreateDirectory(Path.Combine(OutDir, "uploads"))
        For Each t As DataTable In ds.Tables
            SyncLock Lock
                Dim stored As DataTable = LoadUploads(t.TableName)
                If IsNothing(stored) Then
                    stored = t.Clone
                    Dim sds As New DataSet
                    sds.Tables.Add(stored)
                End If
                Dim key As String = UploadPrefix(t.TableName) & "_UniId"
                If stored.Columns.Contains(key) Then stored.PrimaryKey = New DataColumn() {stored.Columns(key)}
                For Each row As DataRow In t.Rows
                    If row.RowState = DataRowState.Deleted Then Continue For
                    If stored.PrimaryKey.Length > 0 Then
                        Dim old As DataRow = stored.Rows.Find(row(key))
                        If Not IsNothing(old) Then stored.Rows.Remove(old)
                    End If
                    stored.ImportRow(row)
                    count += 1
                Next
                stored.AcceptChanges()
                stored.DataSet.WriteXml(Path.Combine(OutDir, "uploads", Path.GetFileName(t.TableName) & ".xml"), XmlWriteMode.WriteSchema)
            End SyncLock
            LogCall("UploadTable", Center(r), t.TableName, t.Rows.Count)
        Next
        Return count
    End Function

    Private Function GenerateServices(ByVal r As SoapRequest) As Boolean
        Dim ds As DataSet = r.DataSetVal("Tables")
        Dim n As Integer = Interlocked.Increment(Seq)
        ds.WriteXml(Path.Combine(OutDir, "GenerateServices-" & n & ".xml"), XmlWriteMode.WriteSchema)
        Dim tables As New List(Of String)
        For Each t As DataTable In ds.Tables
            tables.Add(t.TableName & ":" & t.Rows.Count)
        Next
        LogCall("GenerateServices", Center(r), n, String.Join(",", tables.ToArray))
        Return True
    End Function

    ' A fresh password for the caller's center, which the control-channel peer then accepts;
    ' Nothing without a login.
    Private Function GenerateControlChannelPassword(ByVal r As SoapRequest) As Byte()
        Dim centerId As Integer = Center(r)
        LogCall("GenerateControlChannelPassword", centerId)
        If centerId < 0 Then Return Nothing
        Dim pw(15) As Byte
        Using rng As New Security.Cryptography.RNGCryptoServiceProvider
            rng.GetBytes(pw)
        End Using
        ControlPeer.SetPassword(centerId, pw)
        Return pw
    End Function

    Private Function UnsuccessfulReservationMessage(ByVal r As SoapRequest) As DataSet
        Dim addressee As String = r.Str("addressee")
        LogCall("UnsuccessfulReservationMessage", Center(r), addressee)
        Dim ds As New DataSet
        Dim t As DataTable = ds.Tables.Add("UnsuccessfulReservationMessage")
        t.Columns.Add("addressee", GetType(String))
        t.Columns.Add("received", GetType(Date))
        t.Rows.Add(addressee, Date.Now)
        ds.AcceptChanges()
        Return ds
    End Function

    ' Keeps the reservation XML as out/reservations/reservation-<n>.xml and answers its number.
    Private Function ReservationSending(ByVal r As SoapRequest) As DataSet
        Dim n As Integer = Interlocked.Increment(Seq)
        Dim trag As Integer = r.Int("trag_UniId")
        Directory.CreateDirectory(Path.Combine(OutDir, "reservations"))
        IO.File.WriteAllText(Path.Combine(OutDir, "reservations", "reservation-" & n & ".xml"), r.Str("ReservationXML"), New UTF8Encoding(False))
        LogCall("ReservationSending", Center(r), trag, "reservation-" & n & ".xml")
        Dim ds As New DataSet
        Dim t As DataTable = ds.Tables.Add("Reservation")
        t.Columns.Add("res_Number", GetType(Integer))
        t.Columns.Add("trag_UniId", GetType(Integer))
        t.Columns.Add("received", GetType(Date))
        t.Rows.Add(n, trag, Date.Now)
        ds.AcceptChanges()
        Return ds
    End Function
End Module
