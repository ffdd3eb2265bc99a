''' <summary>
''' The agent's jobs with the central server, run through the service's own code as its job
''' timer runs them, over data files written for the web-service stand-in ($TEST_WS_DATA); the
''' effect is read from the database, the program folder and what the stand-in received.
''' </summary>
Public Class MiteniaJobTests

    <Fact>
    Public Sub TrunkDownloadInsertsUpdatesDeactivatesAndDeletesRows()
        ' Sql returns the SCOPE_IDENTITY of each insert, so hr, sir and lord are the local keys
        ' that the downloaded rows then address.
        Dim hr As Integer = Sql("INSERT INTO istCountry (country_SysActive, country_Code) VALUES (1, 'HR') SELECT SCOPE_IDENTITY()")
        Dim sir As Integer = Sql("INSERT INTO istMister (mist_SysActive, mist_Name) VALUES (1, 'SIR') SELECT SCOPE_IDENTITY()")
        Dim lord As Integer = Sql("INSERT INTO istMister (mist_SysActive, mist_Name) VALUES (1, 'LORD') SELECT SCOPE_IDENTITY()")
        ' SyncDS lists the tables to sync with their column prefix; synctable_Delete is 0 for
        ' Country and 1 for Mister, and the asserts show that an inactive Country row is only
        ' deactivated while an inactive Mister row is deleted.
        WriteData("SyncDS", Table("SyncTable", "synctable_Name:String synctable_Prefix:String synctable_Delete:Byte", _
            New Object() {"Country", "country", 0}, New Object() {"Mister", "mist", 1}))
        ' hr comes back inactive, and key 1000, not yet present locally, arrives as a new active
        ' row.
        WriteData("nutCountry", Table("nutCountry", "country_UniId:Int32 country_SysActive:Boolean country_Code:String country_ts:DateTime", _
            New Object() {hr, False, "HR", Date.Now}, New Object() {1000, True, "AT", Date.Now}))
        ' sir comes back renamed, lord inactive, and 1000 as a new row: three rows in all.
        WriteData("nutMister", Table("nutMister", "mist_UniId:Int32 mist_SysActive:Boolean mist_Name:String mist_ts:DateTime", _
            New Object() {sir, True, "SIR.", Date.Now}, New Object() {lord, False, "LORD", Date.Now}, New Object() {1000, True, "DR", Date.Now}))
        Using fixture As New ServiceFixture()
            Assert.True(Mitenia(fixture).SyncAllTrunkTables(""))
        End Using
        Assert.False(CBool(Sql("SELECT country_SysActive FROM istCountry WHERE country_UniId = " & hr)))
        ' Row 1000 is found under its downloaded key, so an insert keeps the central UniId and
        ' does not take a new identity.
        Assert.Equal("AT", CStr(Sql("SELECT country_Code FROM istCountry WHERE country_UniId = 1000")))
        Assert.Equal("SIR.", CStr(Sql("SELECT mist_Name FROM istMister WHERE mist_UniId = " & sir)))
        ' With synctable_Delete = 1 the inactive row is removed outright: the count is 0, not a
        ' row with SysActive 0.
        Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM istMister WHERE mist_UniId = " & lord)))
        Assert.Equal("DR", CStr(Sql("SELECT mist_Name FROM istMister WHERE mist_UniId = 1000")))
        ' calls.log is tab-separated; the last field matches the row count sent, 3 Mister rows
        ' here and 1 objAvail row in the merge test.
        Assert.Contains(Calls(), Function(l) l.Contains("SyncTableEnd" & vbTab & "1" & vbTab & "nutMister" & vbTab & "True" & vbTab & "3"))
    End Sub

    <Fact>
    Public Sub AFailedTableSyncFailsTheJobAndIsReported()
        WriteData("SyncDS", Table("SyncTable", "synctable_Name:String synctable_Prefix:String synctable_Delete:Byte", New Object() {"Planet", "planet", 0}))
        WriteData("nutPlanet", Table("nutPlanet", "planet_UniId:Int32 planet_SysActive:Boolean planet_Name:String", New Object() {1, True, "Mars"}))
        Using fixture As New ServiceFixture()
            ' One failing table turns the whole SyncAllTrunkTables result False, and the failure
            ' is still reported as a SyncTableEnd with False.
            Assert.False(Mitenia(fixture).SyncAllTrunkTables(""))
        End Using
        Assert.Contains(Calls(), Function(l) l.Contains("SyncTableEnd" & vbTab & "1" & vbTab & "nutPlanet" & vbTab & "False"))
    End Sub

    <Fact>
    Public Sub ObjAvailMergeStoresTheContactsUnderTheLocalTableName()
        ' The downloaded row points at nutClient, the central table name.
        WriteData("objAvail", Table("objAvail", "avail_UniId:Int32 avail_SysActive:Boolean avail_ForeignTable:String avail_ForeignId:Int32 avail_Group:Int32 avail_Type:Int32 avail_Value:String avail_Default:Boolean avail_ts:DateTime", _
            New Object() {7, True, "nutClient", 1, 1, 2, "+36 1 555 0101", True, Date.Now}))
        Using fixture As New ServiceFixture()
            Assert.True(Mitenia(fixture).GetObjAvail())
        End Using
        ' The merge stores the row under the local name istClient, so the foreign table name is
        ' mapped from central to local.
        Assert.Equal("istClient", CStr(Sql("SELECT avail_ForeignTable FROM objAvail WHERE avail_Value = '+36 1 555 0101'")))
        Assert.Contains(Calls(), Function(l) l.Contains("SyncTableEnd" & vbTab & "1" & vbTab & "objAvail" & vbTab & "True" & vbTab & "1"))
    End Sub

    <Fact>
    Public Sub UpdateDownloadChecksTheFilesRunsTheScriptStartsTheAgentSetupAndRemovesAWithdrawnUpdate()
        ' TEST_WORK falls back to the temp folder; updDir becomes the centre's update folder
        ' through the UPDATE below.
        Dim updDir As String = IO.Path.Combine(TestEnv.Setting("TEST_WORK", IO.Path.GetTempPath()), "updates")
        IO.Directory.CreateDirectory(updDir)
        IO.Directory.CreateDirectory(IO.Path.Combine(DataDir, "updates"))
        ' The agent's setup program: the browser stand-in, which leaves a line in its log when started.
        IO.File.Copy(IO.Path.Combine(TestEnv.RepoRoot, "bin", "iexplore", "iexplore.exe"), IO.Path.Combine(DataDir, "updates", "IserverSetup.exe"), True)
        ' The started setup writes its iexplore.log into updDir, where the loop further down waits
        ' for it.
        Environment.SetEnvironmentVariable("IEXPLORE_LOG_DIR", updDir)
        IO.File.WriteAllText(IO.Path.Combine(DataDir, "updates", "client-2.0.rar"), "client 2.0")
        Sql("UPDATE istCenter SET center_UpdateDir = @p0", updDir)
        ' One update: the agent's setup, a client package and an SQL script; the hashes empty for the
        ' stand-in to fill in with the files' SHA1.
        Dim update As Func(Of Boolean, Object, DataTable) = Function(active, agentHash) Table("nutUpdate", "update_UniId:Int32 update_SysActive:Boolean update_Desc:String update_AgentVersion:String update_AgentURL:String update_AgentHash:Byte[] update_ProgramVersion:String update_ProgramURL:String update_ProgramHash:Byte[] update_SQLscript:String update_SQLdone:Boolean update_ReleaseDate:DateTime", _
            New Object() {500, active, "v2.0", "2.0.0.0", "IserverSetup.exe", agentHash, "2.0", "client-2.0.rar", DBNull.Value, "INSERT INTO istLanguage (lang_SysActive, lang_Name) VALUES (1, N'Español')" & vbCrLf & "GO", False, Date.Now.AddDays(-1)})
        Using fixture As New ServiceFixture()
            Dim agent As IserverService.MiteniaController = Mitenia(fixture)
            ' The setup program is expected beside the service's executable (its ExecutingPath
            ' field); the Finally deletes it.
            Dim agentFile As String = IO.Path.Combine(CStr(fixture.Field("ExecutingPath")), "IserverSetup.exe")
            Try
                ' First pass: the hash is left empty, but updates are denied in
                ' istSessionSettings, so GetUpdates returns False.
                WriteData("nutUpdate", update(True, DBNull.Value))
                Sql("UPDATE istSessionSettings SET sessionsettings_DenyUpdate = 1")
                Assert.False(agent.GetUpdates())
                Sql("UPDATE istSessionSettings SET sessionsettings_DenyUpdate = 0")
                ' Second pass: with this hash in the row the file check fails, so GetUpdates
                ' returns False, no setup is copied and no local row 500 is stored.
                WriteData("nutUpdate", update(True, New Byte(19) {}))
                Assert.False(agent.GetUpdates())
                Assert.False(IO.File.Exists(agentFile))
                Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM istUpdate WHERE update_UniId = 500")))

                ' Third pass, hash empty again: the setup lands beside the service, the package is
                ' copied to updDir and the update row is stored locally.
                WriteData("nutUpdate", update(True, DBNull.Value))
                Assert.True(agent.GetUpdates())
                Assert.True(IO.File.Exists(agentFile))
                Assert.Equal("client 2.0", IO.File.ReadAllText(IO.Path.Combine(updDir, "client-2.0.rar")))
                Assert.Equal("2.0.0.0", CStr(Sql("SELECT update_AgentVersion FROM istUpdate WHERE update_UniId = 500")))

                ' One JobTimer tick runs the queued work: the script's INSERT runs once despite
                ' its GO line, update_SQLdone is set and the setup is started.
                fixture.Invoke("JobTimer_Elapsed", Nothing, Nothing)
                ' The timer is switched off right away so it does not keep running jobs in the
                ' background during the asserts.
                CType(fixture.Field("JobTimer"), Timers.Timer).Enabled = False
                Assert.Equal(1, CInt(Sql("SELECT COUNT(*) FROM istLanguage WHERE lang_Name = N'Español'")))
                Assert.True(CBool(Sql("SELECT update_SQLdone FROM istUpdate WHERE update_UniId = 500")))
                ' The setup runs as a separate process, so its log can appear late: polled up to
                ' 100 times at 100 ms, about 10 s.
                For i As Integer = 1 To 100
                    If IO.File.Exists(IO.Path.Combine(updDir, "iexplore.log")) Then Exit For
                    Threading.Thread.Sleep(100)
                Next
                Assert.True(IO.File.Exists(IO.Path.Combine(updDir, "iexplore.log")))

                ' Fourth pass: the same update now arriving inactive withdraws it, removing the
                ' package from updDir and the local update row.
                WriteData("nutUpdate", update(False, DBNull.Value))
                Assert.True(agent.GetUpdates())
                Assert.False(IO.File.Exists(IO.Path.Combine(updDir, "client-2.0.rar")))
                Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM istUpdate WHERE update_UniId = 500")))
            Finally
                ' The cleanup runs even on failure, so later tests start without the setup file,
                ' the log variable or a centre update folder.
                IO.File.Delete(agentFile)
                Environment.SetEnvironmentVariable("IEXPLORE_LOG_DIR", Nothing)
                Sql("UPDATE istCenter SET center_UpdateDir = ''")
            End Try
        End Using
        ' calls.log outlives the fixture, so the logged events can still be checked after the
        ' service is disposed.
        Assert.Contains(Calls(), Function(l) l.Contains("LogEvent" & vbTab & "1" & vbTab & "131"))
        Assert.Contains(Calls(), Function(l) l.Contains("LogEvent" & vbTab & "1" & vbTab & "44" & vbTab & "IserverSetup.exe"))
    End Sub

    <Fact>
    Public Sub CenterConfigSyncSetsTheUpdateCycleAndTheUpdateTimerQueuesTheDefaultJobs()
        ' One CenterConfig row is synced: CycleTimer 120 and CycleUpdate on.
        WriteData("SyncDS", Table("SyncTable", "synctable_Name:String synctable_Prefix:String synctable_Delete:Byte", New Object() {"CenterConfig", "centerconf", 0}))
        WriteData("nutCenterConfig", Table("nutCenterConfig", "centerconf_UniId:Int32 centerconf_SysActive:Boolean centerconf_CycleTimer:Int32 centerconf_CycleUpdate:Boolean centerconf_ts:DateTime", _
            New Object() {1, True, 120, True, Date.Now}))
        Try
            Using fixture As New ServiceFixture()
                Assert.True(Mitenia(fixture).SyncCenterConfig())
                ' UpdateCenterConfig applies the synced row, and CycleTimer is taken as seconds:
                ' 120 * 1000 = 120000 ms on UpdateTimer.
                Assert.True(fixture.Invoke("UpdateCenterConfig"))
                Assert.Equal(120000.0, CType(fixture.Field("UpdateTimer"), Timers.Timer).Interval)

                ' The queue is emptied first, so only the jobs queued by the UpdateTimer tick are
                ' compared.
                TakeJobs(fixture)
                ' The tick runs with JobTimer enabled, then both timers are switched off so no
                ' real tick changes the queue before TakeJobs reads it.
                CType(fixture.Field("JobTimer"), Timers.Timer).Enabled = True
                fixture.Invoke("UpdateTimer_Elapsed", Nothing, Nothing)
                CType(fixture.Field("JobTimer"), Timers.Timer).Enabled = False
                CType(fixture.Field("UpdateTimer"), Timers.Timer).Enabled = False
                Assert.Contains(Calls(), Function(l) l.Contains("LogEvent" & vbTab & "1" & vbTab & "43" & vbTab & "I'm alive!"))
                ' The update cycle queues seven jobs in this order; only MergeRecords carries a
                ' message, objAvail.
                Assert.Equal(New String() {"UpdateTimer:", "TrunkDataDownload:", "UpdateDownload:", "MergeRecords:objAvail", "TableUpload:", "LastAgentCycleUpdate:", "SyncCenterConfig:"}, TakeJobs(fixture))
            End Using
        Finally
            ' The config row is restored so other fixtures start with the update cycle off and a
            ' 300 s cycle.
            Sql("UPDATE istCenterConfig SET centerconf_CycleUpdate = 0, centerconf_CycleTimer = 300")
        End Try
    End Sub

    <Fact>
    Public Sub TableUploadSendsTheChangedRowsAndRecordsTheSuccess()
        ' The changed row to upload, status 2 for mailbox 77; its identity is looked up later in
        ' the uploaded XML.
        Dim stat As Integer = Sql("INSERT INTO istXmlMailboxStatus (xmlmailstat_SysActive, xmlmailstat_xmlmail_UniId, xmlmailstat_Status) VALUES (1, 77, 2) SELECT SCOPE_IDENTITY()")
        ' AllowedUploadTable gives the table, its prefix and the column list selected for upload.
        WriteData("SyncDS", Table("AllowedUploadTable", "utable_Name:String utable_Prefix:String utable_Select:String utable_B2B2C:Boolean", _
            New Object() {"XmlMailboxStatus", "xmlmailstat", "xmlmailstat_UniId, xmlmailstat_SysActive, xmlmailstat_xmlmail_UniId, xmlmailstat_Status", False}))
        Using fixture As New ServiceFixture()
            Assert.True(Mitenia(fixture).UploadAllAllowedTable())
            ' A successful upload is recorded in istMiteniaSynchronize under the local table name.
            Assert.True(CBool(Sql("SELECT misync_LastResult FROM istMiteniaSynchronize WHERE misync_Table = 'istXmlMailboxStatus'")))
            ' Nothing changed since the last successful upload, so nothing is sent again.
            Assert.True(Mitenia(fixture).UploadAllAllowedTable())
        End Using
        ' Assert.Single over the whole log shows that only one UploadTable call happened across
        ' both runs.
        Assert.Single(Calls(), Function(l) l.Contains(vbTab & "UploadTable" & vbTab))
        Dim uploaded As New DataSet
        ' The uploaded file must hold the inserted row with its mailbox id 77.
        uploaded.ReadXml(IO.Path.Combine(TestEnv.WebServiceOut, "uploads", "XmlMailboxStatus.xml"))
        Assert.Single(uploaded.Tables("XmlMailboxStatus").Select("xmlmailstat_UniId = " & stat & " AND xmlmailstat_xmlmail_UniId = 77"))
        ' After the upload, a GenerateServices call names the uploaded table followed by ':'.
        Assert.Contains(Calls(), Function(l) l.Contains("GenerateServices") AndAlso l.Contains("XmlMailboxStatus:"))
    End Sub

    <Fact>
    Public Sub ANotifyPushedOverTheControlChannelQueuesItsJobWithItsMessage()
        Using fixture As New ServiceFixture()
            ' The control-channel timer handler is run once by hand; the timer is then disabled so
            ' no further tick interferes.
            fixture.Invoke("ControlChannelTimer_Elapsed", Nothing, Nothing)
            CType(fixture.Field("ControlChannelTimer"), Timers.Timer).Enabled = False
            TakeJobs(fixture)
            Using web As New Net.WebClient()
                ' A notify of type 9 with msg XmlMailboxStatus for centre 1 must end up as a
                ' TableUpload job carrying that msg.
                Assert.Contains("sent to", web.DownloadString("http://127.0.0.1:18080/control/notify?type=9&msg=XmlMailboxStatus&center=1"))
            End Using
            ' The push arrives on another thread, so calls.log is polled up to 50 times at 100 ms
            ' for the service's ACK of type 9 before the queue is read.
            For i As Integer = 1 To 50
                If Calls().Any(Function(l) l.Contains("ControlChannel ACK 9")) Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Assert.Equal(New String() {"TableUpload:XmlMailboxStatus"}, TakeJobs(fixture))
        End Using
    End Sub

    <Fact>
    Public Sub CustomCommandsFromTheManagerQueueTheirJobs()
        Using fixture As New ServiceFixture()
            TakeJobs(fixture)
            For Each cmd As Integer In New Integer() {128, 129, 130, 131, 132}
                ' Each code goes through OnCustomCommand as a service control request would; 128
                ' to 131 each queue one job, in the order sent.
                fixture.Invoke("OnCustomCommand", cmd)
            Next
            ' Insurance sending (132) is switched off for the centre, so it queues nothing.
            Assert.Equal(New String() {"TrunkDataDownload:", "MergeRecords:objAvail", "TableUpload:", "UpdateDownload:"}, TakeJobs(fixture))
        End Using
    End Sub

    <Fact>
    Public Sub AgentLastRunIsRecorded()
        Using fixture As New ServiceFixture()
            ' Emptying istCenterAgent first makes the count below depend only on the two calls.
            Sql("DELETE FROM istCenterAgent")
            Assert.True(fixture.Invoke("UpdateAgantLastRun"))
            ' The second call updates the row made by the first and adds none, so exactly one
            ' recent row remains.
            Assert.True(fixture.Invoke("UpdateAgantLastRun"))
        End Using
        Assert.Equal(1, CInt(Sql("SELECT COUNT(*) FROM istCenterAgent WHERE centerAgent_LastagentCycle > DATEADD(minute, -1, GETDATE())")))
    End Sub

    ' The data folder of the web-service stand-in.
    Private Shared ReadOnly Property DataDir() As String
        Get
            ' TEST_WS_DATA overrides the folder, otherwise ws-data under the temp path; WriteData
            ' writes its files here.
            Return TestEnv.Setting("TEST_WS_DATA", IO.Path.Combine(IO.Path.GetTempPath(), "ws-data"))
        End Get
    End Property

    Private Shared Function Mitenia(ByVal fixture As ServiceFixture) As IserverService.MiteniaController
        ' Reads the service's Mitenia field; the conversion to MiteniaController is implicit.
        Return fixture.Field("Mitenia")
    End Function

    ' Empties the service's job queue; "type:message" of each job it held.
    Private Shared Function TakeJobs(ByVal fixture As ServiceFixture) As String()
        Dim jobber As IserverService.JobControl = fixture.Field("jobber")
        Dim jobs As New List(Of String)
        Dim j As IserverService.Job = jobber.Dequeue()
        ' Dequeue returns Nothing once the queue is empty, which ends the loop; a job with an
        ' empty message yields a trailing colon, as in "TableUpload:".
        Do Until IsNothing(j)
            jobs.Add(j.type.ToString & ":" & j.message)
            j = jobber.Dequeue()
        Loop
        Return jobs.ToArray()
    End Function

    ' A table of "name:Type" columns (System types) and rows.
    Private Shared Function Table(ByVal name As String, ByVal columns As String, ByVal ParamArray rows As Object()()) As DataTable
        Dim t As New DataTable(name)
        For Each c As String In columns.Split(" "c)
            ' Each spec splits at ':' into a name and a type looked up as System.<Type>, so
            ' "Byte[]" gives the byte array type.
            t.Columns.Add(c.Split(":"c)(0), Type.GetType("System." & c.Split(":"c)(1)))
        Next
        For Each r As Object() In rows
            ' Rows.Add takes the array as values in column order, so each row lists its values in
            ' the order of the spec.
            t.Rows.Add(r)
        Next
        Return t
    End Function

    Private Shared Sub WriteData(ByVal file As String, ByVal t As DataTable)
        Dim ds As New DataSet("Data")
        ds.Tables.Add(t)
        ' The schema is written inline so the reader gets the column types back; writing the same
        ' name again overwrites the file, as the update test does between passes.
        ds.WriteXml(IO.Path.Combine(DataDir, file & ".xml"), XmlWriteMode.WriteSchema)
    End Sub

    Private Shared Function Calls() As String()
        ' The whole log is read again on each call, so the polling loops see lines appended
        ' meanwhile.
        Return IO.File.ReadAllLines(IO.Path.Combine(TestEnv.WebServiceOut, "calls.log"))
    End Function

    Private Shared Function LogEntries() As IEnumerable(Of String)
        ' Gives the message text of every entry in the IserverLog event log.
        Return New EventLog("IserverLog").Entries.Cast(Of EventLogEntry)().Select(Function(e) e.Message)
    End Function

End Class
