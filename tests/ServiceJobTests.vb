''' <summary>
''' The agent's insurance sending, MNB exchange-rate and Colombus import jobs, run as its job timer
''' runs them, over the stand-ins and on rows each test inserts. The centre settings a job reads are
''' set before the service starts (it reads them in OnStart) and switched off again afterwards.
''' </summary>
Public Class ServiceJobTests

    Private Shared Function LogCount(ByVal start As String) As Integer
        ' The IserverLog event log keeps entries from earlier runs, so tests compare counts taken
        ' before and after a call rather than absolute numbers.
        Return New EventLog("IserverLog").Entries.Cast(Of EventLogEntry)().Count(Function(e) e.Message.StartsWith(start))
    End Function

    ''' <summary>Takes the next job of the service's queue, as its job timer does.</summary>
    Private Shared Function NextJob(ByVal fixture As ServiceFixture) As Enums.MiteniaNotifyMessageType
        ' jobber is reached by reflection. The fixture stops the timers, so a job queued by
        ' OnStart or by an elapsed handler stays queued until taken here. Dequeue removes it, so
        ' the next call sees the next job.
        Return CType(fixture.Field("jobber"), IserverService.JobControl).Dequeue().type
    End Function

    Private Shared Function Policy(ByVal number As String, ByVal product As Integer, ByVal storno As Boolean, ByVal price As Decimal, ByVal from As Date, ByVal geo As Boolean, ByVal ParamArray people()() As Object) As Integer
        ' ins_Date is the database's today, and the cover runs from from to from + 9 days. The geo
        ' dates (from + 1 to from + 8) are set only when geo is True, else NULL; CObj gives both
        ' If branches the type Object. PriceBase is |price| - 2500: 12500 gives 10000 and -8000
        ' gives 5500, as in the expected lines. Every policy belongs to office 7301.
        Dim ins As Integer = Insert("istInsurancePolicy", "ins_SysActive, ins_Date, ins_DateFrom, ins_DateTo, ins_GeoDateFrom, ins_GeoDateTo, ins_insprod_UniId, ins_Number, ins_office_TechId, ins_PaybackNumber, ins_Price, ins_PriceBase, ins_Storno", _
            True, CDate(Sql("SELECT GETDATE()")).Date, from, from.AddDays(9), If(geo, CObj(from.AddDays(1)), DBNull.Value), If(geo, CObj(from.AddDays(8)), DBNull.Value), product, number, 7301, "", price, Math.Abs(price) - 2500D, storno)
        ' Each person is six values in column order: name, birth date, post code, city, address,
        ' passport number.
        For Each p As Object() In people
            Insert("istInsuranceDetail", "insdet_ins_UniId, insdet_Name, insdet_DateOfBirth, insdet_PostCode, insdet_City, insdet_Address, insdet_PassportNumber", ins, p(0), p(1), p(2), p(3), p(4), p(5))
        Next
        Return ins
    End Function

    ''' <summary>The attachment of a stored mail whose file name starts with prefix: its name and its bytes.</summary>
    Private Shared Function Attachment(ByVal eml As String, ByVal prefix As String) As KeyValuePair(Of String, Byte())
        ' The name may be quoted. The lazy skip runs to the first blank line, which ends the
        ' part's headers, and the body is taken as base64 characters plus line breaks, which
        ' FromBase64String ignores. prefix enters the pattern unescaped, so it must hold no regex
        ' metacharacters. With no match, both groups are empty and the result is an empty name
        ' with no bytes.
        Dim m As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(eml, "name=""?(" & prefix & "[^""\r\n;]*)""?[\s\S]*?\r?\n\r?\n([A-Za-z0-9+/=\r\n]+)")
        Return New KeyValuePair(Of String, Byte())(m.Groups(1).Value, Convert.FromBase64String(m.Groups(2).Value))
    End Function

    <Fact>
    Public Sub InsuranceSendingMailsEachInsurersPoliciesOnceADay()
        ' Removing both insurers' job rows clears any last-run day from earlier runs, so the first
        ' send of the day is allowed.
        Sql("DELETE FROM istAgentJob WHERE job_Code IN (@p0, @p1)", "SND_ATLAS", "SND_EUROMO")
        ' Office 7301 is the office Policy gives every policy. Its name, address and the AT77 and
        ' EU88 codes appear in both attachments.
        Insert("istOffice", "office_TechId, office_SysActive, office_Name, office_PostCode, office_City, office_Address, office_AtlasCode, office_EuromondialCode", 7301, True, "Teszt Iroda", "1052", "Budapest", "Vaci utca 5", "AT77", "EU88")
        ' The two products have different insurer ids; ATL1 appears in the text file and the
        ' second product's name in the sheet.
        Dim atlas As Integer = Insert("istInsuranceProduct", "insprod_SysActive, insprod_insco_TechId, insprod_DeliveryCode, insprod_Name", True, 9, "ATL1", "Atlas Standard")
        Dim euro As Integer = Insert("istInsuranceProduct", "insprod_SysActive, insprod_insco_TechId, insprod_DeliveryCode, insprod_Name", True, 11, "EUR1", "Euromondial Alap")
        Dim two As Integer = Policy("A-1001", atlas, False, 12500D, New Date(2030, 7, 1), True, _
            New Object() {"Kovacs Janos", New Date(1980, 3, 15), "1111", "Budapest", "Fo utca 1", "AB123456"}, _
            New Object() {"Kovacs Anna", New Date(1982, 5, 20), "1111", "Budapest", "Fo utca 1", "AB654321"})
        ' A 2500 addition is put on A-1001. On its first passenger's line, the 12500 price shows
        ' as base 10000 plus addition 2500, while the second passenger's line has zeros.
        Insert("istInsuranceAdditionDetail", "insadddet_ins_UniId, insadddet_insadd_UniId, insadddet_Price", two, Insert("istInsuranceAddition", "insadd_Child, insadd_Eu, insadd_Junior", False, True, False), 2500D)
        ' A storno policy with a negative price: its line has S instead of O, today as an extra
        ' date, -8000 twice, and null for the missing geo dates.
        Policy("A-1002", atlas, True, -8000D, New Date(2030, 8, 1), False, New Object() {"Nagy Peter", New Date(1975, 1, 2), "6720", "Szeged", "Kossuth ter 2", "CD111222"})
        Policy("E-2001", euro, False, 9900D, New Date(2030, 9, 1), False, New Object() {"Szabo Eva", New Date(1990, 11, 30), "9021", "Gyor", "Baross ut 3", "EF333444"})
        ' The setting is made before the fixture starts because OnStart reads it, and Finally
        ' resets it so later tests start without it.
        Sql("UPDATE istCenter SET center_InsuranceSending = @p0", True)
        Try
            Using fixture As New ServiceFixture()
                ' The insurance job is the first job OnStart queued.
                Assert.Equal(Enums.MiteniaNotifyMessageType.InsuranceSending, NextJob(fixture))
                ' Today comes from the database clock, the same clock Policy used, and is
                ' formatted like the dates in the file.
                Dim today As String = CDate(Sql("SELECT GETDATE()")).ToString("yyyy.MM.dd")
                Assert.True(CBool(fixture.Invoke("SendInsurance")))
                ' Mails are picked by an envelope recipient equal to the address in the active
                ' centre's setting column. The folder is read afresh on each call, so later calls
                ' see new mails too.
                Dim mails As Func(Of String, String()) = Function(setting) IO.Directory.GetFiles(TestEnv.MailDir, "*.eml").Select(Function(f) IO.File.ReadAllText(f)).Where(Function(t) t.Contains("X-Envelope-To: " & CStr(Sql("SELECT " & setting & " FROM istCenter WHERE center_SysActive = 1")))).ToArray()
                Dim atlasMail As String = Assert.Single(mails("center_AtlasEmail"))
                Dim file As KeyValuePair(Of String, Byte()) = Attachment(atlasMail, "patl")
                ' The file name is patl, today's date without dots, an underscore, six digits and
                ' .txt.
                Assert.Matches("^patl" & today.Replace(".", "") & "_[0-9]{6}\.txt$", file.Key)
                ' Read as text of this machine's code page, as the file was written (under Mono: UTF-8, with a byte-order mark).
                Dim lines() As String = New IO.StreamReader(New IO.MemoryStream(file.Value), Text.Encoding.Default).ReadToEnd().Split(New String() {vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                Dim office As String = "AT77|Teszt Iroda|1052 Budapest, Vaci utca 5|" & today
                Assert.Equal(New String() { _
                    "A-1001|O|ATL1|2030.07.01|2030.07.10|2|Kovacs|Janos|1980.03.15|1111|Budapest|Fo utca 1|AB123456|10000|0|2500|12500|" & office & "|null|0|2030.07.02|2030.07.09|0|0", _
                    "A-1001|O|ATL1|2030.07.01|2030.07.10|2|Kovacs|Anna|1982.05.20|1111|Budapest|Fo utca 1|AB654321|0|0|0|0|" & office & "|null|0|2030.07.02|2030.07.09|0|0", _
                    "A-1002|S|ATL1|2030.08.01|2030.08.10|1|Nagy|Peter|1975.01.02|6720|Szeged|Kossuth ter 2|CD111222|5500|0|0|-8000|" & office & "|" & today & "|-8000|null|null|0|0"}, lines)
                ' Every line has 27 fields, even where fields are empty.
                Assert.All(lines, Sub(l) Assert.Equal(27, l.Split("|"c).Length))

                Dim sheet As KeyValuePair(Of String, Byte()) = Attachment(Assert.Single(mails("center_EuromondialEmail")), "peur")
                Assert.Matches("^peur[0-9]{8}_[0-9]{6}\.xls$", sheet.Key)
                Dim book As New Xml.XmlDocument()
                book.Load(New IO.MemoryStream(sheet.Value))
                Dim ns As New Xml.XmlNamespaceManager(book.NameTable)
                ns.AddNamespace("ss", "urn:schemas-microsoft-com:office:spreadsheet")
                ' The sheet is XML in the Office spreadsheet namespace, loaded from the attachment
                ' bytes.
                Assert.Equal("kötvények", book.SelectSingleNode("//ss:Worksheet/@ss:Name", ns).Value)
                Dim rows As Xml.XmlNodeList = book.SelectNodes("//ss:Row", ns)
                ' One header row and one row for the single policy of the second insurer.
                Assert.Equal(2, rows.Count)
                Dim cells() As String = rows(1).SelectNodes("ss:Cell/ss:Data", ns).Cast(Of Xml.XmlNode).Select(Function(c) c.InnerText).ToArray()
                ' The price is formatted with the current culture, so the expected text uses the
                ' machine's decimal separator.
                Assert.Equal(New String() {"E-2001", "Szabo Eva", "9021 Gyor Baross ut 3", "Euromondial Alap", 9900.0D.ToString("0.00"), "EU88"}, New String() {cells(0), cells(1), cells(3), cells(6), cells(7), cells(9)})
                ' The recorded last-run day is what makes the second call refuse.
                Assert.Equal(today, CDate(Sql("SELECT job_LastRun FROM istAgentJob WHERE job_Code = @p0", "SND_ATLAS")).ToString("yyyy.MM.dd"))

                ' The same day again: both insurers refuse, nothing more is sent.
                Dim denied As Integer = LogCount("Insurance delivery denied")
                fixture.Invoke("SendInsurance")
                ' Each of the two insurers logs one refusal.
                Assert.Equal(denied + 2, LogCount("Insurance delivery denied"))
                ' There is still one mail per insurer, from the first call.
                Assert.Equal(2, mails("center_AtlasEmail").Length + mails("center_EuromondialEmail").Length)
            End Using
        Finally
            Sql("UPDATE istCenter SET center_InsuranceSending = @p0", False)
        End Try
    End Sub

    <Fact>
    Public Sub TheUpdateTimerLeavesTheJobTimerOffWhileASlowJobRuns()
        ' An MNB service that answers only when the test lets it, so the download job runs long.
        Dim mnb As New Net.HttpListener
        ' A local listener stands in for the MNB service; the old URL is kept so Finally can
        ' restore it.
        mnb.Prefixes.Add("http://127.0.0.1:18099/")
        mnb.Start()
        Dim url As Object = Sql("SELECT center_MNBUrl FROM istCenter WHERE center_SysActive = 1")
        Sql("UPDATE istCenter SET center_MNBUrl = @p0 WHERE center_SysActive = 1", "http://127.0.0.1:18099/arfolyamok.asmx")
        Try
            Using fixture As New ServiceFixture()
                Dim jobTimer As Timers.Timer = CType(fixture.Field("JobTimer"), Timers.Timer)
                CType(fixture.Field("jobber"), IserverService.JobControl).SubmitJob(Enums.MiteniaNotifyMessageType.MNBDownload)
                ' Accepting starts before the job runs, and the request is left unanswered, which
                ' holds the job inside its download.
                Dim asked As IAsyncResult = mnb.BeginGetContext(Nothing, Nothing)
                ' The job timer's handler runs on a pool thread with no sender or event args, as
                ' if its timer had fired.
                Dim job As Threading.Tasks.Task = Threading.Tasks.Task.Run(Sub() fixture.Invoke("JobTimer_Elapsed", Nothing, Nothing))
                ' Once the request has arrived, the job is running; 30 seconds bounds the wait if
                ' it never calls.
                Assert.True(asked.AsyncWaitHandle.WaitOne(30000), "the job did not call the MNB service")
                ' The update timer fires while the job is still blocked, and the job timer's state
                ' is read right after.
                fixture.Invoke("UpdateTimer_Elapsed", Nothing, Nothing)
                Dim enabled As Boolean = jobTimer.Enabled
                Dim request As Net.HttpListenerContext = mnb.EndGetContext(asked)
                ' A 500 answer lets the blocked job finish, and the test then waits for it.
                request.Response.StatusCode = 500
                request.Response.Close()
                job.Wait()
                ' Both timers are switched off again, whatever state the handlers left them in, so
                ' neither fires after the test. The assertion comes last so the listener is
                ' answered and the job ends even when the check fails.
                jobTimer.Enabled = False
                CType(fixture.Field("UpdateTimer"), Timers.Timer).Enabled = False
                Assert.False(enabled)
            End Using
        Finally
            Sql("UPDATE istCenter SET center_MNBUrl = @p0 WHERE center_SysActive = 1", url)
            mnb.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub MnbDownloadStoresTheNewRatesOnlyOnce()
        IO.File.WriteAllLines(IO.Path.Combine(Environment.GetEnvironmentVariable("TEST_WS_DATA"), "mnb-rates.txt"), New String() {"2024-01-15;EUR;1;385,12", "2024-01-15;USD;1;352,5"})
        ' The rate is per one unit, from active rows only: 385,12 for an amount of 1 EUR gives
        ' 385.12.
        Dim rate As Func(Of String, Object) = Function(curr) Sql("SELECT currrate_Rate / currrate_Amount FROM istCurrencyRate, istCurrency WHERE currrate_curr_UniId = curr_UniId AND currrate_SysActive = 1 AND curr_Name = @p0", curr)
        Using fixture As New ServiceFixture()
            ' The MNB timer only queues the download; the test takes the job and runs it.
            fixture.Invoke("MnbTimer_Elapsed", Nothing, Nothing)
            Assert.Equal(Enums.MiteniaNotifyMessageType.MNBDownload, NextJob(fixture))
            fixture.Invoke("MnbDownload")
            Assert.Equal(385.12D, CDec(rate("EUR")))
            Assert.Equal(352.5D, CDec(rate("USD")))
            ' The row and log counts are taken before the second download, which must find nothing
            ' newer and add no row.
            Dim rows As Object = Sql("SELECT COUNT(*) FROM istCurrencyRate")
            Dim none As Integer = LogCount("No new update available")
            fixture.Invoke("MnbDownload")
            Assert.Equal(none + 1, LogCount("No new update available"))
            Assert.Equal(rows, Sql("SELECT COUNT(*) FROM istCurrencyRate"))
        End Using
    End Sub

    <Fact>
    Public Sub ColombusImportTakesTheDroppedFile()
        ' A fresh folder under TEST_WORK, or under the temp folder when that is unset, keeps each
        ' run apart.
        Dim folder As String = IO.Path.Combine(TestEnv.Setting("TEST_WORK", IO.Path.GetTempPath()), "colombus-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        IO.File.WriteAllText(IO.Path.Combine(folder, "foglalas1.txt"), "PNR ABC123")
        ' The settings are made before the fixture starts so OnStart reads them; Finally turns the
        ' import off again.
        Sql("UPDATE istCenter SET center_Colombus = @p0, center_ColombusFolder = @p1", True, folder)
        Try
            Using fixture As New ServiceFixture()
                fixture.Invoke("ColombusTimer_Elapsed", Nothing, Nothing)
                Assert.Equal(Enums.MiteniaNotifyMessageType.NewColombusAvailable, NextJob(fixture))
                ' The import returns True and moves the file into an imported subfolder. GetFiles
                ' lists no folders, so the source folder counts as empty, and the moved file keeps
                ' its content.
                Assert.True(CBool(fixture.Invoke("ImportColombus")))
                Assert.Empty(IO.Directory.GetFiles(folder))
                Assert.Equal("PNR ABC123", IO.File.ReadAllText(IO.Path.Combine(folder, "imported", "foglalas1.txt")))
                ' Exactly one log entry with the Colombus prefix names the imported file.
                Assert.Equal(1, New EventLog("IserverLog").Entries.Cast(Of EventLogEntry)().Count(Function(e) e.Message.StartsWith("Colombus: ") AndAlso e.Message.Contains("foglalas1.txt")))
            End Using
        Finally
            Sql("UPDATE istCenter SET center_Colombus = @p0, center_ColombusFolder = @p1", False, "")
        End Try
    End Sub

End Class
