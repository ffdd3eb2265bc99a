Imports System.ServiceProcess

Partial Class Manager
    Inherits System.Windows.Forms.Form

    Friend WithEvents StateTimer As System.Windows.Forms.Timer
    Friend WithEvents sc As System.ServiceProcess.ServiceController
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatePanel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents IconPanel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents C1MainMenu1 As C1.Win.C1Command.C1MainMenu
    Friend WithEvents C1CommandHolder1 As C1.Win.C1Command.C1CommandHolder
    Friend WithEvents C1CommandLink1 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents C1CommandMenu1 As C1.Win.C1Command.C1CommandMenu
    Friend WithEvents C1CommandLink2 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents C1Command1 As C1.Win.C1Command.C1Command
    Friend WithEvents EventLog1 As System.Diagnostics.EventLog
    Friend WithEvents LogLV As System.Windows.Forms.ListView
    Friend WithEvents C1CommandLink3 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents C1Command2 As C1.Win.C1Command.C1Command
    Friend WithEvents C1CommandLink4 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents C1Command3 As C1.Win.C1Command.C1Command
    Friend WithEvents C1CommandLink5 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents C1CommandMenu2 As C1.Win.C1Command.C1CommandMenu
    Friend WithEvents C1CommandLink6 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents JobLV As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents UpTimePanel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents UptimeTimer As System.Windows.Forms.Timer
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents NotifyMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents Restore_MenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents Quit_MenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents C1CommandLink7 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents Minimize_MenuItem As C1.Win.C1Command.C1Command
    Friend WithEvents StatusBarPanel2 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents VersionPanel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents TrunkSync_MenuItem As C1.Win.C1Command.C1Command
    Friend WithEvents C1CommandLink8 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents MergeAvail_MenuItem As C1.Win.C1Command.C1Command
    Friend WithEvents C1CommandLink9 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents UploadTable_MenuItem As C1.Win.C1Command.C1Command
    Friend WithEvents C1CommandLink10 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents UpdateDownload_MenuItem As C1.Win.C1Command.C1Command
    Friend WithEvents C1CommandMenu3 As C1.Win.C1Command.C1CommandMenu
    Friend WithEvents C1CommandLink12 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents C1Command4 As C1.Win.C1Command.C1Command
    Friend WithEvents C1CommandLink11 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents C1Command5 As C1.Win.C1Command.C1Command
    Friend WithEvents C1CommandLink13 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents InsuranceSend_MenuItem As C1.Win.C1Command.C1Command
    Friend WithEvents C1CommandLink14 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents C1CommandMenu4 As C1.Win.C1Command.C1CommandMenu
    Friend WithEvents C1CommandLink15 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents Last500Entries As C1.Win.C1Command.C1Command
    Friend WithEvents pnlServiceName As System.Windows.Forms.StatusBarPanel
    Friend WithEvents pnlServiceNameLabel As System.Windows.Forms.StatusBarPanel

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            EventLog1.Dispose() 'Mono's file event log: its watcher must not be left to the finalizer at exit
            NotifyIcon1.Dispose() 'Mono's NotifyIcon does not join components: its tray window must not be left to the finalizer either
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Manager))
        Me.StateTimer = New System.Windows.Forms.Timer(Me.components)
        Me.sc = New System.ServiceProcess.ServiceController
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.pnlServiceNameLabel = New System.Windows.Forms.StatusBarPanel
        Me.pnlServiceName = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel2 = New System.Windows.Forms.StatusBarPanel
        Me.VersionPanel = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel
        Me.StatePanel = New System.Windows.Forms.StatusBarPanel
        Me.IconPanel = New System.Windows.Forms.StatusBarPanel
        Me.UpTimePanel = New System.Windows.Forms.StatusBarPanel
        Me.LogLV = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.C1MainMenu1 = New C1.Win.C1Command.C1MainMenu
        Me.C1CommandHolder1 = New C1.Win.C1Command.C1CommandHolder
        Me.C1CommandMenu1 = New C1.Win.C1Command.C1CommandMenu
        Me.C1CommandLink3 = New C1.Win.C1Command.C1CommandLink
        Me.C1Command2 = New C1.Win.C1Command.C1Command
        Me.C1CommandLink4 = New C1.Win.C1Command.C1CommandLink
        Me.C1Command3 = New C1.Win.C1Command.C1Command
        Me.C1CommandLink11 = New C1.Win.C1Command.C1CommandLink
        Me.C1Command5 = New C1.Win.C1Command.C1Command
        Me.C1CommandLink2 = New C1.Win.C1Command.C1CommandLink
        Me.C1Command1 = New C1.Win.C1Command.C1Command
        Me.C1CommandMenu2 = New C1.Win.C1Command.C1CommandMenu
        Me.C1CommandLink6 = New C1.Win.C1Command.C1CommandLink
        Me.TrunkSync_MenuItem = New C1.Win.C1Command.C1Command
        Me.C1CommandLink8 = New C1.Win.C1Command.C1CommandLink
        Me.MergeAvail_MenuItem = New C1.Win.C1Command.C1Command
        Me.C1CommandLink10 = New C1.Win.C1Command.C1CommandLink
        Me.UpdateDownload_MenuItem = New C1.Win.C1Command.C1Command
        Me.C1CommandLink9 = New C1.Win.C1Command.C1CommandLink
        Me.UploadTable_MenuItem = New C1.Win.C1Command.C1Command
        Me.C1CommandLink13 = New C1.Win.C1Command.C1CommandLink
        Me.InsuranceSend_MenuItem = New C1.Win.C1Command.C1Command
        Me.Minimize_MenuItem = New C1.Win.C1Command.C1Command
        Me.C1CommandMenu3 = New C1.Win.C1Command.C1CommandMenu
        Me.C1CommandLink12 = New C1.Win.C1Command.C1CommandLink
        Me.C1Command4 = New C1.Win.C1Command.C1Command
        Me.C1CommandMenu4 = New C1.Win.C1Command.C1CommandMenu
        Me.C1CommandLink15 = New C1.Win.C1Command.C1CommandLink
        Me.Last500Entries = New C1.Win.C1Command.C1Command
        Me.C1CommandLink1 = New C1.Win.C1Command.C1CommandLink
        Me.C1CommandLink14 = New C1.Win.C1Command.C1CommandLink
        Me.C1CommandLink5 = New C1.Win.C1Command.C1CommandLink
        Me.C1CommandLink7 = New C1.Win.C1Command.C1CommandLink
        Me.EventLog1 = New System.Diagnostics.EventLog
        Me.JobLV = New System.Windows.Forms.ListView
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.UptimeTimer = New System.Windows.Forms.Timer(Me.components)
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.NotifyMenu = New System.Windows.Forms.ContextMenu
        Me.Restore_MenuItem = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.Quit_MenuItem = New System.Windows.Forms.MenuItem
        Me.Splitter1 = New System.Windows.Forms.Splitter
        CType(Me.pnlServiceNameLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlServiceName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VersionPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatePanel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IconPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UpTimePanel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1CommandHolder1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EventLog1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StateTimer
        '
        Me.StateTimer.Interval = 1000
        '
        'sc
        '
        Me.sc.ServiceName = "IserverService"
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 473)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.pnlServiceNameLabel, Me.pnlServiceName, Me.StatusBarPanel2, Me.VersionPanel, Me.StatusBarPanel1, Me.StatePanel, Me.IconPanel, Me.UpTimePanel})
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(866, 22)
        Me.StatusBar1.TabIndex = 2
        Me.StatusBar1.Text = "StatusBar1"
        '
        'pnlServiceNameLabel
        '
        Me.pnlServiceNameLabel.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.None
        Me.pnlServiceNameLabel.Text = "Service name:"
        '
        'StatusBarPanel2
        '
        Me.StatusBarPanel2.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.StatusBarPanel2.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.None
        Me.StatusBarPanel2.Text = "Service version:"
        Me.StatusBarPanel2.Width = 95
        '
        'StatusBarPanel1
        '
        Me.StatusBarPanel1.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.StatusBarPanel1.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.None
        Me.StatusBarPanel1.Text = "Status:"
        Me.StatusBarPanel1.Width = 49
        '
        'StatePanel
        '
        Me.StatePanel.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatePanel.Width = 282
        '
        'IconPanel
        '
        Me.IconPanel.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.None
        Me.IconPanel.Width = 24
        '
        'UpTimePanel
        '
        Me.UpTimePanel.Text = "UptimePanel"
        '
        'LogLV
        '
        Me.LogLV.BackColor = System.Drawing.SystemColors.Control
        Me.LogLV.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.LogLV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LogLV.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LogLV.FullRowSelect = True
        Me.LogLV.GridLines = True
        Me.LogLV.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.LogLV.HideSelection = False
        Me.LogLV.Location = New System.Drawing.Point(0, 22)
        Me.LogLV.Name = "LogLV"
        Me.LogLV.Size = New System.Drawing.Size(866, 355)
        Me.LogLV.SmallImageList = Me.ImageList1
        Me.LogLV.TabIndex = 3
        Me.LogLV.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Date"
        Me.ColumnHeader1.Width = 130
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Message"
        Me.ColumnHeader2.Width = 677
        '
        'C1MainMenu1
        '
        Me.C1MainMenu1.CommandHolder = Me.C1CommandHolder1
        Me.C1MainMenu1.CommandLinks.Add(Me.C1CommandLink1)
        Me.C1MainMenu1.CommandLinks.Add(Me.C1CommandLink14)
        Me.C1MainMenu1.CommandLinks.Add(Me.C1CommandLink5)
        Me.C1MainMenu1.CommandLinks.Add(Me.C1CommandLink7)
        Me.C1MainMenu1.Dock = System.Windows.Forms.DockStyle.Top
        Me.C1MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.C1MainMenu1.Name = "C1MainMenu1"
        Me.C1MainMenu1.Size = New System.Drawing.Size(866, 22)
        Me.C1MainMenu1.Text = "C1MainMenu1"
        '
        'C1CommandHolder1
        '
        Me.C1CommandHolder1.Commands.Add(Me.C1CommandMenu1)
        Me.C1CommandHolder1.Commands.Add(Me.C1Command1)
        Me.C1CommandHolder1.Commands.Add(Me.C1Command2)
        Me.C1CommandHolder1.Commands.Add(Me.C1Command3)
        Me.C1CommandHolder1.Commands.Add(Me.C1CommandMenu2)
        Me.C1CommandHolder1.Commands.Add(Me.TrunkSync_MenuItem)
        Me.C1CommandHolder1.Commands.Add(Me.Minimize_MenuItem)
        Me.C1CommandHolder1.Commands.Add(Me.MergeAvail_MenuItem)
        Me.C1CommandHolder1.Commands.Add(Me.UploadTable_MenuItem)
        Me.C1CommandHolder1.Commands.Add(Me.UpdateDownload_MenuItem)
        Me.C1CommandHolder1.Commands.Add(Me.C1CommandMenu3)
        Me.C1CommandHolder1.Commands.Add(Me.C1Command4)
        Me.C1CommandHolder1.Commands.Add(Me.C1Command5)
        Me.C1CommandHolder1.Commands.Add(Me.InsuranceSend_MenuItem)
        Me.C1CommandHolder1.Commands.Add(Me.C1CommandMenu4)
        Me.C1CommandHolder1.Commands.Add(Me.Last500Entries)
        Me.C1CommandHolder1.ImageList = Me.ImageList1
        Me.C1CommandHolder1.Owner = Me
        Me.C1CommandHolder1.SmoothImages = False
        '
        'C1CommandMenu1
        '
        Me.C1CommandMenu1.CommandLinks.Add(Me.C1CommandLink3)
        Me.C1CommandMenu1.CommandLinks.Add(Me.C1CommandLink4)
        Me.C1CommandMenu1.CommandLinks.Add(Me.C1CommandLink11)
        Me.C1CommandMenu1.CommandLinks.Add(Me.C1CommandLink2)
        Me.C1CommandMenu1.Name = "C1CommandMenu1"
        Me.C1CommandMenu1.Text = "File"
        '
        'C1CommandLink3
        '
        Me.C1CommandLink3.Command = Me.C1Command2
        '
        'C1Command2
        '
        Me.C1Command2.ImageIndex = 1
        Me.C1Command2.Name = "C1Command2"
        Me.C1Command2.Text = "Start Service"
        '
        'C1CommandLink4
        '
        Me.C1CommandLink4.Command = Me.C1Command3
        Me.C1CommandLink4.Text = "Stop Service"
        '
        'C1Command3
        '
        Me.C1Command3.ImageIndex = 0
        Me.C1Command3.Name = "C1Command3"
        Me.C1Command3.Text = "Stop iServer Service"
        '
        'C1CommandLink11
        '
        Me.C1CommandLink11.Command = Me.C1Command5
        '
        'C1Command5
        '
        Me.C1Command5.Image = CType(resources.GetObject("C1Command5.Image"), System.Drawing.Image)
        Me.C1Command5.Name = "C1Command5"
        Me.C1Command5.Text = "Kill Service"
        '
        'C1CommandLink2
        '
        Me.C1CommandLink2.Command = Me.C1Command1
        Me.C1CommandLink2.Delimiter = True
        '
        'C1Command1
        '
        Me.C1Command1.ImageIndex = 3
        Me.C1Command1.Name = "C1Command1"
        Me.C1Command1.Text = "Exit"
        '
        'C1CommandMenu2
        '
        Me.C1CommandMenu2.CommandLinks.Add(Me.C1CommandLink6)
        Me.C1CommandMenu2.CommandLinks.Add(Me.C1CommandLink8)
        Me.C1CommandMenu2.CommandLinks.Add(Me.C1CommandLink10)
        Me.C1CommandMenu2.CommandLinks.Add(Me.C1CommandLink9)
        Me.C1CommandMenu2.CommandLinks.Add(Me.C1CommandLink13)
        Me.C1CommandMenu2.Name = "C1CommandMenu2"
        Me.C1CommandMenu2.Text = "Parancsok"
        '
        'C1CommandLink6
        '
        Me.C1CommandLink6.Command = Me.TrunkSync_MenuItem
        '
        'TrunkSync_MenuItem
        '
        Me.TrunkSync_MenuItem.ImageIndex = 11
        Me.TrunkSync_MenuItem.Name = "TrunkSync_MenuItem"
        Me.TrunkSync_MenuItem.Text = "Törzsadatok letöltése"
        '
        'C1CommandLink8
        '
        Me.C1CommandLink8.Command = Me.MergeAvail_MenuItem
        '
        'MergeAvail_MenuItem
        '
        Me.MergeAvail_MenuItem.ImageIndex = 12
        Me.MergeAvail_MenuItem.Name = "MergeAvail_MenuItem"
        Me.MergeAvail_MenuItem.Text = "Elérhetőségek letöltése"
        '
        'C1CommandLink10
        '
        Me.C1CommandLink10.Command = Me.UpdateDownload_MenuItem
        '
        'UpdateDownload_MenuItem
        '
        Me.UpdateDownload_MenuItem.Image = CType(resources.GetObject("UpdateDownload_MenuItem.Image"), System.Drawing.Image)
        Me.UpdateDownload_MenuItem.Name = "UpdateDownload_MenuItem"
        Me.UpdateDownload_MenuItem.Text = "Frissítések letöltése"
        '
        'C1CommandLink9
        '
        Me.C1CommandLink9.Command = Me.UploadTable_MenuItem
        '
        'UploadTable_MenuItem
        '
        Me.UploadTable_MenuItem.Image = CType(resources.GetObject("UploadTable_MenuItem.Image"), System.Drawing.Image)
        Me.UploadTable_MenuItem.Name = "UploadTable_MenuItem"
        Me.UploadTable_MenuItem.Text = "Táblák feltöltése"
        '
        'C1CommandLink13
        '
        Me.C1CommandLink13.Command = Me.InsuranceSend_MenuItem
        '
        'InsuranceSend_MenuItem
        '
        Me.InsuranceSend_MenuItem.Image = CType(resources.GetObject("InsuranceSend_MenuItem.Image"), System.Drawing.Image)
        Me.InsuranceSend_MenuItem.Name = "InsuranceSend_MenuItem"
        Me.InsuranceSend_MenuItem.Text = "Biztosítás feladás"
        '
        'Minimize_MenuItem
        '
        Me.Minimize_MenuItem.Name = "Minimize_MenuItem"
        Me.Minimize_MenuItem.Text = "Kis méret"
        '
        'C1CommandMenu3
        '
        Me.C1CommandMenu3.CommandLinks.Add(Me.C1CommandLink12)
        Me.C1CommandMenu3.Name = "C1CommandMenu3"
        Me.C1CommandMenu3.Text = "Delete Iserver Log"
        '
        'C1CommandLink12
        '
        Me.C1CommandLink12.Text = "New Command"
        '
        'C1Command4
        '
        Me.C1Command4.Name = "C1Command4"
        Me.C1Command4.Text = "Delete Iserver Log"
        '
        'C1CommandMenu4
        '
        Me.C1CommandMenu4.CommandLinks.Add(Me.C1CommandLink15)
        Me.C1CommandMenu4.Name = "C1CommandMenu4"
        Me.C1CommandMenu4.Text = "Nézet"
        '
        'C1CommandLink15
        '
        Me.C1CommandLink15.Command = Me.Last500Entries
        '
        'Last500Entries
        '
        Me.Last500Entries.Checked = True
        Me.Last500Entries.Name = "Last500Entries"
        Me.Last500Entries.Text = "Csak az utolsó 500 bejegyzés"
        '
        'C1CommandLink1
        '
        Me.C1CommandLink1.Command = Me.C1CommandMenu1
        '
        'C1CommandLink14
        '
        Me.C1CommandLink14.Command = Me.C1CommandMenu4
        '
        'C1CommandLink5
        '
        Me.C1CommandLink5.Command = Me.C1CommandMenu2
        '
        'C1CommandLink7
        '
        Me.C1CommandLink7.Command = Me.Minimize_MenuItem
        '
        'EventLog1
        '
        Me.EventLog1.Log = "IserverLog"
        Me.EventLog1.Source = "IserverSource"
        Me.EventLog1.SynchronizingObject = Me
        '
        'JobLV
        '
        Me.JobLV.BackColor = System.Drawing.Color.LightYellow
        Me.JobLV.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader4, Me.ColumnHeader3, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7})
        Me.JobLV.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.JobLV.FullRowSelect = True
        Me.JobLV.GridLines = True
        Me.JobLV.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.JobLV.HideSelection = False
        Me.JobLV.Location = New System.Drawing.Point(0, 377)
        Me.JobLV.MultiSelect = False
        Me.JobLV.Name = "JobLV"
        Me.JobLV.Size = New System.Drawing.Size(866, 96)
        Me.JobLV.TabIndex = 24
        Me.JobLV.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Date"
        Me.ColumnHeader4.Width = 119
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "ID"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader3.Width = 70
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Type"
        Me.ColumnHeader5.Width = 162
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Message"
        Me.ColumnHeader6.Width = 186
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Status"
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader7.Width = 97
        '
        'UptimeTimer
        '
        Me.UptimeTimer.Interval = 1000
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenu = Me.NotifyMenu
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "iServer Service Manager - Loading..."
        Me.NotifyIcon1.Visible = True
        '
        'NotifyMenu
        '
        Me.NotifyMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Restore_MenuItem, Me.MenuItem2, Me.Quit_MenuItem})
        '
        'Restore_MenuItem
        '
        Me.Restore_MenuItem.DefaultItem = True
        Me.Restore_MenuItem.Index = 0
        Me.Restore_MenuItem.Text = "Visszaállít"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "-"
        '
        'Quit_MenuItem
        '
        Me.Quit_MenuItem.Index = 2
        Me.Quit_MenuItem.Text = "Kilépés"
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter1.Location = New System.Drawing.Point(0, 374)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(866, 3)
        Me.Splitter1.TabIndex = 28
        Me.Splitter1.TabStop = False
        '
        'Manager
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(866, 495)
        Me.ControlBox = False
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.LogLV)
        Me.Controls.Add(Me.JobLV)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.C1MainMenu1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Manager"
        Me.Text = "iServer Service Manager"
        CType(Me.pnlServiceNameLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlServiceName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VersionPanel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatePanel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IconPanel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UpTimePanel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1CommandHolder1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EventLog1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
