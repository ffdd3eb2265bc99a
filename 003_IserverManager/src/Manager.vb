' Shows a Windows Forms window that watches and controls one service, chosen from saved settings.
' On load, GetSelectedServiceSettings picks the settings and Init binds the controller sc and
' EventLog1 to them. LoadLogEntries then replays past log entries, and StateTimer begins polling
' the service state. Both replayed and newly written entries pass through PutLogEntry, which fills
' a capped, newest-first log list and a queue of pending jobs parsed from enqueued/dequeued
' messages. PutLogEntry also sets startTime, which UptimeTimer reads; menu handlers start, stop or
' kill the service or send it numbered custom commands.
Imports System.ServiceProcess
Imports Microsoft.Win32
Imports System.Timers
Imports System.Timers.Timer
Imports System.Diagnostics
Imports CaltaVik

Public Class Manager
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        Try
            'This call is required by the Windows Form Designer.
            InitializeComponent()

            'Add any initialization after the InitializeComponent() call
        Catch ex As Exception
            ' If designer initialization fails, the message is shown and End terminates the
            ' process at once, so no half-built form is ever shown.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            End
        End Try

    End Sub

    ''' <summary>
    ''' The error text that Init shows when binding to the configured service or its event log
    ''' fails.
    ''' </summary>
    Private ERR_SERVICE_NOT_EXISTS As String = "Hiba! A beállításoknak megfelelő windows szolgáltatás vagy a hozzátartozó eseménynapló nem létezik!"

    ''' <summary>
    ''' Time of the newest start message seen; it stays at its default value until PutLogEntry meets
    ''' one.
    ''' </summary>
    Private startTime As DateTime

    ''' <summary>
    ''' Cap on rows in LogLV; PutLogEntry drops the bottom (oldest) row before inserting once the
    ''' count reaches it.
    ''' </summary>
    Private Const ListView_max As Integer = 10000

    ''' <summary>
    ''' These file names are relative, so they resolve against the current working directory when
    ''' the form is constructed.
    ''' </summary>
    Dim okIcon As Icon = New Icon("ok2.ico")
    Dim falseIcon As Icon = New Icon("stop2.ico")
    Dim workingIcon As Icon = New Icon("thunderbolt.ico")
    ''' <summary>
    ''' Filled in Manager_Load from ImageList1 entries 0 to 2 and used as the tray icon for the
    ''' stopped, running and pending states.
    ''' </summary>
    Dim runningIcon As Icon
    Dim stoppedIcon As Icon
    Dim pendingIcon As Icon


    Private m_ServiceSettings As ServiceSettings

#Region " Status & Job Log Funcs. "


    Private Sub PutLogEntry(ByVal entry As EventLogEntry, ByVal runTime As Boolean)
        ' The marker "Starting Iserver Service" is 24 characters long, so the offset of 25 skips
        ' it plus one following character, leaving the version text; any jobs listed before the
        ' restart are cleared.
        If entry.Message.IndexOf("Starting Iserver Service") > -1 Then
            startTime = entry.TimeWritten
            VersionPanel.Text = entry.Message.Substring(entry.Message.IndexOf("Starting Iserver Service") + 25)
            ClearJobs()
        End If

        ' Job parsing runs only for live entries; during the replay in LoadLogEntries, job
        ' messages land in the log list like any other entry.
        If runTime Then
            Dim posOfEnqueued As Integer = entry.Message.IndexOf("job enqueued:")

            If posOfEnqueued > -1 Then
                Dim parsedMsg As String = entry.Message
                ' Example: for "job enqueued: id=42; type=Sync; msg=hello", the id runs from just
                ' after "id=" up to the first "; ", giving 42; a non-numeric id makes
                ' Integer.Parse throw FormatException.
                Dim idOfJob As Integer = Integer.Parse(parsedMsg.Substring(parsedMsg.IndexOf("id=") + 3, parsedMsg.IndexOf("; ") - parsedMsg.IndexOf("id=") - 3))
                ' Cutting past the first "; " lets the second IndexOf("; ") find the separator
                ' after type, so in the example type is "Sync" and msg is "hello".
                parsedMsg = parsedMsg.Substring(parsedMsg.IndexOf("; ") + 2)
                Dim typeOfJob As String = parsedMsg.Substring(parsedMsg.IndexOf("type=") + 5, parsedMsg.IndexOf("; ") - parsedMsg.IndexOf("type=") - 5)
                Dim msgOfJob As String = parsedMsg.Substring(parsedMsg.IndexOf("msg=") + 4)
                PutJobEntry(idOfJob, entry.TimeWritten, typeOfJob, msgOfJob)
                Return
            End If

            Dim posOfDequeued As Integer = entry.Message.IndexOf("job dequeued:")

            If posOfDequeued > -1 Then
                Dim parsedMsg As String = entry.Message
                ' The id is everything after "id=", so the match below only succeeds when that
                ' tail equals exactly the id text stored in column 1 by PutJobEntry.
                Dim idOfJob As String = parsedMsg.Substring(parsedMsg.IndexOf("id=") + 3)
                For Each item As ListViewItem In JobLV.Items
                    If item.SubItems(1).Text.Equals(idOfJob) Then
                        ' Only the first matching row is removed; Exit For also avoids iterating a
                        ' collection that has just changed.
                        item.Remove()
                        Exit For
                    End If
                Next
                Return
            End If
        End If

        ' Plain log rows carry the timestamp as their text and the full message in column 1, which
        ' LogLV_DoubleClick reads.
        Dim logEntry As New ListViewItem(entry.TimeWritten.ToString)

        Select Case entry.EntryType
            Case Diagnostics.EventLogEntryType.Error
                logEntry.ImageIndex = 6
            Case Diagnostics.EventLogEntryType.Warning
                logEntry.ImageIndex = 5
            Case Else
                logEntry.ImageIndex = 4
        End Select

        logEntry.SubItems.Add(entry.Message)

        If LogLV.Items.Count >= Manager.ListView_max Then
            LogLV.Items.RemoveAt(LogLV.Items.Count - 1)
        End If
        ' Inserting at index 0 keeps the newest entry at the top, so the oldest row is the one
        ' trimmed at the cap.
        LogLV.Items.Insert(0, logEntry)
    End Sub

    Private Sub PutJobEntry(ByVal id As Integer, ByVal time As Date, ByVal type As String, Optional ByVal message$ = "")

        Dim jobEntry As New ListViewItem
        jobEntry.Text = time.ToShortDateString & " " & time.ToLongTimeString
        ' The integer id is converted to text here, and that text is what the dequeue branch
        ' compares against.
        jobEntry.SubItems.Add(id)
        jobEntry.SubItems.Add(type)
        jobEntry.SubItems.Add(message)
        ' The state column is set only to "Waiting"; a job row leaves the list only when its
        ' dequeue message arrives or the service start message clears it.
        jobEntry.SubItems.Add("Waiting")

        JobLV.Items.Add(jobEntry)
        JobLV.EnsureVisible(JobLV.Items.Count - 1)

    End Sub

    Private Sub ClearJobs()
        JobLV.Items.Clear()
    End Sub

#End Region

#Region " Form Event handling and initialization "

    Private Sub Manager_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Cancelling the chooser yields Nothing, and the application then exits without binding to
        ' any service.
        m_ServiceSettings = GetSelectedServiceSettings()
        If m_ServiceSettings Is Nothing Then
            Application.Exit()
            Return
        End If
        Init()

        stoppedIcon = Icon.FromHandle(CType(ImageList1.Images(0), System.Drawing.Bitmap).GetHicon())
        runningIcon = Icon.FromHandle(CType(ImageList1.Images(1), System.Drawing.Bitmap).GetHicon())
        pendingIcon = Icon.FromHandle(CType(ImageList1.Images(2), System.Drawing.Bitmap).GetHicon())

        Me.Text &= " " & System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString

        LoadLogEntries()

        StateTimer.Start() 'start the state check timer
    End Sub

    Private Sub LoadLogEntries()
        LogLV.Items.Clear() 'Az eseménynapló bejegyzések karbantartása: ne foglaljon sok helyet a manager process.

        Dim start As Integer = 0
        ' Example: with the option checked and 1200 entries, start becomes 700, so entries 700 to
        ' 1199 are loaded oldest first, and the last start message among them sets startTime.
        If Last500Entries.Checked And EventLog1.Entries.Count > 500 Then
            start = EventLog1.Entries.Count - 500
        End If
        For i As Integer = start To EventLog1.Entries.Count - 1
            PutLogEntry(EventLog1.Entries(i), False) 'feljegyezzük a naplóbejegyzéseket.
        Next
    End Sub

    Private Sub StateTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StateTimer.Tick
        'ha nincs szolgáltatásnév, innentől minden belekap, ezért try-catch van.
        Try
            sc.Refresh() 'refresh status field
            StatePanel.Text = sc.Status.ToString 'kiírás a statusbarra

            'ikon beállítás a statusbar-on
            Select Case sc.Status
                Case ServiceControllerStatus.Running
                    IconPanel.Icon = okIcon
                    ' UptimeTimer runs only while the service is Running; the pending states leave
                    ' it as it was.
                    UptimeTimer.Enabled = True
                    ChangeMenu(True)
                    NotifyIcon1.Icon = runningIcon
                    NotifyIcon1.Text = "iServer Service Manager - Running"
                Case ServiceControllerStatus.StartPending, ServiceControllerStatus.ContinuePending, _
                    ServiceControllerStatus.PausePending, ServiceControllerStatus.StopPending
                    IconPanel.Icon = workingIcon
                    ChangeMenu(False)
                    NotifyIcon1.Icon = pendingIcon
                    NotifyIcon1.Text = "iServer Service Manager - Pending"
                Case ServiceControllerStatus.Stopped
                    IconPanel.Icon = falseIcon
                    NotifyIcon1.Icon = stoppedIcon
                    NotifyIcon1.Text = "iServer Service Manager - Stopped"
                    UptimeTimer.Enabled = False
                    ChangeMenu(False)
                Case Else
                    IconPanel.Icon = falseIcon
                    UptimeTimer.Enabled = False
                    ChangeMenu(False)
            End Select
        Catch ex As Exception
            ' On failure the menu and tray icon keep their previous state; only the status panel
            ' text and icon change.
            StatePanel.Text = "Unable to connect to the service."
            IconPanel.Icon = falseIcon
        End Try
    End Sub

    Private Sub Test()
    End Sub

    Private Sub ChangeMenu(ByVal service_running As Boolean)
        ' The start command is enabled only while the service is not running; the stop command and
        ' C1CommandMenu2 only while it is.
        C1Command2.Enabled = Not service_running
        C1Command3.Enabled = service_running
        C1CommandMenu2.Enabled = service_running
    End Sub

#End Region

#Region " Menu handling (doesn't include notifyicon menu handling ) "

    Private Sub C1Command1_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles C1Command1.Click
        Me.Close()
    End Sub

    Private Sub EventLog1_EntryWritten(ByVal sender As System.Object, ByVal e As System.Diagnostics.EntryWrittenEventArgs) Handles EventLog1.EntryWritten
        PutLogEntry(e.Entry, True)
    End Sub

    Private Sub C1Command2_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles C1Command2.Click
        'Start the service
        sc.Start()
    End Sub

    Private Sub C1Command3_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles C1Command3.Click
        'Stop the service
        sc.Stop()
    End Sub

    'update service uptime
    Private Sub UptimeTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UptimeTimer.Tick
        ' Elapsed time is measured from startTime, the time written on the last start message seen
        ' in the log.
        UpTimePanel.Text = "Uptime: " & CaltaVik.Globals.CalculateUptime(DateTime.Now.Subtract(startTime))
    End Sub

    Private Sub Restore_MenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Restore_MenuItem.Click
        ' Reverses Minimize_MenuItem_Click, bringing the window back from tray-only mode.
        ShowInTaskbar = True
        WindowState = FormWindowState.Normal
    End Sub

    Private Sub Minimize_MenuItem_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles Minimize_MenuItem.Click
        'Set windowstate and show in taskbar properties
        WindowState = FormWindowState.Minimized
        ' Hiding the taskbar button leaves the tray icon as the only way back, through
        ' Restore_MenuItem.
        ShowInTaskbar = False
    End Sub

    Private Sub Quit_MenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Quit_MenuItem.Click
        EventLog1.Dispose() 'as in Dispose: End runs the finalizers
        NotifyIcon1.Dispose()
        End
    End Sub

    Private Sub LogLV_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LogLV.DoubleClick
        Dim viewLogForm As New ViewLog

        ' SelectedItems(0) relies on the double-click having selected a row; column 1 holds the
        ' full message text.
        viewLogForm.LogText.Text = LogLV.SelectedItems(0).SubItems(1).Text
        viewLogForm.Show()
    End Sub
    Private Sub TrunkSync_MenuItem_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles TrunkSync_MenuItem.Click
        ' Status is read without a Refresh, so the check uses the state from the last StateTimer
        ' tick; the numbered commands 128 to 132 are sent only when that state is Running.
        If sc.Status = ServiceProcess.ServiceControllerStatus.Running Then
            sc.ExecuteCommand(128)
        Else
            MsgBox("iServer Service not running.", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "Custom command")
        End If
    End Sub

    Private Sub MergeAvail_MenuItem_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles MergeAvail_MenuItem.Click
        If sc.Status = ServiceProcess.ServiceControllerStatus.Running Then
            sc.ExecuteCommand(129)
        Else
            MsgBox("iServer Service not running.", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "Custom command")
        End If
    End Sub


    Private Sub UploadTable_MenuItem_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles UploadTable_MenuItem.Click
        If sc.Status = ServiceProcess.ServiceControllerStatus.Running Then
            sc.ExecuteCommand(130)
        Else
            MsgBox("iServer Service not running.", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "Custom command")
        End If
    End Sub

    Private Sub UpdateDownload_MenuItem_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles UpdateDownload_MenuItem.Click
        If sc.Status = ServiceProcess.ServiceControllerStatus.Running Then
            sc.ExecuteCommand(131)
        Else
            MsgBox("iServer Service not running.", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "Custom command")
        End If
    End Sub

    Private Sub C1Command5_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles C1Command5.Click
        ' The service's process is killed, found by the id the service manager stand-in reports:
        ' under Mono every service process is named mono, not after the service.
        For Each pProcess As Diagnostics.Process In sc.GetProcesses()
            ' Every process returned for the service is killed, without going through a normal
            ' service stop.
            pProcess.Kill()
        Next
    End Sub

    Private Sub InsuranceSend_MenuItem_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles InsuranceSend_MenuItem.Click
        If sc.Status = ServiceProcess.ServiceControllerStatus.Running Then
            sc.ExecuteCommand(132)
        Else
            MsgBox("iServer Service not running.", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "Custom command")
        End If
    End Sub

    Private Sub Last500Entries_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles Last500Entries.Click
        ' The check mark is toggled here by hand, and the log list is rebuilt at once; the job
        ' list is cleared only if a start message falls within the reloaded range.
        Last500Entries.Checked = Not Last500Entries.Checked
        LoadLogEntries()
    End Sub
#End Region

    Private Sub Init()
        Try
            ' A NullReferenceException, ArgumentException or InvalidOperationException in the steps
            ' below is taken to mean the configured service or log does not exist.
            If m_ServiceSettings Is Nothing Then Return
            ' The Try wraps these steps because setting a name or log that does not exist surfaces
            ' as one of the three filtered exception types; any other exception type propagates.
            sc.ServiceName = m_ServiceSettings.ServiceName

            ' BeginInit and EndInit make Log and Source take effect together rather than as two
            ' separate property changes.
            EventLog1.BeginInit()
            EventLog1.Log = m_ServiceSettings.Log
            EventLog1.Source = m_ServiceSettings.Source
            EventLog1.EndInit()

            ' Event raising is enabled last, so EntryWritten only fires once Log and Source are
            ' set, feeding live entries to PutLogEntry with runTime True.
            EventLog1.EnableRaisingEvents = True

            pnlServiceName.Text = m_ServiceSettings.ServiceName
        Catch ex As Exception When TypeOf ex Is NullReferenceException OrElse TypeOf ex Is ArgumentException OrElse TypeOf ex Is InvalidOperationException
            ' The form is hidden before the message box so that the broken window is not shown
            ' behind it.
            Me.Visible = False
            MessageBox.Show(ERR_SERVICE_NOT_EXISTS, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Application.Exit()
        End Try

    End Sub

    Private Function GetSelectedServiceSettings() As ServiceSettings
        Dim ssc As New ServiceSettingsChooser
        ' With exactly one configured service the chooser dialog is skipped; with none or several
        ' the user must pick one.
        If ssc.ServiceSettingsCollection.Count = 1 Then
            Return CType(ssc.ServiceSettingsCollection(0), ServiceSettings)
        End If

        If ssc.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Return ssc.ServiceSettings
        End If

        Return Nothing
    End Function

End Class
