''' <summary>
''' 001's utilities that need no database: position numbers, XML signatures, the Excel export,
''' the configuration files, the file download and the date and number helpers.
''' </summary>
Public Class UtilityTests

    <Fact>
    Public Sub PositionNumberJoinsTheEnabledPartsWithSingleDashes()
        Dim options As New DataTable
        options.Columns.Add("posnumop_UniId", GetType(Integer))
        options.Columns.Add("posnumop_Number", GetType(Integer))
        ' Organizer, program (empty code), catalog (empty centre code), date to, date from.
        For Each o As Integer() In {New Integer() {6, 5}, New Integer() {1, 1}, New Integer() {3, 2}, New Integer() {8, 3}, New Integer() {7, 4}}
            options.Rows.Add(o(0), o(1))
        Next
        ' With the program and catalog parts empty, only the organizer and the two dates remain.
        ' The expected value has them in posnumop_Number order, each date as yyMMdd with the date
        ' to first, and no doubled dash where the empty parts would be.
        Dim number As String = New PositionNumber().Generate("ORG", "KAT", "", "", New Date(2024, 3, 5), New Date(2024, 3, 12), 0, options)
        Assert.Equal("ORG-240312-240305", number)
    End Sub

    <Fact>
    Public Sub SignedIndentedDocumentVerifiesWithThePublicKeyOnly()
        Dim keys As New SignatureUtils.XmlDSKeyGeneratorArgs
        SignatureUtils.XmlDSKeyGenerator.GenerateKeypair(keys)
        ' Only the key pair document carries the private exponent D, so the verification below
        ' shows the public key document alone is enough.
        Assert.NotNull(keys.KeyparDoc.SelectSingleNode("/RSAKeyValue/D"))
        Assert.Null(keys.PublickeyDoc.SelectSingleNode("/RSAKeyValue/D"))
        Dim priv As Security.Cryptography.RSA = Security.Cryptography.RSA.Create()
        priv.FromXmlString(keys.KeyparDoc.OuterXml)
        Dim pub As Security.Cryptography.RSA = Security.Cryptography.RSA.Create()
        pub.FromXmlString(keys.PublickeyDoc.OuterXml)

        Dim doc As New Xml.XmlDocument
        ' Whitespace is preserved on both the signed and the received document, because the
        ' indentation text nodes are part of the signed content.
        doc.PreserveWhitespace = True
        doc.LoadXml("<?xml version=""1.0"" encoding=""utf-8""?>" & vbLf & "<order>" & vbLf & "  <item id=""1"">Alpha</item>" & vbLf & "  <item id=""2"">Beta</item>" & vbLf & "</order>")
        Dim signed As Xml.XmlDocument = SignatureUtils.XmlSignatureUtil.Sign(doc, priv, "data")

        Dim received As New Xml.XmlDocument
        received.PreserveWhitespace = True
        received.LoadXml(signed.OuterXml)
        Assert.True(SignatureUtils.XmlSignatureUtil.CheckSignature(received, pub))
        Dim item As Xml.XmlNode = received.SelectSingleNode("//*[local-name()='item'][@id='2']")
        Assert.Equal("Beta", item.InnerText)
        ' Changing the text of one signed element must make the same check fail.
        item.InnerText = "Gamma"
        Assert.False(SignatureUtils.XmlSignatureUtil.CheckSignature(received, pub))
    End Sub

    <Fact>
    Public Sub ExcelExportWritesNumberCellsWithTheirStyles()
        Dim t As New DataTable
        t.Columns.Add("name", GetType(String))
        t.Columns.Add("count", GetType(Integer))
        t.Columns.Add("price", GetType(Decimal))
        t.Columns.Add("paid", GetType(Boolean))
        t.Rows.Add("Alpha", 3, 1234.5D, True)
        ' The DBNull count is expected as an empty cell of type String that still carries
        ' integerstyle.
        t.Rows.Add("Beta", DBNull.Value, 0.25D, False)
        Dim file As String = IO.Path.GetTempFileName()
        ' The expected rows hold three cells, so the Boolean column paid, which has no alias, is
        ' not written.
        Dim writer As New DataTableToExcelWriter(t, file, True)
        writer.ColumnAliases("name") = "Név"
        writer.ColumnAliases("count") = "Darab"
        writer.ColumnAliases("price") = "Ár"
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' In hu-HU the decimal separator is a comma, yet the data is expected as 1234.5, so
        ' numbers must be written independently of the thread culture. Finally restores the
        ' culture for later tests on this thread.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("hu-HU")
        Try
            writer.Write()
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try

        Dim ss As XNamespace = "urn:schemas-microsoft-com:office:spreadsheet"
        Dim book As XDocument = XDocument.Load(file)
        ' Formats each cell of a row as StyleID:Type:value and joins the cells with a bar, so one
        ' string compares a whole row.
        Dim cells As Func(Of XElement, String) = Function(row) String.Join("|", row.Elements(ss + "Cell").Select(Function(c) c.Attribute(ss + "StyleID").Value & ":" & c.Element(ss + "Data").Attribute(ss + "Type").Value & ":" & c.Element(ss + "Data").Value))
        Dim rows As List(Of XElement) = book.Descendants(ss + "Row").ToList()
        Assert.Equal("headerstyle:String:Név|headerstyle:String:Darab|headerstyle:String:Ár", cells(rows(0)))
        Assert.Equal("stringstyle:String:Alpha|integerstyle:Number:3|decimalstyle:Number:1234.5", cells(rows(1)))
        Assert.Equal("stringstyle:String:Beta|integerstyle:String:|decimalstyle:Number:0.25", cells(rows(2)))
        Dim decimalStyle As XElement = book.Descendants(ss + "Style").Single(Function(s) s.Attribute(ss + "ID").Value = "decimalstyle")
        Assert.Equal("#,##0.00", decimalStyle.Element(ss + "NumberFormat").Attribute(ss + "Format").Value)
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub ConfigurationFilesKeepTheirSettings()
        Dim file As String = IO.Path.GetTempFileName()
        Dim agent As New iAgentConfig(New iAgentConfigDS)
        agent.SQLHostname = "127.0.0.1,14330"
        agent.SQLDatabase = "Iserver"
        agent.SQLLogin = "sa"
        agent.SQLPassword = "secret"
        agent.ControlChannel = "127.0.0.1:18081"
        IO.File.WriteAllText(file, agent.ToString)
        Dim read As New iAgentConfig(New iAgentConfigDS)
        read.FromString(IO.File.ReadAllText(file))
        ' After the round trip, GetSQLpassword returns the password as it was set, while the
        ' SQLPassword property reads back as six asterisks.
        Assert.Equal("127.0.0.1,14330|Iserver|sa|secret|******|127.0.0.1:18081", String.Join("|", read.SQLHostname, read.SQLDatabase, read.SQLLogin, read.GetSQLpassword, read.SQLPassword, read.ControlChannel))
        ' Unset sizes fall back to what SqlConnection accepts.
        Dim conn As New SqlClient.SqlConnection("connection timeout=" & read.SQLTimeOut & ";packet size=" & read.SQLPacketSize & ";data source=127.0.0.1")
        Assert.Equal(8000, conn.PacketSize)
        Assert.Equal(15, conn.ConnectionTimeout)

        Dim ds As New DataSet
        Dim konfig As DataTable = ds.Tables.Add("konfigT")
        For Each c As String In {"autologin_login", "autologin_password", "sql_hostname", "sql_database", "sql_login", "sql_password"}
            konfig.Columns.Add(c, GetType(String))
        Next
        For Each c As String In {"office_id", "sql_port"}
            konfig.Columns.Add(c, GetType(Integer))
        Next
        Dim client As New NuSQLConfig(ds)
        client.SQLHostname = "127.0.0.1"
        client.SQLPort = 14330
        client.OfficeID = 1
        client.autologin_Login = "admin"
        IO.File.WriteAllText(file, client.ToString)
        ' Clone copies only the schema of konfigT, so clientRead starts with no row and every
        ' value it returns comes from the file.
        Dim ds2 As DataSet = ds.Clone()
        Dim clientRead As New NuSQLConfig(ds2)
        clientRead.FromString(IO.File.ReadAllText(file))
        Assert.Equal("127.0.0.1|14330|1|admin", String.Join("|", clientRead.SQLHostname, clientRead.SQLPort, clientRead.OfficeID, clientRead.autologin_Login))

        IO.File.WriteAllLines(file, {"# comment", "url = http://127.0.0.1/a?b=c", "", vbTab & "name=x"})
        Dim props As New Properties
        props.ReadFromFile(file)
        props.Add("added", "1")
        props.WriteToFile(file)
        props.ReadFromFile(file)
        ' The expected url keeps the space after its equals sign and the equals inside b=c, so a
        ' line is split at its first equals sign and only the key is trimmed. The tab before name
        ' is dropped, and added survives the write and reread.
        Assert.Equal(" http://127.0.0.1/a?b=c|x|1", String.Join("|", props.Item("url"), props.Item("name"), props.Item("added")))
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub FileDownloaderSavesTheHttpBody()
        ' Listening on port 0 lets the system pick a free port. That port is released again and
        ' handed to HttpListener, whose prefix needs a fixed port.
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        ' An upper bound of 200000 gives 200001 bytes. The pattern modulo 251 does not repeat at
        ' any power-of-two length, so a dropped or repeated buffer shows in the comparison.
        Dim body(200000) As Byte
        For i As Integer = 0 To body.Length - 1
            body(i) = CByte(i Mod 251)
        Next
        Dim listener As New Net.HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        ' The server answers exactly one request, sending the body only for /update.zip and an
        ' empty response for any other path.
        Dim server As Task = Task.Run(Sub()
                                          Dim ctx As Net.HttpListenerContext = listener.GetContext()
                                          ctx.Response.ContentLength64 = If(ctx.Request.Url.AbsolutePath = "/update.zip", body.Length, 0)
                                          If ctx.Request.Url.AbsolutePath = "/update.zip" Then ctx.Response.OutputStream.Write(body, 0, body.Length)
                                          ctx.Response.OutputStream.Close()
                                      End Sub)
        Dim file As String = IO.Path.GetTempFileName()
        FileDownloader.DownloadFile("http://127.0.0.1:" & port & "/update.zip", file)
        ' Waiting for the server task makes sure the response was fully sent before the listener
        ' stops.
        server.Wait()
        listener.Stop()
        Assert.Equal(body, IO.File.ReadAllBytes(file))
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub NumberAndDateHelpersReadBothNotations()
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Try
            For Each name As String In {"hu-HU", "en-US"}
                Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(name)
                ' Each assertion runs under both cultures, so String2Decimal must tell grouping
                ' from decimal separators by the text itself: both 1.234,5 and 1,234.5 give
                ' 1234.5, and unparsable text gives 0.
                Assert.Equal(1234.5D, CaltaVik.Globals.String2Decimal("1.234,5"))
                Assert.Equal(1234.5D, CaltaVik.Globals.String2Decimal("1,234.5"))
                ' A lone comma is read as the decimal separator even under en-US, where it would
                ' otherwise be a group separator.
                Assert.Equal(12.5D, CaltaVik.Globals.String2Decimal("12,5"))
                Assert.Equal(0D, CaltaVik.Globals.String2Decimal("abc"))
                Assert.Equal(12.5, CaltaVik.Globals.str2dbl("12,5"))
                Assert.Equal(12.5, CaltaVik.Globals.str2dbl("12.5"))
            Next
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        Assert.Equal(42, CaltaVik.Globals.str2int32("42"))
        ' A trailing non-digit yields 0 rather than the leading 4.
        Assert.Equal(0, CaltaVik.Globals.str2int32("4x"))
        ' Both asserted points fit rounding to the nearest multiple of 5 with halves going up:
        ' 12.5 is 2.5 fives, giving 15, and 12.4 is 2.48 fives, giving 10.
        Assert.Equal(15D, CaltaVik.Globals.CustomRound(12.5D))
        Assert.Equal(10D, CaltaVik.Globals.CustomRound(12.4D))
        Assert.Equal("20260307", CaltaVik.Globals.RemoveSeparatorsFromDate(New Date(2026, 3, 7)))

        Dim from As New Date(2026, 3, 5, 8, 0, 0), until As New Date(2026, 3, 10, 9, 0, 0)
        Assert.True(New DateTimeInterval(from, until).IsValidInterval())
        Assert.False(New DateTimeInterval(until, from).IsValidInterval())
        ' The second interval starts later on the day the first one ends. By default this counts
        ' as inside, while passing False as the fifth argument makes the same case false.
        Assert.True(DateTimeUtil.IsDateIntervalInInterval(from, until, New Date(2026, 3, 10, 23, 0, 0), New Date(2026, 3, 12)))
        Assert.False(DateTimeUtil.IsDateIntervalInInterval(from, until, New Date(2026, 3, 10, 23, 0, 0), New Date(2026, 3, 12), False))
        Assert.True(DateTimeUtil.IsDateIntervalInInterval(from, until, New Date(2026, 3, 1), New Date(2026, 3, 31)))
        ' Nothing as the first argument and DBNull as the value are both accepted, but a year far
        ' in the past is rejected.
        Assert.True(DateValidator.IsDateValid(Nothing, New Date(2026, 3, 7)))
        Assert.True(DateValidator.IsDateValid(Nothing, DBNull.Value))
        Assert.False(DateValidator.IsDateValid(Nothing, New Date(1700, 1, 1)))
    End Sub

End Class
