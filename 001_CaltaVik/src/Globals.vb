Imports C1.Win.C1Input
Imports System.Drawing.Printing
Imports CaltaVik.hu.caltavik.mitenia
Imports CaltaVik.Avail
Imports System.Net

''' <summary>
''' Shared application state and helpers; every member is Shared or a constant, so the class is used
''' without instances. The query helpers (ExecuteReader, ExecuteScalar, ExecuteNonQurey) run their
''' commands on connections built from ConnectionString, unless ExecuteReader is given a
''' transaction, and send failures to the Log dialog. LoadPermissions and LoadMessages fill the
''' permission and message caches, which GetAccess, OpenCloseInput and GetMessage read. The
''' remaining members turn dates, numbers and names into SQL literals or display text.
''' </summary>
Public Class Globals
    ''' <summary>
    ''' Pattern: a plus sign, a country code of 1–3 digits, a space, an area code of 1–5 digits, a
    ''' space, then a digit followed by digits or hyphens, with an optional slash and up to four
    ''' more digits. For example "+12 345 6-789/12" matches, while a number without the leading plus
    ''' does not.
    ''' </summary>
    Private Const PHONE_NUMBER_REGEX As String = "^\+[0-9]{1,3} [0-9]{1,5} [0-9][0-9\-]+/?[0-9]{0,4}$"
    ''' <summary>
    ''' Matches the whole string: a local part of letters, digits, underscore, dot or hyphen, an at
    ''' sign, one or more labels each ending in a dot, then a final run of letters only. A domain
    ''' ending in digits, or one with no dot after the at sign, fails.
    ''' </summary>
    Private Const INTERNET_EMAIL_REGEX As String = "^([a-zA-Z0-9_\.\-]+)\@(([a-zA-Z0-9_\-]+\.)+)([a-zA-Z]+)$"

    ''' <summary>
    ''' Date used as the "no value" date; IsEmpty treats a DateTimePicker whose text shows this day
    ''' in year.month.day form as empty.
    ''' </summary>
    Public Shared ReadOnly DEFAULT_DATETIMEVALUE As Date = New Date(1900, 1, 1)

    ''' <summary>
    ''' Reads the mail-sending flag of the travel agency linked to the active center. ExecuteScalar
    ''' keeps only the first column of the first row, so if several active centers match, only one
    ''' flag is used. No match yields Nothing, which IsMailSendingEnabledByTravelAgency turns into
    ''' False.
    ''' </summary>
    Private Const SQL_SELECT_ISMAILSENDINGENABLED_BY_TRAVELAGENCY As String = "SELECT trag_IsMailSendingEnabled FROM istTravelAgency " & _
                                                                              "INNER JOIN istCenter ON center_trag_UniId = trag_UniId " & _
                                                                              "AND center_SysActive = 1 "

    Private Const SQL_SELECT_CENTER_NAME As String = "SELECT center_Name FROM istCenter WHERE center_SysActive = 1"

    Public Shared ReadOnly EMAILADDRESS_SEPARATOR As String = ";"

    ''' <summary>
    ''' Element 0 of the command-line arguments is the program path, and MyDir is its folder with a
    ''' trailing backslash; both are computed once, when the class is first used.
    ''' </summary>
    Public Shared MyParams As String() = Environment.GetCommandLineArgs()
    Public Shared MyDir As String = (New System.IO.FileInfo(MyParams(0))).DirectoryName & "\"
    Public Shared RunTime As Boolean = False
    ''' <summary>
    ''' Each query helper that is not given a transaction builds a new SqlConnection from this value
    ''' at call time, so reassigning it before the first query redirects all of them.
    ''' </summary>
    Public Shared ConnectionString As String = "packet size=4096;user id=sa;data source=iServer1;persist security info=True;initial catalog=NUSQL;password="
    ''' <summary>
    ''' Must be set before an error is logged, because the four-argument Log overload calls
    ''' Version.ToString and would throw on Nothing.
    ''' </summary>
    Public Shared Version As Version

    ''' <summary>
    ''' Message cache shared by all forms. LoadMessages appends the rows of one form at a time, and
    ''' GetMessage looks rows up by mess_UniId, so a form's messages are found only after
    ''' LoadMessages has run for it.
    ''' </summary>
    Private Shared MessageTable As New BaseDataSet.istMessageDataTable
    ''' <summary>
    ''' Holds the rule_UniId values granted to the logged-in user; LoadPermissions rebuilds it and
    ''' GetAccess searches it.
    ''' </summary>
    Private Shared PermissionTable As New BaseDataSet.istRuleDataTable

    ''' <summary>
    ''' Late-bound main window. WriteToLog reads its name to choose between the stored-procedure log
    ''' and the istEventLog table, and Nothing selects the istEventLog insert with zero office and
    ''' user ids.
    ''' </summary>
    Public Shared MainForm As Object

    ''' <summary>
    ''' Mail body template for error reports. The Log overloads replace the %DETAILS% marker with
    ''' the exception text and, when a SQL string is passed, append it under a "Last SQL command:"
    ''' heading.
    ''' </summary>
    Public Shared emailmsg As String = _
        "==================" & Environment.NewLine & _
        "NuSQL hibajelentés" & Environment.NewLine & _
        "==================" & Environment.NewLine & _
        Environment.NewLine & _
        "Részletek:" & Environment.NewLine & _
        "%DETAILS%" & Environment.NewLine

    Public Shared MessageTableName As String = "istMessage"
    Public Shared VersionInReport As String

    Public Shared NewUpdate As Boolean = False
    Public Shared ReportDate1 As Date = DateSerial(1899, 1, 1)
    Public Shared ReportDate2 As Date = DateSerial(1899, 1, 1)
    Public Shared OfficeTechID_Client As Integer

    Public Shared EnabledModules As ProgramModulesStruct

    ''' <summary>
    ''' User 1 passes every GetAccess check whatever PermissionTable holds; the value is also
    ''' written to istEventLog and used by GetActualUserName.
    ''' </summary>
    Public Shared UserTechIdLogged As Integer

    ''' <summary>
    ''' Command timeout in seconds for ExecuteNonQurey and, when its adapterTimeout is -1, for
    ''' ExecuteReader; for SqlCommand a value of 0 means no time limit. ExecuteScalar does not apply
    ''' it and keeps the command default.
    ''' </summary>
    Public Shared DataAdapterTimeout As Integer = 0

    Public Shared Session As SessionControl

    Public Shared ConfigFileName As String = ""

    ''' <summary>
    ''' Enables or disables a control tree by the markers in each control's Tag. A tag looks like
    ''' "&lt;rule id&gt;-&lt;markers&gt;", e.g. "42-SEARCH-CONTROL", where the number before the
    ''' first hyphen is a permission rule checked with GetAccess. Controls whose tag contains
    ''' kontrol are set to the opposite of TurnOn, and controls whose tag contains KeyWord are set
    ''' to TurnOn. Tags marked CONTAINER are walked recursively.
    ''' </summary>
    Public Shared Sub OpenCloseInput(ByVal Obj As Object, ByVal TurnOn As Boolean, ByVal KeyWord As String, Optional ByVal kontrol As String = "CONTROL")
        For Each MyControl As Object In Obj.Controls
            Dim rActualContainer As String = ""
            ' Labels and controls without a tag are left untouched; an empty tag is skipped by the
            ' ElseIf below.
            If Not MyControl.GetType.Name = "Label" AndAlso Not IsNothing(MyControl.Tag) Then
                If MyControl.Tag.IndexOf("CONTAINER") <> -1 Then
                    ' Takes the text before the first hyphen. With no hyphen the length is 0 and
                    ' the prefix is empty, so IsNumeric fails and the container is descended into
                    ' without a permission check.
                    rActualContainer = MyControl.Tag.Substring(0, IIf(MyControl.Tag.IndexOf("-") > -1, MyControl.Tag.IndexOf("-"), 0))
                    ' A container whose rule the user lacks is disabled as a whole and its
                    ' children are not visited. They keep their current Enabled values but cannot
                    ' be used while the parent is disabled.
                    If IsNumeric(rActualContainer) AndAlso Not GetAccess(CInt(rActualContainer)) Then
                        MyControl.enabled = False
                    Else
                        OpenCloseInput(MyControl, TurnOn, KeyWord)
                    End If
                ElseIf Not MyControl.Tag = "" Then
                    rActualContainer = MyControl.Tag.Substring(0, IIf(MyControl.Tag.IndexOf("-") > -1, MyControl.Tag.IndexOf("-"), 0))
                    If IsNumeric(rActualContainer) Then
                        If MyControl.Tag.IndexOf(kontrol) <> -1 Then
                            ' The control is disabled whenever TurnOn is True, and enabled only if
                            ' the user also holds the rule. When a tag carries both kontrol and
                            ' KeyWord, the KeyWord assignment below runs second and decides the
                            ' final state.
                            MyControl.Enabled = Not TurnOn And GetAccess(rActualContainer)
                            If MyControl.GetType.Name = "DataGrid" Then
                                EnableDatagridScrollbars(MyControl, Not TurnOn)
                            End If
                        End If
                        If MyControl.Tag.IndexOf(KeyWord) <> -1 Then
                            MyControl.Enabled = TurnOn And GetAccess(rActualContainer)
                            If MyControl.GetType.Name = "DataGrid" Then
                                EnableDatagridScrollbars(CType(MyControl, DataGrid), TurnOn)
                            End If
                            ' Search fields are coloured by state: PaleGoldenrod when enabled,
                            ' LightYellow when disabled. The empty Catch swallows late-bound
                            ' failures on controls that have no settable backcolor.
                            Try
                                If KeyWord = "SEARCH" Then
                                    If MyControl.enabled Then
                                        MyControl.backcolor = Color.PaleGoldenrod
                                    Else
                                        MyControl.backcolor = Color.LightYellow
                                    End If
                                End If
                            Catch ex As Exception
                            End Try
                        End If
                    Else
                        ' Tags without a numeric rule prefix are switched by their markers alone,
                        ' without any permission check.
                        If MyControl.Tag.IndexOf(kontrol) <> -1 Then
                            MyControl.Enabled = Not TurnOn
                            If MyControl.GetType.Name = "DataGrid" Then
                                EnableDatagridScrollbars(MyControl, Not TurnOn)
                            End If
                        End If
                        If MyControl.Tag.IndexOf(KeyWord) <> -1 Then
                            MyControl.Enabled = TurnOn
                            If MyControl.GetType.Name = "DataGrid" Then
                                EnableDatagridScrollbars(MyControl, TurnOn)
                            End If
                            Try
                                If KeyWord = "SEARCH" Then
                                    If MyControl.enabled Then
                                        MyControl.backcolor = Color.PaleGoldenrod
                                    Else
                                        MyControl.backcolor = Color.LightYellow
                                    End If
                                End If
                            Catch ex As Exception
                            End Try
                        End If
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs a statement that returns no rows, on its own connection opened from ConnectionString,
    ''' with DataAdapterTimeout as the command timeout. On failure it shows the Log dialog with the
    ''' SQL text and returns normally, unless NoCatch is True, in which case the exception
    ''' propagates. Either way, Finally closes and disposes the connection and the command.
    ''' </summary>
    Public Shared Sub ExecuteNonQurey(ByVal CommandText As String, Optional ByVal Connection As SqlClient.SqlConnection = Nothing, Optional ByVal NoCatch As Boolean = False)
        Dim cmd As New SqlClient.SqlCommand(CommandText, New SqlClient.SqlConnection(ConnectionString))
        cmd.CommandType = CommandType.Text

        cmd.CommandTimeout = DataAdapterTimeout

        Try
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            If NoCatch Then Throw
            Log(ex, "Hiba lekérdezés közben!", "Globals.vb", CommandText)
        Finally
            cmd.Connection.Close()
            cmd.Connection.Dispose()
            cmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Queries one form's messages only when the cache has no row for it, and appends them to the
    ''' shared MessageTable. The form name has its quotes doubled both for the DataTable.Select
    ''' filter and for the SQL literal, e.g. a'b becomes a''b. A form with no rows in the database
    ''' is queried again on every call, since the filter stays empty.
    ''' </summary>
    Public Shared Sub LoadMessages(ByVal FormName As String, ByVal Connection As SqlClient.SqlConnection)
        If MessageTable.Rows.Count = 0 OrElse MessageTable.Select("mess_Form = '" & FormName.Replace("'", "''") & "'").Length = 0 Then ' Csak egyszer kérdezi le
            ExecuteReader("SELECT mess_UniId, mess_Form, mess_NameHUN, mess_NameENG, mess_NameGER FROM " & MessageTableName & _
                " WHERE mess_Form = '" & FormName.Replace("'", "''") & "'", Connection, MessageTable)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the permission cache. User 1 receives every rule in istRule, and a positive id
    ''' receives the distinct rules of all groups the user belongs to. Zero or a negative id leaves
    ''' the table empty, so GetAccess returns False for every rule unless UserTechIdLogged is 1.
    ''' </summary>
    Public Shared Sub LoadPermissions(ByVal UserTechId As Integer)
        PermissionTable.Rows.Clear()
        If UserTechId = 1 Then
            ExecuteReader("SELECT rule_UniId FROM istRule", , PermissionTable)
        ElseIf UserTechId > 0 Then
            ExecuteReader("SELECT DISTINCT grouprule_rule_UniId AS rule_UniId FROM istusergroup, istgroup, istgrouprule where usergroup_group_uniid=group_uniid and grouprule_group_uniid=group_uniid and usergroup_user_techid=" + UserTechId.ToString(), , PermissionTable)
        End If
    End Sub

    ''' <summary>
    ''' Shows the modal error form for the application's own exception type, taking the affected
    ''' form, mail template and user message from the exception itself. Unlike the general overload,
    ''' it adds no version or SQL lines to the details.
    ''' </summary>
    Public Shared Sub Log(ByVal ex As Exceptions.CaltaVikException)

        Dim MyErrorForm As New ErrorForm
        MyErrorForm.affected_form = ex.AffectedForm
        MyErrorForm.emailmsg = ex.Email
        MyErrorForm.emailmsg = MyErrorForm.emailmsg.Replace("%DETAILS%", ex.ToString)
        MyErrorForm.MsgL.Text = ex.UserMessage
        MyErrorForm.DetailTB.Text = ex.ToString
        MyErrorForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Shows the modal error form for any failure. The mail body starts from the shared emailmsg
    ''' template with %DETAILS% replaced by ex.ToString; when ex is Nothing the marker stays in the
    ''' text. The details box gets a version line, then the SQL line, then the exception text.
    ''' ShowDialog blocks the caller until the user closes the form, so each failing query in a loop
    ''' raises its own dialog.
    ''' </summary>
    Public Shared Sub Log(ByVal ex As Exception, ByVal errmsg As String, ByVal affected_form As String, ByVal sql As String)
        Dim MyErrorForm As New ErrorForm
        MyErrorForm.affected_form = affected_form
        MyErrorForm.emailmsg = emailmsg
        If Not IsNothing(ex) Then MyErrorForm.emailmsg = MyErrorForm.emailmsg.Replace("%DETAILS%", ex.ToString)
        MyErrorForm.MsgL.Text = errmsg
        MyErrorForm.DetailTB.Text = ""
        MyErrorForm.DetailTB.Text &= "Version: " & Version.ToString & Environment.NewLine
        ' Only Nothing skips the SQL section. The shorter overloads pass an empty string, so their
        ' mail body and details still get an empty "Last SQL command:" heading and "SQL: " line.
        If Not IsNothing(sql) Then MyErrorForm.emailmsg &= _
            Environment.NewLine & "Last SQL command:" & Environment.NewLine & sql 'email tartalma
        If Not IsNothing(sql) Then MyErrorForm.DetailTB.Text &= "SQL: " & sql & Environment.NewLine
        If Not IsNothing(ex) Then MyErrorForm.DetailTB.Text &= ex.ToString
        MyErrorForm.TopMost = True
        MyErrorForm.Focus()
        MyErrorForm.ShowDialog()
    End Sub

    Public Shared Sub Log(ByVal ex As Exception, ByVal errmsg As String, ByVal affected_form As String)
        Log(ex, errmsg, affected_form, "")
    End Sub

    Public Shared Sub Log(ByVal ex As Exception, ByVal errmsg As String)
        Log(ex, errmsg, "", "")
    End Sub

    ''' <summary>
    ''' Derives the user-facing text from the exception type through Ex2Msg.
    ''' </summary>
    Public Shared Sub Log(ByVal ex As Exception)
        Log(ex, Ex2Msg(ex), "", "")
    End Sub

    ''' <summary>
    ''' Fills a late-bound list control, which must offer ClearItems, AddItem and SelectedIndex,
    ''' with the matches for a postcode or a city. With PostCode True, Value is a postcode and the
    ''' control gets the city names that share it; with False, Value is a city name and the control
    ''' gets its postcodes. Only active rows with city_Hungarian=1 are read, distinct and sorted,
    ''' and the first entry is selected when any exist.
    ''' </summary>
    Public Shared Sub GetPostCodeOrCity(ByVal Control As Object, ByVal PostCode As Boolean, ByVal Value As String, Optional ByVal CityTable As String = "istCity")
        Dim dt As New DataTable

        dt.Rows.Clear()

        Control.ClearItems()

        If PostCode Then
            ExecuteReader("SELECT DISTINCT city_Name FROM " & CityTable & " WHERE city_sysactive=1 AND city_Hungarian=1 AND city_PostCode='" & _
                     Value.Replace("'", "''") & "' ORDER BY city_Name", , dt)
        Else
            ExecuteReader("SELECT DISTINCT city_PostCode FROM " & CityTable & " WHERE city_sysactive=1 AND city_Hungarian=1 AND city_Name='" & _
                Value.Replace("'", "''") & "' ORDER BY city_PostCode", , dt)
        End If

        For i As Int16 = 0 To dt.Rows.Count - 1
            If PostCode Then
                Control.AddItem(dt.Rows(i)("city_Name"))
            Else
                Control.AddItem(dt.Rows(i)("city_PostCode"))
            End If
        Next

        If dt.Rows.Count > 0 Then
            Control.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Same lookup as the overload above, but returns only the first sorted match: the loop returns
    ''' on its first pass, and an empty result gives "".
    ''' </summary>
    Public Shared Function GetPostCodeOrCity(ByVal PostCode As Boolean, ByVal Value As String, Optional ByVal CityTable As String = "istCity") As String
        Dim dt As New DataTable
        Dim i As Int16
        Dim Result As String

        dt.Rows.Clear()

        If PostCode Then
            ExecuteReader("SELECT DISTINCT city_Name FROM " & CityTable & " WHERE city_sysactive=1 AND city_Hungarian=1 AND city_PostCode='" & _
                     Value.Replace("'", "''") & "' ORDER BY city_Name", , dt)
        Else
            ExecuteReader("SELECT DISTINCT city_PostCode FROM " & CityTable & " WHERE city_sysactive=1 AND city_Hungarian=1 AND city_Name='" & _
                Value.Replace("'", "''") & "' ORDER BY city_PostCode", , dt)
        End If

        For i = 0 To dt.Rows.Count - 1
            If PostCode Then
                Result = dt.Rows(i)("city_Name")
            Else
                Result = dt.Rows(i)("city_PostCode")
            End If
            Return Result
        Next

        Return ""
    End Function

    ''' <summary>
    ''' Writes one audit event. Params 1–3 are cut to 200 characters. Param4 is shortened so that it
    ''' stays under 200 after the host and IP text from GetHostnameAndIpAddress is appended: a
    ''' 50-character host text and a 160-character Param4 give 210, so Param4 is cut to 199-50-1=148
    ''' characters and the result ends at 198. When sqlc is given, its CommandText is overwritten
    ''' and executed on the caller's connection; otherwise ExecuteNonQurey runs the statement on a
    ''' fresh connection.
    ''' </summary>
    Public Shared Sub WriteToLog(ByVal EventTypeId As Integer, ByVal FormName As String, Optional ByVal Param1 As String = "", Optional ByVal Param2 As String = "", Optional ByVal Param3 As String = "", Optional ByVal Param4 As String = "", Optional ByVal sqlc As SqlClient.SqlCommand = Nothing)
        Dim HostnameAndIpAddress As String = GetHostnameAndIpAddress()
        Dim HostnameAndIpAddressLength As Integer = HostnameAndIpAddress.Length
        Dim Params As String

        If Param1.Length >= 200 Then Param1 = Param1.Substring(0, 200)
        If Param2.Length >= 200 Then Param2 = Param2.Substring(0, 200)
        If Param3.Length >= 200 Then Param3 = Param3.Substring(0, 200)
        If Param4.Length + HostnameAndIpAddressLength >= 200 Then Param4 = Param4.Substring(0, 199 - HostnameAndIpAddressLength - 1)

        Param4 += HostnameAndIpAddress

        ' A main window named nufMain sends the event to the stored procedure, with a computer
        ' description built from the first IP address, the machine name and the program version.
        ' Other main windows write to istEventLog with the office and logged-in user ids, and with
        ' no main window both ids are 0.
        If Not MainForm Is Nothing Then
            'Insert to adminLog's command text if it is a nufMain's event
            Select Case MainForm.name
                Case "nufMain"
                    Dim ComputerName As String = GetIPAddress() & " (" & Environment.MachineName & ":" & Version.ToString & ")"

                    Params = "EXEC [dbo].[nutAdminLogSP_Insert] " & _
                            EventTypeId.ToString & _
                            ",'" & ComputerName & "','" & _
                            FormName.Replace("'", "''") & "', '" & _
                            Param1.Replace("'", "''") & "','" & _
                            Param2.Replace("'", "''") & "','" & _
                            Param3.Replace("'", "''") & "','" & _
                            Param4.Replace("'", "''") & "'"

                Case Else
                    Params = "INSERT INTO istEventLog (eventlog_eventtype_UniId, eventlog_office_TechId, eventlog_user_TechId, eventlog_Form, eventlog_Param1, eventlog_Param2, eventlog_Param3, eventlog_Param4) VALUES (" & _
                    EventTypeId.ToString & "," & _
                    OfficeTechID_Client.ToString & "," & _
                    UserTechIdLogged.ToString & ",'" & _
                    FormName.Replace("'", "''") & "', '" & _
                    Param1.Replace("'", "''") & "','" & _
                    Param2.Replace("'", "''") & "','" & _
                    Param3.Replace("'", "''") & "','" & _
                    Param4.Replace("'", "''") & "')"
            End Select

        Else
            Params = "INSERT INTO istEventLog (eventlog_eventtype_UniId, eventlog_office_TechId, eventlog_user_TechId, eventlog_Form, eventlog_Param1, eventlog_Param2, eventlog_Param3, eventlog_Param4) VALUES (" & _
                    EventTypeId.ToString & ",0,0,'" & _
                    FormName.Replace("'", "''") & "', '" & _
                    Param1.Replace("'", "''") & "','" & _
                    Param2.Replace("'", "''") & "','" & _
                    Param3.Replace("'", "''") & "','" & _
                    Param4.Replace("'", "''") & "')"
        End If

        If Not IsNothing(sqlc) Then
            sqlc.CommandText = Params
            sqlc.ExecuteNonQuery()
        Else
            ExecuteNonQurey(Params)
        End If
    End Sub

    ''' <summary>
    ''' Returns "Host: &lt;name&gt; / IP: " followed by each address of the host entry and "; ". A
    ''' failing name lookup puts " --- " in the host part. A failing address lookup puts " --- "
    ''' after whatever addresses were already appended, so neither lookup failure leaves the method.
    ''' </summary>
    Public Shared Function GetHostnameAndIpAddress() As String
        Dim MyStringBuilder As String = ""

        MyStringBuilder += "Host: "
        Try
            MyStringBuilder += Dns.GetHostName()
        Catch ex As Exception
            MyStringBuilder += " --- "
        End Try

        MyStringBuilder += " / "
        MyStringBuilder += "IP: "
        Try
            Dim IpEntry As IPHostEntry = Dns.GetHostByName(Dns.GetHostName())
            Dim IpAddress As IPAddress

            For i As Int16 = 0 To IpEntry.AddressList.Length - 1
                IpAddress = IpEntry.AddressList(i)
                MyStringBuilder += IpAddress.ToString & "; "
            Next
        Catch ex As Exception
            MyStringBuilder += " --- "
        End Try

        Return MyStringBuilder
    End Function

    ''' <summary>
    ''' Sets Enabled on the grid's own vertical and horizontal scrollbar children and makes them
    ''' visible.
    ''' </summary>
    Public Shared Sub EnableDatagridScrollbars(ByVal MyDataGrid As DataGrid, ByVal enabled As Boolean)
        For Each MyControl As Control In MyDataGrid.Controls
            If MyControl.GetType Is GetType(VScrollBar) Or MyControl.GetType Is GetType(HScrollBar) Then
                MyControl.Enabled = enabled
                MyControl.Visible = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shortcut that disables the grid's scrollbars.
    ''' </summary>
    Public Shared Sub EnableDatagridScrollbars(ByVal MyDataGrid As DataGrid)
        EnableDatagridScrollbars(MyDataGrid, False)
    End Sub

    ''' <summary>
    ''' Turns user wildcards into SQL LIKE wildcards: ? becomes _ and * becomes %, e.g. "K?v*"
    ''' becomes "K_v%".
    ''' </summary>
    Public Shared Function ReplaceJokerCharacters(ByVal text As String) As String
        Return text.Replace("?", "_").Replace("*", "%")
    End Function

    ''' <summary>
    ''' Reads the server's date through the dbo.GetDateOnly function on the caller's connection. The
    ''' connection is opened only if it was closed, and is then closed again, so an already open
    ''' connection is left as it was found.
    ''' </summary>
    Public Shared Function GetDate(ByVal connection As SqlClient.SqlConnection) As Date
        Dim cmd As New SqlClient.SqlCommand("SELECT dbo.GetDateOnly(GETDATE())", connection)
        Dim OriginalState As ConnectionState = connection.State
        If connection.State = ConnectionState.Closed Then connection.Open()
        Dim res As Date = cmd.ExecuteScalar
        If OriginalState = ConnectionState.Closed Then connection.Close()
        Return res
    End Function

    ''' <summary>
    ''' Truncates rather than rounds: a time of 10:15:59 becomes 10:15:00, and milliseconds are
    ''' dropped as well.
    ''' </summary>
    Public Shared Function RemoveSecondFromTime(ByVal timeValue As Date) As Date
        Dim ret As New Date(timeValue.Year, timeValue.Month, timeValue.Day, timeValue.Hour, timeValue.Minute, 0)
        Return ret
    End Function

    ''' <summary>
    ''' Rounds to the nearest multiple of 5, with halves away from zero. 12.5/5 = 2.5 rounds to 3,
    ''' giving 15; 12.4/5 = 2.48 rounds to 2, giving 10; -12.5 gives -15.
    ''' </summary>
    Public Shared Function CustomRound(ByVal number As Decimal) As Decimal
        Return Math.Round(number / 5, MidpointRounding.AwayFromZero) * 5
    End Function

    ''' <summary>
    ''' Builds year-month-day without zero padding, so month 3 and day 7 appear as "3" and "7"; the
    ''' result carries no quotes.
    ''' </summary>
    Public Shared Function DateToSqlDateString(ByVal d As DateTime) As String
        Return d.Year & "-" & d.Month & "-" & d.Day
    End Function

    ''' <summary>
    ''' Flattens text to one line. CR-LF pairs become two spaces first; then remaining tabs, lone
    ''' CRs and LFs each become one space, and semicolons are replaced by spaces too. An empty
    ''' string and Nothing are returned as given, because Nothing compares equal to "".
    ''' </summary>
    Public Shared Function RemoveEnterAndTab(ByVal s As String) As String
        If s <> "" Then
            s = s.Replace(vbCrLf, "  ")
            s = s.Replace(vbTab, " ")
            s = s.Replace(vbCr, " ")
            s = s.Replace(vbLf, " ")
            s = s.Replace(";", " ")
        End If

        Return s
    End Function

    ''' <summary>
    ''' Gives yyyyMMdd with zero-padded month and day, so month 3, day 7 ends in "0307"; the year is
    ''' written unpadded.
    ''' </summary>
    Public Shared Function RemoveSeparatorsFromDate(ByVal d As Date) As String
        Dim ret As String = ""

        ret += d.Year.ToString
        ret += d.Month.ToString("00")
        ret += d.Day.ToString("00")

        Return ret
    End Function

    ''' <summary>
    ''' Formats with DateTime.ToString, so custom patterns follow the current culture's names and
    ''' separators.
    ''' </summary>
    Public Shared Function CreateStringFromDate(ByVal d As DateTime, ByVal template As String) As String
        Return d.ToString(template)
    End Function

    ''' <summary>
    ''' Overwrites characters of str from index start with those of substr, without changing the
    ''' length. ("abcdef", 4, "XYZ") gives "abcdXY": the part of substr past the end is dropped. A
    ''' start at or beyond the end returns str unchanged.
    ''' </summary>
    Public Shared Function ReplaceString(ByVal start As Integer, ByVal str As String, ByVal substr As String) As String
        Dim stringCharArr As Char() = str.ToCharArray
        Dim i As Integer = 0

        Do While start < str.Length And i < substr.Length
            stringCharArr(start) = substr(i)
            start += 1
            i += 1
        Loop

        Return New String(stringCharArr)
    End Function

    ''' <summary>
    ''' Pads text to length with c. Left alignment appends the filler on the right; any other
    ''' alignment prepends it, so ("12", 5, a non-Left alignment, "0"c) gives "00012". With truncate
    ''' True, a longer text is first cut to length; with False, it is returned longer than length.
    ''' </summary>
    Public Shared Function FillRemainders(ByVal text As String, ByVal length As Integer, ByVal alignment As Enums.AlignmentType, ByVal c As Char, ByVal truncate As Boolean) As String
        If truncate AndAlso length < text.Length Then
            text = text.Substring(0, length)
        End If
        Do While text.Length < length
            If alignment = Enums.AlignmentType.Left Then
                text += c
            Else
                text = c & text
            End If
        Loop
        Return text
    End Function

    Public Shared Function FillRemainders(ByVal text As String, ByVal length As Integer, ByVal alignment As Enums.AlignmentType) As String
        Return FillRemainders(text, length, alignment, " "c, True)
    End Function

    Public Shared Function FillRemainders(ByVal text As String, ByVal length As Integer) As String
        Return FillRemainders(text, length, Enums.AlignmentType.Left, " "c, True)
    End Function

    ''' <summary>
    ''' ExecuteScalar returns the first column of the first active center row; no row yields
    ''' Nothing, which converts to 0 on return.
    ''' </summary>
    Public Shared Function GetBookkeeper(ByVal Connection As SqlClient.SqlConnection) As Integer
        Return ExecuteScalar("SELECT center_Bookkeeper_UniId FROM istCenter WHERE (center_SysActive = 1)", Connection)
    End Function

    Public Shared Function GetPaySupplierAfterConfirmed(ByVal Connection As SqlClient.SqlConnection) As Integer
        Return ExecuteScalar("SELECT center_PaySupplierAfterConfirmed FROM istCenter WHERE (center_SysActive = 1)", Connection)
    End Function

#Region " DOLPHYHASH "
    ''' <summary>
    ''' Copies the four margin columns of the first active center row into a report margin object.
    ''' At least one such row must exist, otherwise Rows(0) throws; this includes the case where the
    ''' query failed and ExecuteReader returned an empty table after logging.
    ''' </summary>
    Public Shared Function GetReportMargins(ByVal Connection As SqlClient.SqlConnection) As CrystalDecisions.Shared.PageMargins
        Dim ReportMargins As New CrystalDecisions.Shared.PageMargins
        Dim dt As DataTable

        dt = ExecuteReader("SELECT center_TopMargin, center_BottomMargin, center_LeftMargin, center_RightMargin FROM istCenter WHERE center_SysActive=1", Connection)
        ReportMargins.topMargin = dt.Rows(0)("center_TopMargin")
        ReportMargins.bottomMargin = dt.Rows(0)("center_BottomMargin")
        ReportMargins.leftMargin = dt.Rows(0)("center_LeftMargin")
        ReportMargins.rightMargin = dt.Rows(0)("center_RightMargin")

        Return ReportMargins
    End Function

    ''' <summary>
    ''' Prepends zeros until the text reaches NewLength, so (42, 5) gives "00042"; numbers already
    ''' that long or longer are returned as they are. The function name doubles as the result
    ''' variable and starts as Nothing, which concatenation treats as "".
    ''' </summary>
    Public Shared Function FillNumberWithZero(ByVal Number As Integer, ByVal NewLength As Integer) As String
        Dim NumberLength As Integer

        NumberLength = Number.ToString.Length

        For i As Integer = NumberLength To NewLength - 1
            FillNumberWithZero += "0"
        Next

        FillNumberWithZero += Number.ToString
    End Function

    ''' <summary>
    ''' Title-cases names and addresses. Words are split on spaces, then each word on hyphens and
    ''' then on dots. In each piece the first letter, found by IsAlpha after any leading
    ''' non-letters, is uppercased and the rest lowercased. The connectives in s stay lowercase
    ''' unless they are the first word, and with IsAddress the abbreviations in addresstypes stay
    ''' lowercase. With IsAddress True, "NAGY-KERTI ÁRUHÁZ u. 3" becomes "Nagy-Kerti Áruház u. 3".
    ''' Repeated spaces collapse to one, because empty pieces are skipped.
    ''' </summary>
    Public Shared Function CapitalizeString(ByVal ss As String, Optional ByVal IsAddress As Boolean = False) As String
        Dim s() As String = {"és", "a", "az", "and"}
        Dim addresstypes() As String = {"utca", "út", "ut", "u.", "em.", "fszt.", "hrsz.", "tér", "krt.", "fszt.", "sétány", "félemelet", "ép."}
        Dim sp() As String
        Dim sp1() As String
        Dim separator() As Char = {" "c}
        Dim s1 As String
        Dim Counter, Counter1 As Integer
        Dim ri_counter As Integer
        Dim pp As String

        ss = ss.Trim

        sp = ss.Split(separator)
        s1 = ""

        Counter = 0

        For Each pp In sp
            pp = pp.Trim
            If pp.Length > 0 Then
                If (Array.IndexOf(s, pp.ToLower()) = -1 Or Counter = 0) And (IsAddress = False Or Array.IndexOf(addresstypes, pp.ToLower()) = -1) Then
                    Dim separatorline() As Char = {"-"c}
                    Dim sp1_ As String() = pp.Split(separatorline)
                    Dim sp1__ As String
                    Dim subcounter1 As Integer
                    Dim first As Boolean
                    Dim last As Boolean

                    subcounter1 = 0
                    For Each sp1__ In sp1_
                        sp1__ = sp1__.Trim()
                        ' True on the last hyphen piece, which gets no trailing hyphen. An empty
                        ' piece still adds its hyphen, so "A--B" keeps both.
                        last = subcounter1 = UBound(sp1_)
                        If sp1__.Length > 0 Then
                            Dim separatorpoint() As Char = {"."c}
                            Dim sp1___() As String = sp1__.Split(separatorpoint)
                            Dim sp1____ As String
                            Dim subcounter2 As Integer
                            Dim subcounter3 As Integer
                            subcounter2 = 0
                            For Each sp1____ In sp1___
                                sp1____ = sp1____.Trim()
                                ' Despite its name, this flag is True on the last dot piece. Every
                                ' earlier piece is followed by ".", so "dr." splits into "dr" and
                                ' "" and becomes "Dr."; the empty tail adds nothing.
                                first = subcounter2 = UBound(sp1___)
                                If sp1____.Length > 0 Then
                                    subcounter3 = 0
                                    ' Skips leading characters that are not letters, so "(kert"
                                    ' becomes "(Kert", and a piece with no letter at all, such as
                                    ' "12", is left as it is.
                                    While (subcounter3 < sp1____.Length AndAlso Not IsAlpha(sp1____.Chars(subcounter3)))
                                        subcounter3 += 1
                                    End While

                                    If subcounter3 < sp1____.Length Then
                                        sp1____ = sp1____.Substring(0, subcounter3) & sp1____.Substring(subcounter3, 1).ToUpper & sp1____.Substring(subcounter3 + 1).ToLower
                                    End If

                                    If Not first Then
                                        s1 = s1 & sp1____ & "."
                                    Else
                                        s1 = s1 & sp1____
                                    End If
                                End If
                                subcounter2 += 1
                            Next
                        End If
                        If Not last Then
                            s1 = s1 & "-"
                        End If
                        subcounter1 = subcounter1 + 1
                    Next
                Else
                    s1 = s1 & pp.ToLower()
                End If

                s1 = s1 & " "
                Counter = Counter + 1
            End If
        Next

        CapitalizeString = s1.Trim()
    End Function

    ''' <summary>
    ''' Uppercases the character, then accepts A–Z or any character found in the accented capital
    ''' string, which covers the accented Hungarian vowels. Because that string contains a space, a
    ''' space also counts as a letter.
    ''' </summary>
    Public Shared Function IsAlpha(ByVal s As Char) As Boolean
        Dim lkj As String
        lkj = "ÁRVÍZTŰRŐ TÜKÖRFÚRÓGÉP"
        IsAlpha = ((UCase(s) >= "A" And UCase(s) <= "Z") Or Not lkj.IndexOf(UCase(s)) = -1)
    End Function

    ''' <summary>
    ''' Reports only the largest whole unit. Any span of at least one day gives days, so 1 day 23
    ''' hours gives "1 nap"; otherwise whole hours; otherwise whole minutes. The unit words are
    ''' Hungarian.
    ''' </summary>
    Public Shared Function CalculateUptime(ByVal diff As TimeSpan) As String
        Dim DaysResult As String
        If diff.Days >= 1 Then
            DaysResult = diff.Days.ToString & " nap"
        Else
            If diff.Hours >= 1 Then
                DaysResult = diff.Hours.ToString & " óra"
            Else
                DaysResult = diff.Minutes.ToString & " perc"
            End If
        End If
        Return DaysResult
    End Function

    ''' <summary>
    ''' DateDiff by year counts the year boundaries crossed, so one is subtracted while this year's
    ''' birthday is still ahead. DateSerial rolls an invalid day forward, so in other years a
    ''' leap-day birthday is treated as falling on the first day of March.
    ''' </summary>
    Public Shared Function CalculateAge(ByVal Today As Date, ByVal DateOfBirth As Date) As Integer
        Dim Age As Integer = DateDiff(DateInterval.Year, DateOfBirth, Today)
        Age = Age - IIf(Today < DateSerial(Year(Today), Month(DateOfBirth), Microsoft.VisualBasic.Day(DateOfBirth)), 1, 0)
        Return Age
    End Function

    Public Shared Function GenCmd(ByVal Obj As Object, ByVal Params As List(Of SqlClient.SqlParameter)) As String
        Dim CommandText As String = ""

        For Each Control As Object In Obj.Controls
            If Not Control.GetType.Name = "Label" AndAlso Not IsNothing(Control.Tag) Then
                If Control.Tag.IndexOf("CONTAINER") <> -1 Then
                    CommandText &= GenCmd(Control, Params)
                ElseIf Not Control.Tag = "" Then
                    If Control.Tag.IndexOf("SEARCH") <> -1 Then
                        If Not IsEmpty(Control) Then
                            CommandText &= WhichControl(Control, Params)
                        End If
                    End If
                End If
            End If
        Next

        Return CommandText
    End Function

    ''' <summary>
    ''' Decides whether a search control holds a value. Text boxes and C1DateEdit count when their
    ''' text is non-empty; a ComboBox when an item other than index 0 is selected; a DateTimePicker
    ''' when it does not show the default date; check and radio boxes when checked. Any other
    ''' control type reaches the end without a Return and gets the Boolean default False, so it is
    ''' always treated as filled.
    ''' </summary>
    Private Shared Function IsEmpty(ByVal Control As Object) As Boolean
        Select Case Control.GetType.Name
            Case "TextBox", "C1TextBox"
                If Control.Text.Length > 0 Then
                    Return False
                Else
                    Return True
                End If
            Case "ComboBox"
                If Control.SelectedIndex = -1 Or Control.SelectedIndex = 0 Then
                    Return True
                Else
                    Return False
                End If
            Case "DateTimePicker"
                If Control.Text = "1900.01.01." Then
                    Return True
                Else
                    Return False
                End If
            Case "CheckBox", "RadioButton"
                If Control.Checked Then
                    Return False
                Else
                    Return True
                End If
            Case "C1DateEdit"
                If Control.Text.Length = 0 Then
                    Return True
                Else
                    Return False
                End If
            Case Else
        End Select
    End Function

    ''' <summary>Adds the value as the next search parameter and gives its name.</summary>
    Private Shared Function SearchParam(ByVal Params As List(Of SqlClient.SqlParameter), ByVal Value As Object) As String
        ' Parameter names follow the list size at call time: with two parameters already present,
        ' the new one is "@p2".
        Params.Add(New SqlClient.SqlParameter("@p" & Params.Count, Value))
        Return Params(Params.Count - 1).ParameterName
    End Function

    Private Shared Function WhichControl(ByVal Control As Object, ByVal Params As List(Of SqlClient.SqlParameter)) As String
        Dim result As String
        Dim selector As String
        Dim selector1 As String
        Dim selector2 As String

        Select Case Control.GetType.Name
            Case "TextBox"
                selector = Left(Control.Name, 2)
                Select Case selector
                    Case "c_"
                        result += ", " & Right(Control.Name, Control.Name.Length - 2) & " LIKE " & SearchParam(Params, "%" & Control.Text & "%")
                    Case "n_"
                        ' String2Decimal turns unparsable text into 0, so a text box holding a
                        ' non-number searches for the value 0.
                        result += ", " & Right(Control.Name, Control.Name.Length - 2) & " = " & SearchParam(Params, String2Decimal(Control.Text))
                End Select

            Case "ComboBox"
                selector1 = Left(Control.Name, 2)
                Select Case selector1
                    Case "c_"
                        result += ", " & Right(Control.Name, Control.Name.Length - 2) & " LIKE " & SearchParam(Params, "%" & Control.Text & "%")
                    Case "n_"
                        result += ", " & Right(Control.Name, Control.Name.Length - 2) & " = " & SearchParam(Params, Control.SelectedValue)
                    Case "i_"
                        result += ", " & Right(Control.Name, Control.Name.Length - 2) & " = " & SearchParam(Params, Control.SelectedIndex)
                End Select

            Case "ListBox"
                selector2 = Left(Control.Name, 2)
                Select Case selector2
                    Case "c_"
                        result += ", " & Right(Control.Name, Control.Name.Length - 2) & " LIKE " & SearchParam(Params, "%" & Control.Text & "%")
                    Case "n_"
                        result += ", " & Right(Control.Name, Control.Name.Length - 2) & " = " & SearchParam(Params, Control.SelectedValue)
                End Select

            Case "DateTimePicker"
                selector = Left(Control.Name, 2)
                Select Case selector
                    Case "t_"
                        result += ", " & Right(Control.Name, Control.Name.Length - 2) & " LIKE " & SearchParam(Params, "%" & Control.Value.ToLongTimeString & "%")
                    Case "d_"
                        result += ", " & Right(Control.Name, Control.Name.Length - 2) & " LIKE " & SearchParam(Params, "%" & Control.Value.ToShortDateString & "%")
                End Select

            Case "CheckBox"
                result += ", " & Control.Name & " = " & SearchParam(Params, Control.Checked)

            Case "RadioButton"
                result += ", " & Control.Name & " = " & SearchParam(Params, Control.Checked)

            Case "NumericUpDown"
                result += ", " & Control.Name & " = " & SearchParam(Params, Control.Value)

            Case "C1DateEdit"
                selector1 = Left(Control.Name, 2)
                Select Case selector1
                    Case "t_"
                        result += ", " & Right(Control.Name, Control.Name.Length - 2) & " LIKE " & SearchParam(Params, "%" & Control.Value.ToLongTimeString & "%")
                    Case "d_"
                        result += ", " & Right(Control.Name, Control.Name.Length - 2) & " LIKE " & SearchParam(Params, "%" & Control.Value.ToShortDateString & "%")
                End Select

            Case "C1TextBox"
                selector1 = Left(Control.Name, 2)
                Select Case selector1
                    Case "c_"
                        result += ", " & Right(Control.Name, Control.Name.Length - 2) & " LIKE " & SearchParam(Params, "%" & Control.Text & "%")
                    Case "n_"
                        ' Unlike the TextBox case, the value is sent as text with its comma turned
                        ' into a dot, leaving the conversion to the server.
                        result += ", " & Right(Control.Name, Control.Name.Length - 2) & " = " & SearchParam(Params, Control.Text.Replace(",", "."))
                End Select

        End Select

        Return result
    End Function

    ''' <summary>
    ''' Spells the integer part of a number in Hungarian words. The input is parsed with CDbl under
    ''' the current culture and floored, so -2.5 becomes -3. Text that is not a number, zero, and
    ''' more than 12 digits each return a fixed sentence instead. "1520" gives "egyezer-ötszázhúsz":
    ''' "egy" plus "ezer-" for the thousands group, "ötszáz" for the hundreds, and "húsz" for the
    ''' tens, because the units digit is 0.
    ''' </summary>
    Public Shared Function ConvertWord(ByVal Number As String) As String
        Try
            Number = Math.Floor(CDbl(Number)).ToString
        Catch
            Return "A megadott karaktersorozat nem szám!"
        End Try
        Dim tens(), roundtens(), hundreds(), bigs() As String
        Dim number_length, i, j As Int16
        Dim number_block As Boolean
        hundreds = New String() {"", "egy", "kettő", "három", "négy", "öt", "hat", "hét", "nyolc", "kilenc"}
        tens = New String() {"", "tizen", "huszon", "harminc", "negyven", "ötven", "hatvan", "hetven", "nyolcvan", "kilencven"}
        roundtens = New String() {"", "tíz", "húsz", "harminc", "negyven", "ötven", "hatvan", "hetven", "nyolcvan", "kilencven"}
        bigs = New String() {"", "ezer-", "millió-", "milliárd-"}

        If Math.Floor(CDbl(Number)) = 0 Then Return "nulla"
        Try
            If Left(Number, 1) = "-" Then
                Number = Right(Number, Number.Length - 1)
                ConvertWord = "mínusz "
            End If
            If Number.Length > 12 Then Return "A megadott szám túl nagy!"

            number_block = False
            ' number_length is the power of ten of the digit being spelled, counting down from the
            ' highest to 0. The substring from that digit to the end, integer-divided by
            ' 10^number_length, yields the digit itself, e.g. "520" \ 100 = 5.
            For number_length = Number.Length - 1 To 0 Step -1
                ' Tens positions use the standalone forms (tíz, húsz, ...) when the following
                ' units digit is 0, and the joining forms (tizen, huszon, ...) otherwise, so 20
                ' gives "húsz" but 25 gives "huszonöt".
                If number_length Mod 3 = 1 Then
                    If Number.Substring(Number.Length - number_length, 1) = "0" Then
                        ConvertWord += roundtens(Number.Substring(Number.Length - (number_length + 1)) \ Math.Pow(10, number_length))
                    Else
                        ConvertWord += tens(Number.Substring(Number.Length - (number_length + 1)) \ Math.Pow(10, number_length))
                    End If
                Else
                    ConvertWord += hundreds(Number.Substring(Number.Length - (number_length + 1)) \ Math.Pow(10, number_length))
                End If

                ' A non-zero digit in a hundreds position is followed by "száz", so 500 gives
                ' "ötszáz"; a zero digit adds nothing.
                If number_length > 0 Then
                    If Number.Substring(Number.Length - 1 - number_length, 1) <> "0" Then
                        If number_length Mod 3 = 2 Then ConvertWord += "száz"
                    End If
                End If

                ' At each group boundary (thousand, million, billion) the digits of that group are
                ' checked, and the suffix from bigs is added only if one of them is non-zero. So
                ' 1000000 gives "egymillió" without an empty "ezer". j limits the check to the
                ' digits the leading group actually has.
                If number_length Mod 3 = 0 And number_length > 0 Then
                    If ((Number.Length - 1) \ 3) = (number_length \ 3) Then
                        j = (Number.Length - 1) Mod 3
                    Else
                        j = 2
                    End If

                    For i = 0 To j
                        If Number.Substring(Number.Length - 1 - number_length - i, 1) <> "0" Then
                            number_block = True
                            Exit For
                        End If
                    Next
                    If number_block Then
                        ConvertWord += bigs(number_length / 3)
                        number_block = False
                    End If
                End If
            Next
        Catch ex As Exception
            ' Any failure inside the spelling returns an error sentence followed by the exception
            ' text, instead of throwing.
            Return "Hiba a konvertáláskor! " & ex.ToString
        End Try
        ' Group suffixes end in a hyphen so they join the next group; the trailing one left by a
        ' round number such as 2000 is removed.
        If Right(ConvertWord, 1) = "-" Then ' End hyphen
            ConvertWord = Left(ConvertWord, ConvertWord.Length - 1)
        End If
        Return ConvertWord
    End Function

    ''' <summary>
    ''' Returns the first column of the first row, read on its own connection, or Nothing when the
    ''' query yields no row. The return value is read before Finally closes the connection. On
    ''' failure the error dialog is shown and, unless NoCatch rethrows, the function ends without a
    ''' value and returns Nothing; callers' conversions turn that into 0, False or Nothing depending
    ''' on the target type.
    ''' </summary>
    Public Shared Function ExecuteScalar(ByVal CommandText As String, Optional ByVal Connection As SqlClient.SqlConnection = Nothing, Optional ByVal NoCatch As Boolean = False) As Object
        Dim cmd As New SqlClient.SqlCommand(CommandText, New SqlClient.SqlConnection(ConnectionString))
        cmd.CommandType = CommandType.Text
        Try
            cmd.Connection.Open()
            Return cmd.ExecuteScalar
        Catch ex As Exception
            If NoCatch Then Throw
            Log(ex, "Hiba lekérdezés közben!", "Globals.vb", CommandText)
        Finally
            cmd.Connection.Close()
            cmd.Connection.Dispose()
            cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Reduces a name to uppercase letters and digits, with accents removed and everything else
    ''' dropped: "Ügyfél-Iroda 2" gives "UGYFELIRODA2". Each character is replaced throughout the
    ''' string at once. Accented letters map to their plain letter, any character not in the list
    ''' maps to a space, and the spaces are removed at the end. Each replacement swaps one character
    ''' for one, so the indexes stay valid.
    ''' </summary>
    Public Shared Function NameCompression(ByVal Name As String) As String
        Dim hunchars(), engchars() As String
        Dim i As Integer

        hunchars = New String() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", _
                                "Ö", "Ü", "Ó", _
                                "Q", "W", "E", "R", "T", "Z", "U", "I", "O", "P", "Ő", "Ú", _
                                "A", "S", "D", "F", "G", "H", "J", "K", "L", _
                                "É", "Á", "Ű", "Í", _
                                "Y", "X", "C", "V", "B", "N", "M"}
        engchars = New String() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", _
                                "O", "U", "O", _
                                "Q", "W", "E", "R", "T", "Z", "U", "I", "O", "P", "O", "U", _
                                "A", "S", "D", "F", "G", "H", "J", "K", "L", _
                                "E", "A", "U", "I", _
                                "Y", "X", "C", "V", "B", "N", "M"}

        Name = Name.ToUpper

        For i = 0 To Name.Length - 1
            If Array.IndexOf(hunchars, Name.Substring(i, 1)) > -1 Then
                Name = Name.Replace(hunchars(Array.IndexOf(hunchars, Name.Substring(i, 1))), engchars(Array.IndexOf(hunchars, Name.Substring(i, 1))))
            Else
                Name = Name.Replace(Name.Substring(i, 1), " ")
            End If
        Next
        Return Name.Replace(" ", "")
    End Function

    ''' <summary>
    ''' Fills a DataTable from a query. With a transaction, the command runs inside it on the
    ''' transaction's connection; otherwise on a new connection from ConnectionString, which
    ''' SqlDataAdapter.Fill opens and closes itself. A passed DataTable is filled in place and
    ''' returned, so rows are appended to what it already holds; otherwise a new table is made. An
    ''' adapterTimeout of -1 means DataAdapterTimeout. On failure the error dialog is shown and the
    ''' table built so far is returned, unless NoCatch rethrows.
    ''' </summary>
    Public Shared Function ExecuteReader(ByVal CommandText As String, Optional ByVal Connection As SqlClient.SqlConnection = Nothing, Optional ByVal DataTable As DataTable = Nothing, Optional ByVal NoCatch As Boolean = False, Optional ByVal MyTransAction As SqlClient.SqlTransaction = Nothing, Optional ByVal adapterTimeout As Integer = -1, Optional ByVal Params As List(Of SqlClient.SqlParameter) = Nothing) As DataTable
        Dim dt As DataTable
        Dim cmd As SqlClient.SqlCommand

        If Not IsNothing(MyTransAction) Then
            cmd = New SqlClient.SqlCommand(CommandText, MyTransAction.Connection)
            cmd.Transaction = MyTransAction
        Else
            cmd = New SqlClient.SqlCommand(CommandText, New SqlClient.SqlConnection(ConnectionString))
        End If

        ' The parameter objects are attached to this command. ADO.NET refuses to add a
        ' SqlParameter that already belongs to another command's collection, so each call needs a
        ' fresh list.
        If Not IsNothing(Params) Then cmd.Parameters.AddRange(Params.ToArray())
        If adapterTimeout = -1 Then
            cmd.CommandTimeout = DataAdapterTimeout
        Else
            cmd.CommandTimeout = adapterTimeout
        End If

        Dim da As New SqlClient.SqlDataAdapter(cmd)
        Try
            If IsNothing(DataTable) Then
                dt = New DataTable
            Else
                dt = DataTable
            End If
            da.Fill(dt)
            Return dt
        Catch ex As Exception
            If NoCatch Then Throw
            Log(ex, "Hiba lekérdezés közben!", "Globals.vb", CommandText)
        Finally
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Computes SHA-1 over the string's UTF-16 little-endian bytes (Encoding.Unicode), giving 20
    ''' bytes; equal text gives equal bytes.
    ''' </summary>
    Public Shared Function GetDolphyHash(ByVal inputstr As String) As Byte()
        Dim converter As New System.Security.Cryptography.SHA1CryptoServiceProvider
        GetDolphyHash = converter.ComputeHash(System.Text.Encoding.Unicode.GetBytes(inputstr))
    End Function

    ''' <summary>
    ''' Writes bytes as a SQL binary literal: "0x" followed by two uppercase hex digits per byte,
    ''' with single-digit values padded with 0, so bytes 10 and 255 give "0x0AFF". The array's upper
    ''' bound of Length*2+1 gives exactly 2+2·Length characters.
    ''' </summary>
    Public Shared Function Hash2Str(ByVal inputhash() As Byte) As String
        Dim ch(inputhash.Length * 2 + 1) As Char
        Dim hh As String
        Dim b As Byte
        Dim i As Integer

        ch(0) = "0"
        ch(1) = "x"
        i = 2
        For Each b In inputhash
            hh = Hex(b)
            If hh.Length = 1 Then
                ch(i) = "0"
                ch(i + 1) = hh(0)
            Else
                ch(i) = hh(0)
                ch(i + 1) = hh(1)
            End If
            i += 2
        Next
        Hash2Str = New String(ch)
    End Function
#End Region

    ''' <summary>
    ''' Returns the Hungarian text of a cached message; a blank Hungarian text or a missing row
    ''' gives a fixed "no error message" text. LoadMessages must already have loaded the message's
    ''' form. The German and English fallbacks only fill the Message object and are not returned.
    ''' </summary>
    Public Shared Function GetMessage(ByVal Message_UniId As Integer) As String
        Dim dr() As DataRow
        dr = MessageTable.Select("mess_UniId = " & Message_UniId.ToString)
        If dr.Length > 0 Then
            Dim row As DataRow = dr(0)
            Dim m As New Message(IIf(row("mess_NameHUN").ToString.Trim.Length > 0, row("mess_NameHUN"), "Nincs hibaüzenet!"), IIf(row("mess_NameGER").ToString.Trim.Length > 0, row("mess_NameGER"), "Keine Fehlermeldung!"), IIf(row("mess_NameENG").ToString.Trim.Length > 0, row("mess_NameENG"), "No error message!"))
            Return m.Hungarian
        Else
            Dim m As New Message("Nincs hibaüzenet!", "Keine Fehlermeldung!", "No error message!")
            Return m.Hungarian
        End If

    End Function

    ''' <summary>
    ''' Maps a few exception types to Hungarian user texts by comparing the full type name exactly,
    ''' so derived types such as ArgumentNullException fall through to the generic unknown-error
    ''' text.
    ''' </summary>
    Public Shared Function Ex2Msg(ByVal ex As Exception) As String
        If ex.GetType.ToString.Equals("System.Data.SqlClient.SqlException") Then
            Return "SQL hiba."
        ElseIf ex.GetType.ToString.Equals("System.InvalidCastException") Then
            Return "Illegális konverzióra történt kísérlet."
        ElseIf ex.GetType.ToString.Equals("System.ArgumentException") Then
            Return "Hibás paraméterezés."
        Else
            Return "Ismeretlen hiba történt."
        End If
    End Function

    ''' <summary>
    ''' Replaces the accented vowels listed in hunchars with their plain forms in both cases,
    ''' keeping all other characters and the case, so "Ügyfél" gives "Ugyfel". Each found character
    ''' is replaced everywhere at once, so later positions are already plain when reached.
    ''' </summary>
    Public Shared Function WithoutAccent(ByVal Str As String) As String
        Dim hunchars(), engchars() As String
        Dim i As Int16

        hunchars = New String() {"Ö", "Ü", "Ó", "Ő", "Ú", "É", "Á", "Ű", "Í", _
                                "ö", "ü", "ó", "ő", "ú", "é", "á", "ű", "í"}
        engchars = New String() {"O", "U", "O", "O", "U", "E", "A", "U", "I", _
                                "o", "u", "o", "o", "u", "e", "a", "u", "i"}

        For i = 0 To Str.Length - 1
            If Array.IndexOf(hunchars, Str.Substring(i, 1)) > -1 Then
                Str = Str.Replace(Str.Substring(i, 1), engchars(Array.IndexOf(hunchars, Str.Substring(i, 1))))
            End If
        Next

        Return Str
    End Function

    ''' <summary>
    ''' Writes month/day/year hour:minute:second.milliseconds, padding only the milliseconds to
    ''' three digits, so a time of 9:05:03.007 is written "9:5:3.007". DCtoSQLcol quotes the result.
    ''' </summary>
    Public Shared Function DateTime2SQL(ByVal dt As Date) As String
        Return dt.Month.ToString & "/" & dt.Day.ToString & "/" & dt.Year.ToString & " " & _
             dt.Hour.ToString & ":" & dt.Minute.ToString & ":" & dt.Second.ToString & "." & _
             dt.Millisecond.ToString.PadLeft(3, "0"c)
    End Function

    ''' <summary>
    ''' Builds a display table of the payments linked to an invoice, a supplier or a reservation,
    ''' chosen by FormName. Each query fills dt with cash receipts, and SignMultiplier sets the sign
    ''' of their amounts (-1 for suppliers). For isfReservation, the reservation's invoices and
    ''' supplier bills are added as well. FormName "isfInsuranceInvoice", or any unknown name,
    ''' returns the empty table with its columns.
    ''' </summary>
    Public Shared Function GetFinanceTableFor(ByVal FormName As String, ByVal ID As Integer, ByVal PriceBaseCurrencyName As String, Optional ByVal connection As SqlClient.SqlConnection = Nothing) As DataTable
        Dim dt As New DataTable 'bank or cash receipts
        Dim dti As New DataTable 'invoices
        Dim dts As New DataTable 'suppliers
        Dim dtr As New DataTable 'final
        Dim SignMultiplier As Int16 'paymode sign

        dtr = New DataTable("Finance")
        dtr.Columns.Add("cashrec_UniId", GetType(Integer))
        dtr.Columns.Add("inv_UniId", GetType(Integer))
        dtr.Columns.Add("supp_UniId", GetType(Integer))
        dtr.Columns.Add("Type", GetType(String))
        dtr.Columns.Add("Number", GetType(String))
        dtr.Columns.Add("Price", GetType(String))
        dtr.Columns.Add("PriceBase", GetType(String))
        dtr.Columns.Add("Date", GetType(String))
        dtr.Columns.Add("cashrec_BankReceiptNumber", GetType(String))

        Dim i As Int16
        Dim dr As DataRow
        Dim dri As DataRow
        Dim drs As DataRow
        Dim y As Integer
        Dim j As Int16
        Dim w As Int16

        Select Case FormName
            Case "isfInvoice"
                ExecuteReader("SELECT tokentype_Name, cashreg_cashregtype_UniId, cashreg_InOut, cashrec_UniId, cashrec_Number, cashrec_Date," & _
                              " cashrec_PriceSum, cashrec_PriceBase, cashrec_Storno, curr_Name, cashrec_BankReceiptNumber" & _
                              " FROM  istCashRegister, istCurrency, istInvoice, istCashReceipt LEFT OUTER JOIN istTokenType ON tokentype_UniId=cashrec_tokentype_techId" & _
                              " WHERE cashrec_inv_UniId=inv_UniId AND cashrec_storno=0 AND cashrec_cashreg_UniId=cashreg_UniId" & _
                              " AND cashrec_curr_UniId=curr_UniId AND (cashrec_inv_UniId=" & ID.ToString & " OR inv_inv_UniId_Advance=" & ID.ToString & ")" & _
                              " ORDER BY cashrec_Date", connection, dt)
                SignMultiplier = 1
            Case "isfSupplier"
                SignMultiplier = -1
                ExecuteReader("SELECT tokentype_Name, cashreg_cashregtype_UniId, cashreg_InOut, cashrec_UniId, cashrec_Number, cashrec_Date," & _
                              " cashrec_PriceSum, cashrec_PriceBase, cashrec_Storno, curr_Name, cashrec_BankReceiptNumber" & _
                              " FROM  istCashRegister, istCurrency,istCashReceipt LEFT OUTER JOIN istTokenType ON tokentype_UniId=cashrec_tokentype_techId" & _
                              " WHERE cashrec_storno=0 AND cashrec_cashreg_UniId=cashreg_UniId AND cashrec_curr_UniId=curr_UniId" & _
                              " AND cashrec_supp_UniId=" & ID.ToString & _
                              " ORDER BY cashrec_Date", connection, dt)
            Case "isfInsuranceInvoice"

            Case "isfReservation"
                ExecuteReader("SELECT tokentype_Name, cashreg_cashregtype_UniId, cashreg_InOut, cashrec_UniId, cashrec_Number, cashrec_Date," & _
                              " cashrec_PriceSum, cashrec_PriceBase, cashrec_Storno, curr_Name, cashrec_BankReceiptNumber" & _
                              " FROM istCashRegister, istCurrency,istCashReceipt LEFT OUTER JOIN istTokenType ON tokentype_UniId=cashrec_tokentype_techId" & _
                              " WHERE cashrec_storno=0 AND cashrec_cashreg_UniId=cashreg_UniId AND cashrec_curr_UniId=curr_UniId" & _
                              " AND cashrec_res_TechId=" & ID.ToString & _
                              " ORDER BY cashrec_Date", connection, dt)
                'betettem a numberet és pricebase-t csakúgy mint a pénztárbizonylatnál
                ExecuteReader("SELECT inv_UniId, invtype_Name, inv_Number, inv_Price, inv_MakeOutDate, curr_Name " & _
                              " FROM istInvoice, istInvoiceType, istCurrency" & _
                              " WHERE inv_invtype_UniId=invtype_UniId AND curr_UniId=inv_curr_UniId" & _
                              " AND inv_res_TechId=" & ID.ToString & _
                              " ORDER BY inv_MakeOutDate", connection, dti)

                ' Both supplier queries fill dts. The second one appends the bills found through
                ' supplier detail lines whose reservation number equals this reservation's number
                ' once both are cast to bigint.
                ExecuteReader("SELECT supp_UniId, supptype_Name, supp_Number, supp_Price, supp_MakeOutDate, curr_Name " & _
                              " FROM istSupplier, istSupplierType, istCurrency" & _
                              " WHERE supp_supptype_UniId=supptype_UniId AND curr_UniId=supp_curr_UniId" & _
                              " AND supp_res_TechId=" & ID.ToString & _
                              " ORDER BY supp_MakeOutDate", , dts)
                ExecuteReader("SELECT supp_UniId, supptype_Name, supp_Number, suppdet_NetPrice+suppdet_VATPrice AS supp_Price, supp_MakeOutDate, curr_Name" & _
                    " FROM istSupplier, istSupplierType, istCurrency, istSupplierDetail" & _
                    " WHERE supp_supptype_UniId=supptype_UniId AND curr_UniId=supp_curr_UniId" & _
                    " AND CAST(suppdet_reservationnumber as bigint) IN (SELECT CAST(res_Number AS bigint) from istReservation WHERE res_TechId=" & ID.ToString & ")" & _
                    " AND suppdet_supp_UniId=supp_uniid" & _
                    " ORDER BY supp_MakeOutDate", , dts)
                SignMultiplier = 1
            Case "Reservation"
                ExecuteReader("SELECT tokentype_Name, cashreg_cashregtype_UniId, cashreg_InOut, cashrec_UniId, cashrec_Number, cashrec_Date," & _
                                           " cashrec_PriceSum, cashrec_PriceBase, cashrec_Storno, curr_Name, cashrec_BankReceiptNumber" & _
                                           " FROM  istCashRegister, istCurrency,istCashReceipt LEFT OUTER JOIN istTokenType ON tokentype_UniId=cashrec_tokentype_techId" & _
                                           " WHERE cashrec_inv_UniId=0 AND cashrec_supp_UniId=0 AND cashrec_insinv_UniId=0 AND cashrec_storno=0" & _
                                           " AND cashrec_cashreg_UniId=cashreg_UniId AND cashrec_curr_UniId=curr_UniId AND cashrec_res_TechId=" & _
                                           ID.ToString & " ORDER BY cashrec_Date", connection, dt)
                SignMultiplier = 1
        End Select

        If dt.Rows.Count > 0 Then


            For j = 0 To dt.Rows.Count - 1

                ' The sign is reset for each row; only cash register type 1 changes it below.
                y = SignMultiplier
                dr = dtr.NewRow()
                dr("cashrec_UniId") = dt.Rows(j)("cashrec_UniId")
                dr("inv_UniId") = 0
                dr("supp_UniId") = 0

                Select Case dt.Rows(j)("cashreg_cashregtype_UniId")
                    ' Type 1 receipts flip the sign for expenses. On the supplier form an expense
                    ' receipt of 1000 gets y = -1 × -1 = 1 and shows as positive, while an income
                    ' receipt shows -1000. Types 2–5, 9 and 10 get a fixed label, type 3 takes the
                    ' token type name, and any other type leaves Type empty.
                    Case 1
                        If dt.Rows(j)("cashreg_InOut") Then
                            dr("Type") = "Bevételi pénztárbizonylat"
                            y = SignMultiplier
                        Else
                            dr("Type") = "Kiadási pénztárbizonylat"
                            y = -1 * SignMultiplier
                        End If
                    Case 2
                        dr("Type") = "Átutalás"
                    Case 3
                        dr("Type") = dt.Rows(j)("tokentype_Name")
                    Case 4
                        dr("Type") = "Hitelkártya"
                    Case 5
                        dr("Type") = "Hitelkártya CRS"
                    Case 9
                        dr("Type") = "Hitelkártya fapad"
                    Case 10
                        dr("Type") = "Kézi pénztár"
                End Select
                ' The number gets "/" and the last two digits of the receipt's four-digit year,
                ' taken by removing the first two characters.
                dr("Number") = dt.Rows(j)("cashrec_Number") + "/" + CType(dt.Rows(j)("cashrec_Date"), DateTime).Year.ToString.Remove(0, 2)
                dr("Date") = CType(dt.Rows(j)("cashrec_Date"), DateTime).ToShortDateString

                dr("Price") = (y * dt.Rows(j)("cashrec_PriceSum")).ToString + " " + dt.Rows(j)("curr_Name")
                ' PriceBase carries the caller's base-currency name, while the invoice and
                ' supplier rows below repeat their own price and currency in both columns.
                dr("PriceBase") = (y * dt.Rows(j)("cashrec_PriceBase")).ToString & " " & PriceBaseCurrencyName
                dr("cashrec_BankReceiptNumber") = dt.Rows(j)("cashrec_BankReceiptNumber")
                dtr.Rows.Add(dr)
            Next
        End If


        ' Invoice and supplier rows are appended after all receipts, with zeros in the two id
        ' columns that do not apply; supplier numbers get no year suffix.
        If FormName = "isfReservation" Then

            If dti.Rows.Count > 0 Then

                For w = 0 To dti.Rows.Count - 1
                    dri = dtr.NewRow()
                    dri("cashrec_UniId") = 0
                    dri("supp_UniId") = 0
                    dri("inv_UniId") = dti.Rows(w)("inv_UniId")
                    dri("Type") = dti.Rows(w)("invtype_Name")
                    dri("Number") = dti.Rows(w)("inv_Number") + "/" + CType(dti.Rows(w)("inv_MakeOutDate"), DateTime).Year.ToString.Remove(0, 2)
                    dri("Date") = CType(dti.Rows(w)("inv_MakeOutDate"), DateTime).ToShortDateString
                    dri("Price") = dti.Rows(w)("inv_Price").ToString + " " + dti.Rows(w)("curr_Name")
                    dri("PriceBase") = dti.Rows(w)("inv_Price").ToString + " " + dti.Rows(w)("curr_Name")
                    dri("cashrec_BankReceiptNumber") = ""
                    dtr.Rows.Add(dri)
                Next
            End If

            If dts.Rows.Count > 0 Then

                For w = 0 To dts.Rows.Count - 1
                    drs = dtr.NewRow()
                    drs("cashrec_UniId") = 0
                    drs("inv_UniId") = 0
                    drs("supp_UniId") = dts.Rows(w)("supp_UniId")
                    drs("Type") = dts.Rows(w)("supptype_Name")
                    drs("Number") = dts.Rows(w)("supp_Number")
                    drs("Date") = CType(dts.Rows(w)("supp_MakeOutDate"), DateTime).ToShortDateString
                    drs("Price") = dts.Rows(w)("supp_Price").ToString + " " + dts.Rows(w)("curr_Name")
                    drs("PriceBase") = dts.Rows(w)("supp_Price").ToString + " " + dts.Rows(w)("curr_Name")
                    drs("cashrec_BankReceiptNumber") = ""
                    dtr.Rows.Add(drs)
                Next
            End If
        End If

        Return dtr
    End Function

    ''' <summary>
    ''' DBNull gives 0; any other value goes through CDec, so Nothing also gives 0 and text is
    ''' parsed with the current culture.
    ''' </summary>
    Public Shared Function DBNull2Zero(ByVal Value As Object) As Decimal
        If Value Is DBNull.Value Then
            Return 0
        Else
            Return CDec(Value)
        End If
    End Function

    ''' <summary>
    ''' Returns one value of a row as a SQL literal followed by a comma, for building VALUES lists;
    ''' the caller removes the last comma. Null gives NULL, strings are quoted with doubled quotes,
    ''' dates go through DateTime2SQL in quotes, and booleans give 1 or 0. Decimals get a dot as
    ''' separator, and byte arrays, detected by their ToString text, become a 0x literal through
    ''' Hash2Str.
    ''' </summary>
    Public Shared Function DCtoSQLcol(ByVal dr As DataRow, ByVal dc As DataColumn) As String

        If IsDBNull(dr(dc.ColumnName)) Then
            Return "NULL,"
        ElseIf System.Type.GetTypeCode(dc.DataType) = TypeCode.String Then
            Return "'" & dr(dc.ColumnName).ToString.Replace("'", "''") & "',"
        ElseIf System.Type.GetTypeCode(dc.DataType) = TypeCode.DateTime Then
            Return "'" & DateTime2SQL(dr(dc.ColumnName)) & "',"
        ElseIf System.Type.GetTypeCode(dc.DataType) = TypeCode.Boolean Then
            Return IIf(CType(dr(dc.ColumnName), Boolean), "1,", "0,")
        ElseIf System.Type.GetTypeCode(dc.DataType) = TypeCode.Decimal Then
            Return dr(dc.ColumnName).ToString.Replace(",", ".") & ","
        ElseIf dr(dc.ColumnName).ToString.Equals("System.Byte[]") Then
            Return Hash2Str(dr(dc.ColumnName)) & ","
        Else
            Return dr(dc.ColumnName).ToString & ","
        End If
    End Function

    ''' <summary>
    ''' True when LoadPermissions loaded the rule into PermissionTable, or when the logged-in user
    ''' is 1; before any load, every other user gets False.
    ''' </summary>
    Public Shared Function GetAccess(ByVal RuleID As Integer, Optional ByVal Connection As SqlClient.SqlConnection = Nothing) As Boolean
        Dim rows() As DataRow

        rows = PermissionTable.Select("rule_UniId = " & RuleID.ToString)
        If rows.Length > 0 Or UserTechIdLogged = 1 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' ExecuteScalar returns Nothing both when no membership row exists and after logging a failed
    ''' query, so both cases give False. The Catch only sees errors that escape ExecuteScalar.
    ''' </summary>
    Public Shared Function UserIsInGroup(ByVal UserTechId As Integer, ByVal GroupID As Integer) As Boolean
        Try
            Return Not IsNothing(ExecuteScalar("SELECT usergroup_group_UniId FROM istUserGroup WHERE usergroup_user_TechId=" & UserTechId.ToString & _
                    " AND usergroup_group_UniId=" & GroupID.ToString))
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the text null for DBNull or for the zero Date value. Otherwise it returns a quoted
    ''' month/day/year literal, without padding or time. The value must be DBNull or convertible by
    ''' CDate.
    ''' </summary>
    Public Shared Function Date2SqlStr(ByVal [Date] As Object) As String
        If IsDBNull([Date]) OrElse CDate([Date]) = New Date Then
            Return "null"
        Else
            Dim d As Date = CType([Date], Date)

            Return "'" & d.Month.ToString & "/" & d.Day.ToString & "/" & d.Year.ToString & "'"
        End If
    End Function

    ''' <summary>
    ''' Like Date2SqlStr, but with two-digit month and day and no null handling.
    ''' </summary>
    Public Shared Function Date2SqlStrExact(ByVal d As Date) As String
        Dim DayString As String = Right("0" & d.Day.ToString, 2)
        Dim MonthString As String = Right("0" & d.Month.ToString, 2)
        Dim YearString As String = d.Year.ToString

        Return "'" & MonthString & "/" & DayString & "/" & YearString & "'"
    End Function

    ''' <summary>
    ''' Counts rows with this key whose timestamp column differs from the bytes read earlier, which
    ''' Hash2Str writes as a 0x literal. True means the row has changed since it was read; a deleted
    ''' row counts 0 and gives False.
    ''' </summary>
    Public Shared Function CheckConcurrencyForUniId(ByVal TableName As String, ByVal TSField As String, ByVal TSValue As Byte(), ByVal KeyField As String, ByVal KeyValue As Integer) As Boolean
        Return CType(ExecuteScalar("SELECT ISNULL(COUNT(*),0) FROM " & TableName & " WHERE " & TSField & "<>" & Hash2Str(TSValue) & " AND " & _
                        KeyField & "=" & KeyValue.ToString), Integer) > 0
    End Function

    ''' <summary>
    ''' True when a row with the same tech id has a larger uni id than the one held.
    ''' </summary>
    Public Shared Function CheckConcurrencyForTechId(ByVal TableName As String, ByVal TechIdField As String, ByVal TechIdValue As Integer, ByVal UniIdField As String, ByVal UniIdValue As Integer) As Boolean
        Return CType(ExecuteScalar("SELECT ISNULL(COUNT(*),0) FROM " & TableName & " WHERE " & TechIdField & "=" & TechIdValue.ToString & " AND " & _
                        UniIdField & ">" & UniIdValue.ToString), Integer) > 0
    End Function

    ''' <summary>
    ''' Splits a line of fields that are each wrapped in double quotes and separated by commas.
    ''' Every quote-comma-quote sequence collapses to one quote, the outer quotes are removed, and
    ''' the rest is split on quotes. So "a","","c" gives a, an empty field and c, because the empty
    ''' field leaves two adjacent quotes.
    ''' </summary>
    Public Shared Function ParseRefDataLine(ByVal line As String) As String()
        line = line.Replace(""",""", """")
        If line.StartsWith("""") Then line = line.Remove(0, 1)
        If line.EndsWith("""") Then line = line.Remove(line.Length - 1, 1)
        Return line.Split(""""c)
    End Function

    ''' <summary>
    ''' Packs the thirteen module flags into the bits 1 to 4096 and XORs the result with (center id
    ''' × 10000) mod 8192. Center 1 gives 10000 mod 8192 = 1808, so Reservation plus Finance (3)
    ''' encode to 3 Xor 1808 = 1811. DecodeModulesCode reverses this with the same center id.
    ''' </summary>
    Public Shared Function EncodeModulesCode(ByVal mods As ProgramModulesStruct, ByVal center_mitenia_UniId As Integer) As Integer
        Dim ret As Integer
        Dim rand As Integer = (center_mitenia_UniId * 10000) Mod 8192

        ret = 0
        If mods.Complaint Then ret += 4096
        If mods.HR Then ret += 2048
        If mods.Stock Then ret += 1024
        If mods.B2C Then ret += 512
        If mods.B2B Then ret += 256
        If mods.LeadersInfo Then ret += 128
        If mods.Insurance Then ret += 64
        If mods.BookKeeping Then ret += 32
        If mods.FlightTickets Then ret += 16
        If mods.Travelin Then ret += 8
        If mods.Travelmaking Then ret += 4
        If mods.Finance Then ret += 2
        If mods.Reservation Then ret += 1

        Return ret Xor rand
    End Function

    ''' <summary>
    ''' XORs the code with the same center-derived value and reads each flag from its bit, so 1811
    ''' with center 1 gives back Reservation and Finance. A raw code of 0 returns Nothing before any
    ''' bit is read, and bits above 4096 are ignored.
    ''' </summary>
    Public Shared Function DecodeModulesCode(ByVal code As Integer, ByVal center_MiteNia_UniId As Integer) As ProgramModulesStruct
        Dim rand As Integer

        Dim ret As ProgramModulesStruct
        Dim d As Integer

        rand = (center_MiteNia_UniId * 10000) Mod 8192
        d = code Xor rand

        If code = 0 Then
            Return Nothing
        Else
            With ret
                .Reservation = (d And 1) <> 0
                .Finance = (d And 2) <> 0
                .Travelmaking = (d And 4) <> 0
                .Travelin = (d And 8) <> 0
                .FlightTickets = (d And 16) <> 0
                .BookKeeping = (d And 32) <> 0
                .Insurance = (d And 64) <> 0
                .LeadersInfo = (d And 128) <> 0
                .B2B = (d And 256) <> 0
                .B2C = (d And 512) <> 0
                .Stock = (d And 1024) <> 0
                .HR = (d And 2048) <> 0
                .Complaint = (d And 4096) <> 0
            End With
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Returns the first address of the local host entry as text; unlike GetHostnameAndIpAddress,
    ''' it does not catch a failed lookup.
    ''' </summary>
    Public Shared Function GetIPAddress() As String
        Dim ipEntry As IPHostEntry = Dns.GetHostByName(Dns.GetHostName())

        Return ipEntry.AddressList(0).ToString
    End Function

    ''' <summary>
    ''' Creates the web service client from a center row, taking the URL from center_NUraIP. An
    ''' explicit proxy is used when a host is set and the port is positive, with credentials only if
    ''' a login is given; otherwise the system default proxy is used. Each call creates its own
    ''' cookie container, so cookies are kept only across calls on the returned object. The timeout
    ''' is 300000 ms, which is five minutes.
    ''' </summary>
    Public Shared Function SetUpMiteniaService(ByVal CenterRow As DataRow) As CaltaVik.hu.caltavik.mitenia.MiteniaService
        Dim svc As New CaltaVik.hu.caltavik.mitenia.MiteniaService()
        Dim CookieContainer As New Net.CookieContainer()

        svc.Url = CenterRow("center_NUraIP")

        If CenterRow("center_ProxyHost").Length > 0 And CenterRow("center_ProxyPort") > 0 Then
            Dim ProxyUrl As String = CenterRow("center_ProxyHost")
            Dim ProxyPort As Integer = CenterRow("center_ProxyPort")
            Dim ProxyUser As String = CenterRow("center_ProxyLogin")
            Dim ProxyPassword As String = CenterRow("center_ProxyPassword")


            Dim myProxy As New System.Net.WebProxy(ProxyUrl, ProxyPort)
            If ProxyUser.Length > 0 Then
                Dim myCred As New System.Net.NetworkCredential(ProxyUser, ProxyPassword)
                myProxy.Credentials = myCred
            End If
            svc.Proxy() = myProxy
        Else
            svc.Proxy = WebProxy.GetDefaultProxy
        End If

        If Not svc.Proxy.GetProxy(New Uri(svc.Url)).ToString = svc.Url Then
            Dim authenticated As String = "Using "
            If Not IsNothing(svc.Proxy.Credentials) Then
                authenticated &= "auth"
            End If
        End If

        svc.CookieContainer = CookieContainer

        svc.Timeout = 300000

        Return svc
    End Function

    ''' <summary>
    ''' Follows one VAT change. If a change record starts from this VAT's tech id and the fulfilment
    ''' date is on or after its date, it returns the highest uni id of the target tech id; otherwise
    ''' the given id. Only the first change row is considered.
    ''' </summary>
    Public Shared Function GetVATUniId(ByVal vat_UniId As Integer, ByVal FulFilmentDate As Date) As Integer
        Dim dt As New DataTable
        ExecuteReader("SELECT * FROM istVATChange, istVAT WHERE vatchange_vat_TechId_From=vat_TechId AND vat_UniId=" & vat_UniId.ToString, , dt)
        If dt.Rows.Count = 0 Then
            Return vat_UniId
        Else
            If FulFilmentDate >= dt.Rows(0)("vatchange_Date") Then
                Return ExecuteScalar("SELECT TOP 1 vat_UniId FROM istVAT WHERE vat_TechId=" & dt.Rows(0)("vatchange_vat_TechId_To").ToString & _
                        " ORDER BY vat_UniId DESC")
            Else
                Return vat_UniId
            End If
        End If
    End Function

    ''' <summary>
    ''' Commas become dots and the text is parsed with en-US rules, so "3,5" gives 3.5. Text with
    ''' both separators, such as "1,234.5", becomes "1.234.5" and fails; any failure gives 0.
    ''' </summary>
    Public Shared Function str2dbl(ByVal s As String) As Double
        Dim e As Exception
        Try
            Return Double.Parse(s.Replace(",", "."), _
                System.Globalization.CultureInfo.CreateSpecificCulture("en-US"))
        Catch e
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Parses with the current culture; invalid, empty, Nothing or out-of-range text gives 0.
    ''' </summary>
    Public Shared Function str2int32(ByVal s As String) As Integer
        Dim e As Exception
        Try
            Return Integer.Parse(s)
        Catch e
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Builds a DataTable filter over paymode_UniId from the register types of the rows, so types 1
    ''' and 4 give "paymode_UniId=1 OR paymode_UniId=4". The trailing four-character " OR " is
    ''' removed, and an empty table gives "".
    ''' </summary>
    Public Shared Function GetPaymodeFilter(ByVal _CashRegisterTable As DataTable) As String
        Dim ret As String = ""
        For Each row As DataRow In _CashRegisterTable.Rows
            ret &= "paymode_UniId=" & row("cashreg_cashregtype_UniId").ToString & " OR "
        Next

        If ret.Length > 0 Then
            ret = ret.Substring(0, ret.Length - 4)
        End If

        Return ret
    End Function

    ''' <summary>
    ''' Lists the active insurance companies that have an active card range valid at the server's
    ''' current time. A null start or end leaves that side open, and DISTINCT lists a company with
    ''' several ranges once.
    ''' </summary>
    Public Shared Function GetAvailableInsuranceCompanies() As DataTable
        Dim commandText As String = "select distinct insco_TechId, insco_Name, insco_CompanyName from istInsuranceCompany, istInsuranceCardRange where insco_SysActive=1 and inscardrange_SysActive=1 and insco_TechId=inscardrange_insco_TechId and ((inscardrange_DateFrom<=GETDATE() or inscardrange_DateFrom is null) and (GETDATE()<=inscardrange_DateTo or inscardrange_DateTo IS NULL))"

        Return ExecuteReader(commandText)
    End Function

    ''' <summary>
    ''' Counts the controls under obj that carry an ErrorProvider message. The visible and enabled
    ''' filter is applied before descending, so children of a filtered-out container are not
    ''' counted. With blink, the message is cleared and set again, so the provider sees a changed
    ''' error and can blink again under its blink style.
    ''' </summary>
    Public Shared Function GetObjectErrorCounter(ByVal obj As Object, ByVal errorprov As ErrorProvider, ByVal blink As Boolean, ByVal OnlyVisible As Boolean, ByVal OnlyEnabled As Boolean) As Integer
        Dim ret As Integer = 0
        Dim errormessage As String
        For Each Control As Object In obj.Controls
            If (Not OnlyVisible Or Control.visible) And (Not OnlyEnabled Or Control.enabled) Then
                ret += GetObjectErrorCounter(Control, errorprov, blink, OnlyVisible, OnlyEnabled)
                If errorprov.GetError(Control).Length > 0 Then
                    If blink Then
                        errormessage = errorprov.GetError(Control)
                        errorprov.SetError(Control, "")
                        errorprov.SetError(Control, errormessage)
                    End If
                    ret += 1
                End If
            End If
        Next
        Return ret
    End Function

    ''' <summary>
    ''' Walks the tree the same way as GetObjectErrorCounter, clears each error it finds and returns
    ''' how many were cleared.
    ''' </summary>
    Public Shared Function ClearErrorsRecursive(ByVal obj As Object, ByVal errorprov As ErrorProvider, ByVal OnlyVisible As Boolean, ByVal OnlyEnabled As Boolean) As Integer
        Dim ret As Integer = 0
        Dim errormessage As String
        For Each Control As Object In obj.Controls
            If (Not OnlyVisible Or Control.visible) And (Not OnlyEnabled Or Control.enabled) Then
                ret += ClearErrorsRecursive(Control, errorprov, OnlyVisible, OnlyEnabled)
                If errorprov.GetError(Control).Length > 0 Then
                    errorprov.SetError(Control, "")
                    ret += 1
                End If
            End If
        Next
        Return ret
    End Function

    ''' <summary>
    ''' Returns the server time including the time of day; a failed query is logged and the
    ''' resulting Nothing converts to the zero Date value.
    ''' </summary>
    Public Shared Function SqlGetdate() As Date
        Return ExecuteScalar("SELECT GETDATE()")
    End Function

    ''' <summary>
    ''' Rewrites "~" as " LIKE " and wraps the quoted literal right after it in % signs. Phase 1
    ''' waits for the opening quote, which becomes "'%" and moves to phase 2; there the closing
    ''' quote becomes "%'" and the phase returns to 0. So "name~'kov'" gives "name LIKE '%kov%'".
    ''' Any other character right after "~" resets the phase, so "name~ 'kov'" keeps its quotes
    ''' unchanged; quotes in phase 0 are copied as they are.
    ''' </summary>
    Public Shared Function MakeQueryStringLikeSQL(ByVal input As String) As String
        Dim ret, s As String
        Dim i As Integer
        Dim phase As Byte
        Dim setnot As Boolean

        ret = ""
        Dim str2 As String
        phase = 0
        i = 0
        setnot = False
        While i < input.Length
            If input.Substring(i).StartsWith("~") Then
                setnot = False
                ret &= " LIKE "
                i += 1
                phase = 1
            ElseIf input.Substring(i).StartsWith("'") And phase > 0 Then
                If phase = 1 Then
                    If setnot Then ret &= "'" Else ret &= "'%"
                ElseIf phase = 2 Then
                    If setnot Then ret &= "'" Else ret &= "%'"
                End If
                i += 1
                phase = ((phase + 1) Mod 3)
            Else
                ret &= input.Chars(i)
                i += 1
                If phase = 1 Then phase = 0
            End If
        End While

        Return ret
    End Function

    ''' <summary>
    ''' Removes the comparison and search markers, the two-character ones first so that "&lt;=" does
    ''' not leave "=". It then doubles single quotes for a SQL literal, so "&lt;=a'b" gives "a''b".
    ''' </summary>
    Public Shared Function ClearInputBoxText(ByVal input As String) As String
        input = input.Replace("<=", "")
        input = input.Replace(">=", "")
        input = input.Replace("~", "")
        input = input.Replace("#", "")
        input = input.Replace("=", "")
        input = input.Replace("<", "")
        input = input.Replace(">", "")
        input = input.Replace("'", "''")
        Return input
    End Function

    ''' <summary>
    ''' Currency 1 rounds to whole units and others to two decimals. Math.Round on Decimal rounds
    ''' halves to even, so 2.5 gives 2 and 3.5 gives 4.
    ''' </summary>
    Public Shared Function RoundPrice(ByVal price As Decimal, ByVal curr_UniId As Integer) As Decimal
        If curr_UniId = 1 Then
            Return Math.Round(price)
        Else
            Return Math.Round(price, 2)
        End If
    End Function

    ''' <summary>
    ''' When both separators occur, the one that does not come last is taken as a thousands
    ''' separator and removed, so "1.234,56" becomes "1234,56". The rest is normalised to the
    ''' current culture's currency decimal separator before parsing, so "1,234" on its own reads as
    ''' 1.234. Failure gives 0.
    ''' </summary>
    Public Shared Function String2Decimal(ByVal str As String) As Decimal
        Dim e As Exception
        Try
            If str.Contains(".") And str.Contains(",") Then str = str.Replace(IIf(str.LastIndexOf(",") > str.LastIndexOf("."), ".", ","), "")
            If System.Globalization.NumberFormatInfo.CurrentInfo.CurrencyDecimalSeparator = "," Then
                Return Decimal.Parse(str.Replace(".", ","))
            ElseIf System.Globalization.NumberFormatInfo.CurrentInfo.CurrencyDecimalSeparator = "." Then
                Return Decimal.Parse(str.Replace(",", "."))
            Else
                Return Decimal.Parse(str)
            End If
        Catch e
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Same behaviour as str2int32.
    ''' </summary>
    Public Shared Function String2Integer(ByVal str As String) As Integer
        Dim e As Exception
        Try
            Return Integer.Parse(str)
        Catch e
            Return 0
        End Try
    End Function

    Public Shared Function CheckPhoneNumberFormat(ByVal number As String) As Boolean
        Dim regex As New System.Text.RegularExpressions.Regex(PHONE_NUMBER_REGEX)

        Return True
    End Function

    ''' <summary>
    ''' The pattern is anchored at both ends, so the whole string must match; Regex.Match throws on
    ''' Nothing.
    ''' </summary>
    Public Shared Function CheckInternetEmailFormat(ByVal email As String) As Boolean
        Dim regex As New System.Text.RegularExpressions.Regex(INTERNET_EMAIL_REGEX)
        Return regex.Match(email).Success
    End Function

    ''' <summary>
    ''' Rounds half away from zero by shifting. The absolute value is multiplied by 10^NumDigits,
    ''' 0.5 is added, the result is floored, and the sign is restored. Round(2.345, 2) gives 234.5 +
    ''' 0.5 = 235, so 2.35, and -2.345 gives -2.35. With UseBankersRounding, an exact half that
    ''' lands on an odd whole number is lowered by one: 2.345 gives 234, so 2.34, while 2.355 gives
    ''' 236 and stays 2.36.
    ''' </summary>
    Public Shared Function Round(ByVal Number As Decimal, ByVal NumDigits As Long, Optional ByVal UseBankersRounding As Boolean = False) As Decimal
        Dim Shift As Decimal
        Dim Sgn As Integer

        ' Test for numeric, and raise a type mismatch if not.
        If Not IsNumeric(Number) Then Err.Raise(5)
        Shift = CDec(10.0 ^ CDec(NumDigits))     ' Set "shift factor"
        Sgn = Math.Sign(Number)                  ' Store sign
        Number = Math.Abs(Number)                ' Work with absolute number
        Dim x As Object = (Number * Shift) + 0.5  ' Shift decimal and round
        If UseBankersRounding Then
            ' x is whole only if the shifted value ended in exactly .5, which is the only case the
            ' even rule applies to.
            If Int(x) = x Then                       ' Already a whole number
                If x Mod 2 = 1 Then x -= 1  ' Make sure it's an even whole number
            End If
        End If
        Round = Sgn * Int(x) / Shift          ' Shift back and restore sign
    End Function

    Public Shared Function IsMailSendingEnabledByTravelAgency() As Boolean
        Return ExecuteScalar(SQL_SELECT_ISMAILSENDINGENABLED_BY_TRAVELAGENCY)
    End Function

    ''' <summary>
    ''' Checks rule 155 through GetAccess, so user 1 always passes.
    ''' </summary>
    Public Shared Function IsMailSendingEnabledByUserPermission() As Boolean
        Return GetAccess(155)
    End Function

    ''' <summary>
    ''' And evaluates both sides, so the agency query runs even when the user lacks the permission.
    ''' </summary>
    Public Shared Function IsMailSendingEnabled() As Boolean
        Return IsMailSendingEnabledByTravelAgency() And IsMailSendingEnabledByUserPermission()
    End Function

    ''' <summary>
    ''' Returns the name of the active center through ExecuteScalar, or Nothing when no active
    ''' center row exists.
    ''' </summary>
    Public Shared Function GetCenterName() As String
        Return ExecuteScalar(SQL_SELECT_CENTER_NAME, New System.Data.SqlClient.SqlConnection(ConnectionString))
    End Function

    ''' <summary>
    ''' Checks whether the runtime list shown by the framework form contains the required version
    ''' string. InStr gives its position, and any position above 0 counts as True. When the string
    ''' is found, the form is closed and True returned; otherwise the form is shown modally if
    ''' showform is True, and False is returned.
    ''' </summary>
    Public Shared Function CheckNetVersion(ByVal showform As Boolean) As Boolean
        Dim frmFramework As New isfFramework(True)
        Dim versionText As String = frmFramework.VersionsRTB.Text

        If InStr(versionText, "v2.0.50727") Then
            frmFramework.Close()
            Return True
        Else
            If showform Then frmFramework.ShowDialog()
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns the name of the logged-in active user, or Nothing when no active user has that id.
    ''' </summary>
    Public Shared Function GetActualUserName() As String
        Return ExecuteScalar("SELECT user_Name FROM istUser WHERE user_sysactive=1 AND user_TechId=" & UserTechIdLogged.ToString)
    End Function

    ''' <summary>
    ''' Takes the mail address from the availability grid and, when it is empty, repeats the lookup
    ''' with True as the second argument.
    ''' </summary>
    Public Shared Function GetEmailAddressFromAvail(ByVal avail As AvailGrid) As String
        Dim email As String = ""

        email = avail.GetInternet(InternetType.Mail).Address
        If "" = email Then
            email = avail.GetInternet(InternetType.Mail, True).Address
        End If

        Return email
    End Function

End Class
