''' <summary>
''' The client shell (001): its start's settings, the navigator over a DataForm, the framework's
''' own screens (error mail, database backup, print dialog), the session guard, event logging
''' and the command initializer. The database tests need the SQL stand-in, the printing test the
''' stand-in printer (a CUPS queue).
''' </summary>
Public Class ClientShellTests

    ''' <summary>A DataForm over istCountry, with its code bound to a text box tagged for search.</summary>
    Private Class CountryForm
        Inherits DataForm
        ''' <summary>
        ''' Public so a test can type into it; the binding set up in the constructor carries each
        ''' change of its Text into the current row of the form.
        ''' </summary>
        Public ReadOnly Code As New Windows.Forms.TextBox With {.Name = "c_country_Code", .Tag = "INPUT SEARCH"}
        ''' <summary>
        ''' Named after the database table, since the command initializer writes the table's name
        ''' into its SQL, as the initializer test further down shows for another table.
        ''' </summary>
        Private ReadOnly Countries As New DataTable("istCountry")
        ''' <summary>
        ''' Receives the four commands the initializer builds and is handed to the form in Init.
        ''' </summary>
        Private ReadOnly Adapter As New SqlClient.SqlDataAdapter

        ''' <summary>
        ''' Order matters: the columns must exist before the initializer reads them, each command
        ''' needs its connection before the form works through the adapter, and the view needs its
        ''' table before the text box is bound through it.
        ''' </summary>
        Public Sub New()
            MyBase.New(Nothing, Enums.FormTypes.DataFrom)
            ' Keys count down from -1, so rows added before a save get -1, -2 and so on, and
            ' Unique keeps any two of them from sharing a key.
            Dim id As DataColumn = Countries.Columns.Add("country_UniId", GetType(Integer))
            id.AutoIncrement = True : id.AutoIncrementSeed = -1 : id.AutoIncrementStep = -1 : id.Unique = True
            ' New rows start active, so a row saved from the form matches the active-row condition
            ' given to the initializer below.
            Countries.Columns.Add("country_SysActive", GetType(Boolean)).DefaultValue = True
            Countries.Columns.Add("country_Code", GetType(String))
            Call New DataSet().Tables.Add(Countries) ' the form accepts and rejects changes through the table's DataSet
            ' The condition narrows the form to active rows; the navigator test relies on a
            ' deleted row, whose flag becomes 0, dropping out of the form's rows.
            Dim sql As New SqlCommandInitializer(Countries, "country_SysActive = 1")
            ' Init builds the commands; their properties are read only after it has run, here and
            ' in the initializer test.
            sql.Init()
            ' CType turns each command into the SqlCommand type the adapter's properties take; a
            ' command of another type would throw InvalidCastException here.
            Adapter.SelectCommand = CType(sql.SelectCommand, SqlClient.SqlCommand)
            Adapter.InsertCommand = CType(sql.InsertCommand, SqlClient.SqlCommand)
            Adapter.UpdateCommand = CType(sql.UpdateCommand, SqlClient.SqlCommand)
            Adapter.DeleteCommand = CType(sql.DeleteCommand, SqlClient.SqlCommand)
            ' Each command gets the form's Connection, so the adapter's Fill and Update run
            ' against the database the form uses.
            For Each cmd As SqlClient.SqlCommand In New SqlClient.SqlCommand() {Adapter.SelectCommand, Adapter.InsertCommand, Adapter.UpdateCommand, Adapter.DeleteCommand}
                cmd.Connection = Connection
            Next
            ' The view needs its table before the binding below, which binds through the view so
            ' the box follows the row the navigator makes current.
            ParentView.Table = Countries
            Controls.Add(Code)
            ' OnPropertyChanged writes every change of Text into the row at once, so a test can
            ' set Text and click Ok without moving the focus.
            Code.DataBindings.Add("Text", ParentView, "country_Code", False, Windows.Forms.DataSourceUpdateMode.OnPropertyChanged)
        End Sub

        ''' <summary>
        ''' Runs when the base raises _InitializeDataForm: hands the adapter over, with empty
        ''' strings for the other two arguments, and turns on all six navigator buttons.
        ''' </summary>
        Private Sub Init() Handles MyBase._InitializeDataForm
            SetParentDataSource(Adapter, "", "")
            SetNaviButtons(True, True, True, True, True, True)
        End Sub

        ''' <summary>
        ''' OnKeyDown is protected; this public wrapper lets a test press the form's shortcuts, such
        ''' as Home, End, PageUp, Ctrl+S, Ctrl+K and Esc, as the keyboard would.
        ''' </summary>
        Public Sub Key(ByVal keyData As Windows.Forms.Keys)
            OnKeyDown(New Windows.Forms.KeyEventArgs(keyData))
        End Sub

        ''' <summary>
        ''' Reads the code from the currency manager's current row rather than from the text box, so
        ''' it shows what the row holds; a code that is DBNull would make CStr throw.
        ''' </summary>
        Public ReadOnly Property CurrentCode() As String
            Get
                Return CStr(CType(ParentTableCM.Current, DataRowView)("country_Code"))
            End Get
        End Property
    End Class

    ''' <summary>Closes any modal dialog a test runs into, so the test fails instead of waiting for a click.</summary>
    Friend Class DialogGuard
        Implements IDisposable
        ''' <summary>
        ''' One entry per dialog closed, in order; the guard never empties it, only a test does,
        ''' through Shown.
        ''' </summary>
        Private ReadOnly Closed As New List(Of String)
        ''' <summary>
        ''' A Windows Forms timer ticks on the UI thread whenever messages are pumped, which
        ''' includes the loop of a modal dialog, so it fires even while the test is blocked inside
        ''' ShowDialog.
        ''' </summary>
        Private WithEvents Clock As New Windows.Forms.Timer With {.Interval = 300}

        Public Sub New()
            Clock.Start()
        End Sub

        ''' <summary>
        ''' Builds one text per modal form: its caption, then the text of any MsgL and DetailTB
        ''' controls found at any depth, then the private msgbox_text field when the form's type
        ''' declares one, each part after a space.
        ''' </summary>
        Private Sub Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Clock.Tick
            ' ToList takes a copy first, since closing a form removes it from OpenForms during the
            ' loop; forms that are not modal, such as the main window, stay open.
            For Each f As Windows.Forms.Form In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).ToList()
                If Not f.Modal Then Continue For
                Dim text As String = f.Text
                For Each c As Windows.Forms.Control In f.Controls.Find("MsgL", True).Concat(f.Controls.Find("DetailTB", True))
                    text &= " " & c.Text
                Next
                ' GetField returns Nothing for a form type without that field, and then nothing
                ' more is added to the text.
                Dim msg As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                If msg IsNot Nothing Then text &= " " & CStr(msg.GetValue(f))
                Closed.Add(text)
                ' Closing a modal form ends its ShowDialog, so the code that opened it goes on and
                ' the test gets control back.
                f.Close()
            Next
        End Sub

        ''' <summary>The dialogs closed so far, for a test that expects one.</summary>
        Public ReadOnly Property Shown() As List(Of String)
            Get
                ' The live list, not a copy: a test may clear it after reading an expected dialog,
                ' as the print test does.
                Return Closed
            End Get
        End Property

        ''' <summary>
        ''' DoEvents first lets pending messages, such as a due tick, run before the count is read;
        ''' the failure message joins the closed texts with " / ".
        ''' </summary>
        Public Sub Check()
            Windows.Forms.Application.DoEvents()
            Assert.True(Closed.Count = 0, "dialog shown: " & String.Join(" / ", Closed))
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Stops further ticks; the texts of the dialogs closed so far stay readable.
            Clock.Dispose()
        End Sub
    End Class

    ''' <summary>The last mail the SMTP stand-in stored that holds the text; Nothing when there is none.</summary>
    Private Shared Function LastMail(ByVal text As String) As String
        ' Reads every .eml file in TestEnv.MailDir and keeps the last one, in the order GetFiles
        ' returns them, whose text contains the given text; LastOrDefault gives Nothing when none
        ' does.
        Return IO.Directory.GetFiles(TestEnv.MailDir, "*.eml").Select(AddressOf IO.File.ReadAllText).LastOrDefault(Function(m) m.Contains(text))
    End Function

    ''' <summary>Runs the body in the client's folder as client.sh leaves it (tests/run.sh runs its setup.sh).</summary>
    Friend Shared Sub InClientFolder(ByVal body As Action)
        ' The old folder is put back in Finally, so a failing assertion in the body does not leave
        ' later tests in the client folder; relative paths in the body, such as iexplore.log,
        ' resolve against it.
        Dim old As String = Environment.CurrentDirectory
        Environment.CurrentDirectory = IO.Path.Combine(TestEnv.RepoRoot, "bin", "Client")
        Try
            body()
        Finally
            Environment.CurrentDirectory = old
        End Try
    End Sub

    ''' <summary>
    ''' The test database and RunTime are set before MainForm is built, so its construction sees
    ''' them; the caller owns the returned form and disposes it with Using.
    ''' </summary>
    Private Shared Function OpenMain() As MainForm
        TestEnv.UseTestDatabase()
        CaltaVik.Globals.RunTime = True
        Dim main As New MainForm
        main.Show()
        Return main
    End Function

    <Fact>
    Public Sub StartReadsTheSettingsFileIntoGlobals()
        ' A temporary file gets the settings text from ToString; ReadSettings both returns the
        ' parsed settings and fills the Globals checked below.
        Dim file As String = IO.Path.GetTempFileName()
        Dim written As NuSQLConfig = Client.ClientStart.NewSettings()
        written.SQLHostname = "127.0.0.1" : written.SQLPort = 14330 : written.SQLDatabase = "Iserver"
        written.SQLLogin = "sa" : written.SQLPassword = "pw" : written.SQLEncryption = False
        written.SQLPacketSize = 4096 : written.SQLTimeOut = 15 : written.DATimeOut = 90
        written.MultiForm = 3 : written.OfficeID = 7 : written.autologin_Login = "AD"
        IO.File.WriteAllText(file, written.ToString())
        Try
            Dim read As NuSQLConfig = Client.ClientStart.ReadSettings(file)
            ' The expected string traces the written values: SQLTimeOut gives connection
            ' timeout=15, SQLPacketSize gives packet size=4096, hostname and port join with a
            ' comma into data source, and SQLEncryption False gives encrypt=False, in this fixed
            ' order.
            Assert.Equal("connection timeout=15;packet size=4096;user id=sa;data source=127.0.0.1,14330;persist security info=True;" & _
                         "initial catalog=Iserver;password=pw;encrypt=False", CaltaVik.Globals.ConnectionString)
            ' DATimeOut goes into DataAdapterTimeout and OfficeID into OfficeTechID_Client, while
            ' MultiForm and autologin_Login are checked only on the returned object.
            Assert.Equal(90, CaltaVik.Globals.DataAdapterTimeout)
            Assert.Equal(7, CaltaVik.Globals.OfficeTechID_Client)
            Assert.Equal(3, read.MultiForm)
            Assert.Equal("AD", read.autologin_Login)
        Finally
            ' Finally undoes what ReadSettings changed: both Globals return to 0 and
            ' UseTestDatabase points the connection string back at the test database.
            IO.File.Delete(file)
            CaltaVik.Globals.DataAdapterTimeout = 0
            CaltaVik.Globals.OfficeTechID_Client = 0
            TestEnv.UseTestDatabase()
        End Try
    End Sub

    <Fact>
    Public Sub NavigatorAddsStepsModifiesSearchesDeletesAndClosesADataForm()
        Using main As MainForm = OpenMain(), guard As New DialogGuard
            Dim form As New CountryForm
            ' FormBirth places the form in the main window; before is the number of rows it
            ' loaded, so the counts below hold whatever rows the table already had.
            main.FormBirth(form, Nothing)
            Dim before As Integer = form.ParentTableCM.Count
            For Each code As String In New String() {"X1", "X2"}
                ' Each pass adds a row, types its code, which the binding writes into the row at
                ' once, and saves it with Ok.
                main.AddNew_Command.PerformClick()
                form.Code.Text = code
                main.Ok_Command.PerformClick()
            Next
            ' A dialog here would mean one of the saves failed.
            guard.Check()
            Assert.Equal(before + 2, form.ParentTableCM.Count)
            ' The second code must be in the database exactly once and active.
            Assert.Equal(1, CInt(Sql("SELECT COUNT(*) FROM istCountry WHERE country_Code = 'X2' AND country_SysActive = 1")))

            ' Home goes to the first row and End to the last, which is X2 as the row added last;
            ' the assertion then expects PageUp to step back one row, to X1.
            form.Key(Windows.Forms.Keys.Home)
            Assert.Equal(0, form.ParentTableCM.Position)
            form.Key(Windows.Forms.Keys.End)
            Assert.Equal("X2", form.CurrentCode)
            form.Key(Windows.Forms.Keys.PageUp)
            Assert.Equal("X1", form.CurrentCode)

            ' Modify then Ctrl+S saves as Ok does: X1 becomes X3 in the database.
            main.Modify_Command.PerformClick()
            form.Code.Text = "X3"
            form.Key(Windows.Forms.Keys.Control Or Windows.Forms.Keys.S)
            Assert.Equal(1, CInt(Sql("SELECT COUNT(*) FROM istCountry WHERE country_Code = 'X3'")))

            ' Ctrl+K starts a search; the code typed is the search text and Ok runs it, making the
            ' X2 row current without a not-found dialog.
            form.Key(Windows.Forms.Keys.Control Or Windows.Forms.Keys.K)
            form.Code.Text = "X2"
            main.Ok_Command.PerformClick()
            guard.Check()
            Assert.Equal("X2", form.CurrentCode)

            ' Delete writes 0 into the active flag and keeps the row in the table, and the row
            ' leaves the form's rows: before + 2 drops to before + 1.
            main.Delete_Command.PerformClick()
            Assert.Equal(0, CInt(Sql("SELECT country_SysActive FROM istCountry WHERE country_Code = 'X2'")))
            Assert.Equal(before + 1, form.ParentTableCM.Count)

            ' Esc closes the form; whether it ends disposed or only hidden, the navigator must be
            ' disabled once it is gone.
            form.Key(Windows.Forms.Keys.Escape)
            guard.Check()
            Assert.True(form.IsDisposed OrElse Not form.Visible)
            Assert.False(main.Navigator.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ASearchWhoseFirstHitIsTheCurrentRowShowsTheRowAndSavesItUnchanged()
        ' Inserted straight into the database as an active row before the form loads, so the form
        ' loads it; the test expects End to land on it.
        Sql("INSERT INTO istCountry (country_SysActive, country_Code) VALUES (1, 'ZZ20')")
        Using main As MainForm = OpenMain(), guard As New DialogGuard
            Dim form As New CountryForm
            main.FormBirth(form, Nothing)
            form.Key(Windows.Forms.Keys.End)
            Assert.Equal("ZZ20", form.CurrentCode)
            ' The search text ZZ2 is a prefix of ZZ20, whose row is already current; after Ok the
            ' box must show the row's full code rather than keep the search text.
            form.Key(Windows.Forms.Keys.Control Or Windows.Forms.Keys.K)
            form.Code.Text = "ZZ2"
            main.Ok_Command.PerformClick()
            guard.Check()
            Assert.Equal("ZZ20", form.Code.Text)
            ' Modify and Ok save the row unchanged: the count proves the code is still ZZ20 and
            ' was not overwritten by the search text.
            main.Modify_Command.PerformClick()
            main.Ok_Command.PerformClick()
            guard.Check()
            Assert.Equal(1, CInt(Sql("SELECT COUNT(*) FROM istCountry WHERE country_Code = 'ZZ20'")))
            form.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ASearchForTextWithAQuoteAndACommaFindsItsRow()
        ' Passed as parameter @p0, so the quote and comma reach the database intact; the search
        ' text below is cut from the middle of the value, across the quote and the comma.
        Sql("INSERT INTO istCountry (country_SysActive, country_Code) VALUES (1, @p0)", "O'B, 21")
        Using main As MainForm = OpenMain(), guard As New DialogGuard
            Dim form As New CountryForm
            main.FormBirth(form, Nothing)
            form.Key(Windows.Forms.Keys.Control Or Windows.Forms.Keys.K)
            form.Code.Text = "'B, 2"
            main.Ok_Command.PerformClick()
            guard.Check()
            Assert.Equal("O'B, 21", form.Code.Text)
            form.Close()
        End Using
    End Sub

    ''' <summary>Calls a protected member of a grid column, as its DataGrid does.</summary>
    Private Shared Function GridCall(ByVal column As Windows.Forms.DataGridColumnStyle, ByVal name As String, ByVal ParamArray args() As Object) As Object
        ' Finds the method by name and by the runtime types of the arguments, so each argument's
        ' type must match its parameter exactly and none may be Nothing; GetMethod with these
        ' flags also returns protected members the column inherits.
        Return column.GetType().GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, args.Select(Function(a) a.GetType()).ToArray(), Nothing).Invoke(column, args)
    End Function

    <Fact>
    Public Sub GridColumnsWriteOnlyTheUsersChoiceAndPaintValuesTheListLacks()
        Dim rooms As New DataTable("rooms")
        rooms.Columns.Add("id", GetType(Integer)) : rooms.Columns.Add("name", GetType(String))
        ' The lookup list; id 3 has a DBNull name.
        rooms.Rows.Add(1, "Egyágyas") : rooms.Rows.Add(2, "Kétágyas") : rooms.Rows.Add(3, DBNull.Value)
        Dim table As New DataTable("res")
        table.Columns.Add("date", GetType(Date)) : table.Columns.Add("room", GetType(Integer))
        ' Four rows pointing at rooms 1, 2, 3 and 9, the last of which the list does not hold;
        ' rows 2 and 3 are the ones painted at the end.
        table.Rows.Add(New Date(2025, 1, 5), 1) : table.Rows.Add(New Date(2025, 2, 7), 2) : table.Rows.Add(New Date(2025, 3, 9), 3) : table.Rows.Add(New Date(2025, 4, 2), 9)
        ' AcceptChanges leaves every row unchanged before the grid edits start.
        table.AcceptChanges()
        Dim dateColumn As New DataGridTimePickerColumn With {.MappingName = "date"}
        Dim roomColumn As New DataGridComboBoxColumn With {.MappingName = "room", .DataSource = rooms, .DisplayMember = "name", .ValueMember = "id"}
        Dim style As New Windows.Forms.DataGridTableStyle With {.MappingName = "res"}
        style.GridColumnStyles.Add(dateColumn) : style.GridColumnStyles.Add(roomColumn)
        ' The bitmap gives the Paint calls a Graphics to draw into.
        Using form As New Windows.Forms.Form, grid As New Windows.Forms.DataGrid, picture As New Drawing.Bitmap(100, 20)
            grid.TableStyles.Add(style) : grid.DataSource = table
            form.Controls.Add(grid) : form.Show()
            ' The grid's own CurrencyManager, taken from its BindingContext, so the row numbers
            ' passed below address the rows the grid shows.
            Dim rows As Windows.Forms.CurrencyManager = CType(grid.BindingContext(table), Windows.Forms.CurrencyManager)
            Dim cell As New Drawing.Rectangle(0, 0, 100, 20)
            ' The grid starts editing its current date cell when shown; Esc ends that. Stepping then
            ' through two date cells without a change writes nothing into the second row.
            GridCall(dateColumn, "Abort", 0)
            ' The assertion expects no Proposed version on row 1, that is no pending value written
            ' into it by the unchanged Edit and Commit.
            For row As Integer = 0 To 1
                GridCall(dateColumn, "Edit", rows, row, cell, False, "", True)
                GridCall(dateColumn, "Commit", rows, row)
            Next
            Assert.False(table.Rows(1).HasVersion(DataRowVersion.Proposed))
            ' A letter typed into the list-only combo picks a room; its id is written, not its name.
            Dim combo As Windows.Forms.ComboBox = CType(GetType(DataGridComboBoxColumn).GetField("myCombo", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(roomColumn), Windows.Forms.ComboBox)
            ' Raises the combo's protected OnKeyPress through reflection, as a key typed into it
            ' would.
            Dim typeKey As Action(Of Char) = Sub(key) GetType(Windows.Forms.Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(combo, New Object() {New Windows.Forms.KeyPressEventArgs(key)})
            ' Row 0 starts at room 1; a typed K and then the value 2 pick the second room, and
            ' Commit writes 2, the id, not the room's name.
            GridCall(roomColumn, "Edit", rows, 0, cell, False, "", True)
            typeKey("K"c)
            combo.SelectedValue = 2
            GridCall(roomColumn, "Commit", rows, 0)
            Assert.Equal(2, table.Rows(0)("room"))
            ' A name typed into an editable combo does not fit the id column; Commit says it failed.
            roomColumn.DropDownStyle = Windows.Forms.ComboBoxStyle.DropDown
            GridCall(roomColumn, "Edit", rows, 1, cell, False, "", True)
            typeKey("H"c)
            combo.Text = "Hármas"
            Assert.False(CBool(GridCall(roomColumn, "Commit", rows, 1)))
            Assert.Equal(2, table.Rows(1)("room"))
            ' A room whose name is empty, and one the list does not hold, paint without an error.
            Using g As Drawing.Graphics = Drawing.Graphics.FromImage(picture)
                ' Row 2 points at id 3, whose name is DBNull, and row 3 at id 9, which the list
                ' lacks; the test passes when neither Paint call throws.
                GridCall(roomColumn, "Paint", g, cell, rows, 2)
                GridCall(roomColumn, "Paint", g, cell, rows, 3)
            End Using
        End Using
    End Sub

    ''' <summary>Opens the error-mail settings screen as its menu item does and starts modifying it.</summary>
    Private Shared Function ModifyErrorMailSettings(ByVal main As MainForm) As DataForm
        ' The Hashtable carries the command; Cmd Show opens the screen in the main window.
        Dim args As New Hashtable
        args.Add("Cmd", "Show")
        Call New ErrorMailControl(main).DoCommand(main, args)
        ' WhichForm is read right after Show, so it is the new screen; Modify then puts it into
        ' edit mode.
        Dim view As DataForm = main.WhichForm
        main.Modify_Command.PerformClick()
        Return view
    End Function

    <Fact>
    Public Sub ErrorMailSettingsAreSavedAndUsedToMailAnError()
        Using main As MainForm = OpenMain(), guard As New DialogGuard
            Dim view As DataForm = ModifyErrorMailSettings(main)
            ' Focusing each box in turn also moves the focus off the box before it, which pushes
            ' that box's text into the row.
            For Each field As String() In New String()() {New String() {"tbSmtp", "127.0.0.1"}, New String() {"tbName", "iserver@mail.local"}, _
                                                          New String() {"tbSubject", "Shell"}, New String() {"tbEmail", "errors@mail.local"}}
                ' Typed as a user does: a field's text reaches its row when the focus leaves it.
                Dim box As Windows.Forms.Control = view.Controls.Find(field(0), True)(0)
                box.Focus()
                box.Text = field(1)
            Next
            ' Ticks the first centre in the list; the assertion below expects it to be centre 1.
            CType(view.Controls.Find("clbCenters", True)(0), Windows.Forms.CheckedListBox).SetItemChecked(0, True)
            main.Ok_Command.PerformClick()
            guard.Check()
            ' Ok saved the settings row and, for the ticked centre, one row in nutErrorMailCenter.
            Assert.Equal("errors@mail.local", Sql("SELECT ems_Email FROM nutErrorMailSettings"))
            Assert.Equal(1, CInt(Sql("SELECT COUNT(*) FROM nutErrorMailCenter WHERE emc_center_UniId = 1")))

            ' With centre 1 listed, sending an error for it must produce a mail from the saved
            ' sender to the saved address; the call gets a connection of its own.
            EmailSender.Send(1, "ClientShellTests", New Exception("boom 12"), New SqlClient.SqlConnection(TestEnv.ConnectionString))
            Dim mail As String = LastMail("boom 12")
            Assert.NotNull(mail)
            Assert.Contains("X-Envelope-To: errors@mail.local", mail)
            Assert.Contains("iserver@mail.local", mail)
            view.Close()
            ' Removes the centre link so later tests start without one; the failed-save test adds
            ' its own.
            Sql("DELETE FROM nutErrorMailCenter")
        End Using
    End Sub

    ''' <summary>Modifies the error-mail settings and saves them while their table is gone, so the save fails.</summary>
    Private Shared Function SaveErrorMailSettingsWithoutTheirTable(ByVal main As MainForm) As DataForm
        ' The subject is typed and the focus moved to tbName so the subject reaches the row before
        ' the table is dropped; Ok then fails inside the save.
        Dim view As DataForm = ModifyErrorMailSettings(main)
        Dim subject As Windows.Forms.Control = view.Controls.Find("tbSubject", True)(0)
        subject.Focus()
        subject.Text = "Failed save"
        view.Controls.Find("tbName", True)(0).Focus()
        Sql("DROP TABLE nutErrorMailSettings")
        Try
            main.Ok_Command.PerformClick()
        Finally
            ' Finally recreates the table and one settings row whatever happened, so later tests
            ' find settings again; the error-form step of the failed-save test expects its mail at
            ' this row's address.
            Sql("CREATE TABLE nutErrorMailSettings (ems_UniId int IDENTITY(1,1) PRIMARY KEY, ems_Email nvarchar(255) NULL, " & _
                   "ems_name nvarchar(255) NULL, ems_SmtpServer nvarchar(255) NULL, ems_Subject nvarchar(255) NULL)")
            Sql("INSERT INTO nutErrorMailSettings (ems_name, ems_Email, ems_Subject, ems_SmtpServer) VALUES ('iserver@iroda.local', 'hiba@iroda.local', 'Hiba', '127.0.0.1')")
        End Try
        ' Pending messages run before the caller asserts on the dialogs the guard closed.
        Windows.Forms.Application.DoEvents()
        Return view
    End Function

    <Fact>
    Public Sub AFailedSaveShowsTheErrorFormWhoseOkMailsTheReport()
        ' Globals.Version gets a value before the failed save raises its error dialog.
        CaltaVik.Globals.Version = New Version(1, 0)
        Using main As MainForm = OpenMain(), guard As New DialogGuard
            Dim view As DataForm = SaveErrorMailSettingsWithoutTheirTable(main)
            ' The guard must have closed the network-error dialog, and its text must name the
            ' missing table.
            Assert.Contains(guard.Shown, Function(d) d.Contains("Hálózati hiba!") AndAlso d.Contains("nutErrorMailSettings"))
            ' After the failed save the main window and the screen stay open, and the screen is
            ' still the active one.
            Assert.True(main.Visible AndAlso view.Visible AndAlso main.WhichForm Is view)
            view.Close()
        End Using

        ' Ok of the error dialog mails the report, for a centre listed in the error-mail settings.
        Sql("INSERT INTO nutErrorMailCenter (emc_ems_UniId, emc_center_UniId) SELECT ems_UniId, 1 FROM nutErrorMailSettings")
        Try
            Using dialog As New ErrorForm With {.affected_form = "ClientShellTests", .emailmsg = "NuSQL hibajelentés report 19"}
                dialog.Show()
                CType(dialog.Controls.Find("OkButton", True)(0), Windows.Forms.Button).PerformClick()
            End Using
        Finally
            Sql("DELETE FROM nutErrorMailCenter")
        End Try
        Dim mail As String = LastMail("report 19")
        Assert.NotNull(mail)
        Assert.Contains("X-Envelope-To: hiba@iroda.local", mail)
        ' The mail body must hold affected_form, then a CRLF, then the start of emailmsg.
        Assert.Contains("ClientShellTests" & vbCrLf & "NuSQL", mail)
    End Sub

    <Fact>
    Public Sub DatabaseBackupWritesTheFileLogsItAndStoresItsPath()
        Using main As MainForm = OpenMain(), guard As New DialogGuard
            ' finalPath is put in before Backup, and the command writes the backup's path into the
            ' same Hashtable, read back right after.
            Dim args As New Hashtable
            args.Add("Cmd", "Show")
            Call New DBBackupControl(main).DoCommand(main, args)
            Dim view As AbstractForm = CType(main.WhichForm, AbstractForm)
            args = New Hashtable
            args.Add("Cmd", "Backup")
            args.Add("finalPath", "")
            view.Control.DoCommand(view, args)
            Dim path As String = CStr(args("finalPath"))
            guard.Check()
            Assert.EndsWith("Iserver.bak", path)
            ' The path may use backslashes; turning them into slashes lets File.Exists find it on
            ' a Unix file system.
            Assert.True(IO.File.Exists(path.Replace("\"c, "/"c)), path)
            Assert.True(CType(view, isfDBBackup).IsFileExists())
            ' Event type 127 must be logged under the form name isfDBBackup.
            Assert.True(CInt(Sql("SELECT COUNT(*) FROM istEventLog WHERE eventlog_eventtype_UniId = 127 AND eventlog_Form = 'isfDBBackup'")) > 0)

            ' A row holding the path goes into the model's table and the Save command writes it;
            ' the count looks it up with the path as parameter @p0.
            Dim table As DataTable = view.Control.Model.Table
            Dim row As DataRow = table.NewRow()
            row("backup_FileName") = path
            table.Rows.Add(row)
            args = New Hashtable
            args.Add("Cmd", "Save")
            view.Control.DoCommand(view, args)
            Assert.Equal(1, CInt(Sql("SELECT COUNT(*) FROM istBackupModel WHERE backup_FileName = @p0", path)))
            view.Close()
        End Using
    End Sub

    <Fact>
    Public Sub NetCheckListsTheFrameworkFolderAndTheRegistryAndItsLinkStartsTheBrowser()
        InClientFolder(Sub()
                           ' CheckNetVersion(False) must report the framework found from the
                           ' client folder; the screen then lists the versions in its rich text
                           ' box.
                           Assert.True(CaltaVik.Globals.CheckNetVersion(False))
                           Using form As New isfFramework()
                               form.Show()
                               Dim versions As String = form.Controls.Find("VersionsRTB", True)(0).Text
                               Assert.Contains("v2.0.50727", versions)
                               Assert.Contains("v2.0 Service Pack 2", versions)
                               ' Deleted first so the wait loop only sees a log written after this
                               ' click; File.Delete does nothing when the file is missing.
                               IO.File.Delete("iexplore.log")
                               ' The private link handler is invoked through reflection with
                               ' Nothing for sender and event args.
                               GetType(isfFramework).GetMethod("LinkLabel1_LinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form, New Object() {Nothing, Nothing})
                               ' Polls up to 100 times, 100 ms apart, about 10 seconds, for the
                               ' program the link starts to write its log, then expects the setup
                               ' path in it.
                               For i As Integer = 1 To 100
                                   If IO.File.Exists("iexplore.log") Then Exit For
                                   Threading.Thread.Sleep(100)
                               Next
                               Assert.Contains("/Framework/2.0/setup.exe", IO.File.ReadAllText("iexplore.log"))
                           End Using
                       End Sub)
    End Sub

    <Fact>
    Public Sub BlankEmailSenderSendsTheMailThroughMailSender()
        TestEnv.UseTestDatabase()
        ' The attachment lives in the temp folder; its name must appear in the mail.
        Dim attachment As String = IO.Path.Combine(IO.Path.GetTempPath(), "export18.txt")
        IO.File.WriteAllText(attachment, "export 18")
        InClientFolder(Sub()
                           Using guard As New DialogGuard, form As New BlankEmailSenderForm With {.OfficeTechId = 1, .UserTechId = 1, .ExportPath = attachment}
                               form.Init()
                               form.Show()
                               For Each field As String() In New String()() {New String() {"tbFrom", "office@mail.local"}, New String() {"tbTo", "client@mail.local"}, _
                                                                             New String() {"tbBcc", "copy@mail.local"}, New String() {"tbSubject", "Blank 18"}}
                                   ' Text is set directly here, with no focus moves between the
                                   ' boxes.
                                   form.Controls.Find(field(0), True)(0).Text = field(1)
                               Next
                               CType(form.Controls.Find("btSend", True)(0), Windows.Forms.Button).PerformClick()
                               ' DialogResult Yes marks a mail that was sent.
                               Assert.Equal(Windows.Forms.DialogResult.Yes, form.DialogResult)
                           End Using
                       End Sub)
        Dim mail As String = LastMail("Blank 18")
        Assert.NotNull(mail)
        Assert.Contains("X-Envelope-From: office@mail.local", mail)
        ' To and Bcc both land in the envelope recipients, joined by a comma and a space.
        Assert.Contains("X-Envelope-To: client@mail.local, copy@mail.local", mail)
        Assert.Contains("export18.txt", mail)
    End Sub

    <Fact>
    Public Sub CancelAfterAFailedSaveLeavesTheFailedScreenForBrowsing()
        CaltaVik.Globals.Version = New Version(1, 0)
        Using main As MainForm = OpenMain(), guard As New DialogGuard
            Dim view As DataForm = SaveErrorMailSettingsWithoutTheirTable(main)
            ' After the failed save the screen is still in edit mode, so Ok stays enabled.
            Assert.True(main.Ok_Command.Enabled)
            ' Esc, as the user presses it on the screen.
            GetType(MainForm).GetMethod("CheckShortCut", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                .Invoke(main, New Object() {view, New Windows.Forms.KeyEventArgs(Windows.Forms.Keys.Escape)})
            ' Esc cancels the edit: Ok is disabled and the screen stays open for browsing.
            Assert.False(main.Ok_Command.Enabled)
            view.Close()
        End Using
    End Sub

    <Fact>
    Public Sub SessionGuardRefusesASecondSessionOfTheUser()
        TestEnv.UseTestDatabase()
        ' Both guards use user 9012 on their own connections; the first may log in and the second
        ' is refused while the first session lives.
        Dim first As New SessionControl(New SqlClient.SqlConnection(TestEnv.ConnectionString), 9012)
        Assert.True(first.AllowToLogin())
        Try
            Dim second As New SessionControl(New SqlClient.SqlConnection(TestEnv.ConnectionString), 9012)
            Assert.False(second.AllowToLogin())
        Finally
            ' Kill ends the first session in Finally, so a rerun is not refused by a session left
            ' over.
            first.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub WriteToLogStoresTheLoggedInOfficeAndUser()
        Using main As MainForm = OpenMain()
            ' WriteToLog must store the office and user set here; all three Globals are reset in
            ' Finally.
            CaltaVik.Globals.MainForm = main
            CaltaVik.Globals.OfficeTechID_Client = 1
            CaltaVik.Globals.UserTechIdLogged = 1
            Try
                ' Event type 130 under the form name ClientShellTests; the queries below find the
                ' row by that name.
                CaltaVik.Globals.WriteToLog(130, "ClientShellTests", "logged", "", "", "", Nothing)
                Const logged As String = " FROM istEventLog WHERE eventlog_Form = 'ClientShellTests'"
                Assert.Equal(1, CInt(Sql("SELECT eventlog_office_TechId" & logged)))
                Assert.Equal(1, CInt(Sql("SELECT eventlog_user_TechId" & logged)))
                Assert.Equal("logged", Sql("SELECT eventlog_Param1" & logged))
                ' User 1 is expected to be named Admin.
                Assert.Equal("Admin", CaltaVik.Globals.GetActualUserName())
            Finally
                CaltaVik.Globals.MainForm = Nothing
                CaltaVik.Globals.OfficeTechID_Client = 0
                CaltaVik.Globals.UserTechIdLogged = 0
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub CommandInitializerWritesNoCommaBeforeWhereWhenTheIdColumnIsLast()
        ' The id column comes last, so the SET list ends with thing_Name and no comma may stand
        ' before WHERE.
        Dim table As New DataTable("istThing")
        table.Columns.Add("thing_SysActive", GetType(Boolean))
        table.Columns.Add("thing_Name", GetType(String))
        Dim id As DataColumn = table.Columns.Add("thing_UniId", GetType(Integer))
        id.AutoIncrement = True : id.Unique = True
        Dim sql As New SqlCommandInitializer(table)
        sql.Init()
        ' The update writes SysActive as 1 and every other non-id column from its parameter, then
        ' after a CRLF selects all columns by id; the update text has a space before the CRLF and
        ' the delete text none.
        Assert.Equal("UPDATE istThing SET thing_SysActive=1, thing_Name=@thing_Name WHERE thing_UniId=@thing_UniId " & vbCrLf & _
                     "SELECT thing_SysActive, thing_Name, thing_UniId FROM istThing WHERE thing_UniId=@thing_UniId", sql.UpdateCommand.CommandText)
        ' The delete command is an UPDATE that writes 0 into the active flag.
        Assert.Equal("UPDATE istThing SET thing_SysActive=0 WHERE thing_UniId=@thing_UniId" & vbCrLf & _
                     "SELECT thing_SysActive, thing_Name, thing_UniId FROM istThing WHERE thing_UniId=@thing_UniId", sql.DeleteCommand.CommandText)
    End Sub

    ''' <summary>Points this thread's CUPS calls at a print server; Nothing points them back at the default one.</summary>
    <Runtime.InteropServices.DllImport("libcups.so.2")>
    Private Shared Sub cupsSetServer(ByVal server As String)
    End Sub

    <Fact>
    Public Sub PrintDialogHandsThePrinterTrayCopiesAndPagesToTheReport()
        ' The report records each job in PrintJobs, which the last assertion reads.
        Dim report As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Using dlg As New PrintDialog(report), guard As New DialogGuard
            dlg.Show()
            Dim field As Func(Of String, Windows.Forms.Control) = Function(name) dlg.Controls.Find(name, True)(0)
            ' The stand-in printer of tests/run.sh, the default one, with its default tray chosen.
            Assert.Contains("FilePrinter", CType(field("PrintersCB"), Windows.Forms.ComboBox).Items.Cast(Of String))
            ' FilePrinter is the default printer, and the tray box starts at the default page
            ' settings' paper source.
            Assert.Equal("FilePrinter", field("PrintersCB").Text)
            Assert.Equal(New Drawing.Printing.PrinterSettings().DefaultPageSettings.PaperSource.SourceName, field("SourcesCB").Text)
            ' Manual Feed tray, two copies and a page range are chosen, with a letter pasted into
            ' the start page.
            field("SourcesCB").Text = "Manual Feed"
            CType(field("Issues"), Windows.Forms.NumericUpDown).Value = 2
            CType(field("ThisPages"), Windows.Forms.RadioButton).Checked = True
            field("PageFrom").Text = "a2" : field("PageTo").Text = "3" ' pasted, so the digit filter of the keys did not see it
            ' The start page a2 is no number, so OK shows the range error, which the guard closes
            ' and records; the list is then emptied for the next Check.
            CType(field("OKBTN"), Windows.Forms.Button).PerformClick()
            Assert.Equal(New String() {"Hiba Kérem adja meg a nyomtatási tartományt!"}, guard.Shown)
            guard.Shown.Clear()
            ' With pages 2 to 3 OK succeeds, and the job line traces the choices: the printer,
            ' tray Manual for Manual Feed, 2 copies, collated, pages 2-3.
            field("PageFrom").Text = "2"
            CType(field("OKBTN"), Windows.Forms.Button).PerformClick()
            guard.Check()
            Assert.Equal(Windows.Forms.DialogResult.OK, dlg.DialogResult)
            Assert.Equal(New String() {"printer=FilePrinter;tray=Manual;copies=2;collated=True;pages=2-3"}, report.PrintJobs)
        End Using
    End Sub

    <Fact>
    Public Sub PrintDialogSaysSoWhenNoPrinterIsInstalled()
        ' Only this thread's CUPS calls go to that socket; Finally points them back at the default
        ' server.
        cupsSetServer("/nonexistent/cups.sock") ' no print server there, so no printer is installed
        Try
            Assert.Empty(Drawing.Printing.PrinterSettings.InstalledPrinters)
            ' Mono keeps the last default printer it saw; a machine with no printer has none.
            GetType(Drawing.Printing.PrinterSettings).Assembly.GetType("System.Drawing.Printing.PrintingServicesUnix"). _
                GetField("default_printer", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, "")
            Using dlg As New PrintDialog(New CrystalDecisions.CrystalReports.Engine.ReportDocument), guard As New DialogGuard
                dlg.Show()
                ' With no printer the dialog shows one error as soon as it is shown, which the
                ' guard closes and records.
                Assert.Equal(New String() {"Hiba Nincs nyomtató telepítve! Kérem ellenőrizze!"}, guard.Shown)
            End Using
        Finally
            cupsSetServer(Nothing)
        End Try
    End Sub

End Class
