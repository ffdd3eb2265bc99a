' Runs as a Windows service that loads a local config file and a center row from SQL Server at
' start. It then logs in to a remote web service through the Mitenia controller and drives all
' background work through one job queue. Polling timers only detect work and submit typed jobs to
' the JobControl instance; they cover flight ticket files, the XML mailbox, an import folder, a
' daily insurance time, currency rates and the control channel. JobTimer_Elapsed dequeues at most
' one job per tick and dispatches it to the matching import, upload or sync method. CenterRow and
' CenterConfigRow are shared state read by many handlers, and a newer center_Date replaces
' CenterRow and rebuilds the controller. OnStart must finish its fixed sequence before JobTimer is
' enabled, and UpdateTimer acts as heartbeat and as watchdog for JobTimer.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Xml
Imports System.ServiceProcess
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Configuration
Imports Microsoft.Win32
Imports Netbook
Imports System.Reflection
Imports ReservationInterface
Imports System.Web.Services.Protocols
Imports CaltaVik

''' <summary>
''' ServiceBase subclass. Main hands a single instance to ServiceBase.Run, and the constructor only
''' wires components and the event log, leaving all database and network work to OnStart.
''' </summary>
Public Class IserverService
    Inherits System.ServiceProcess.ServiceBase

#Region " Konstansok "
    ''' <summary>
    ''' Joins istCenter and istCenterColombusConfig with no join condition, filtered on
    ''' center_SysActive=1. Callers read only Rows(0), so an empty result makes Rows(0) throw.
    ''' center_Date is the column JobTimer_Elapsed compares to detect a config change.
    ''' </summary>
    Private Const SQL_CENTER_SELECT = "SELECT center_user_TechId_Colombus, center_office_TechId_Colombus, center_ColombusFolder, center_Colombus, center_InsuranceSending, center_AtlasEmail, center_AtlasSubject, center_SMTPHost, center_SMTPPort, center_SMTPUser, center_SMTPPassword, center_AtlasFrom, center_UniId, center_NALogin, center_NAPassword, center_Mitenia_UniId, center_TransDayDiff, center_NUraIP, center_ProxyHost, center_ProxyPort, center_ProxyLogin, center_ProxyPassword, center_FlightTicketImport, center_FlightTicketInvoicing, center_CRSFilePath, center_CurrencyRateImport, center_UpdateDir, center_Date, center_EuromondialFrom, center_EuromondialEmail, center_EuromondialSubject FROM istCenter, istCenterColombusConfig WHERE center_SysActive=1"
    ''' <summary>
    ''' Pending means no status row yet or a status below 2. SQL_CHECK_XMLMAIL repeats the same
    ''' condition, so the two must change together or the timer and the reader will disagree on what
    ''' is pending.
    ''' </summary>
    Private Const SQL_DOWNLOAD_XMLMAIL = "SELECT istXmlMailbox.* FROM istXmlMailbox LEFT OUTER JOIN istXmlMailboxStatus ON xmlmailstat_xmlmail_UniId=xmlmail_UniId WHERE xmlmailstat_Status IS NULL OR xmlmailstat_Status < 2"
    Private Const SQL_CHECK_XMLMAIL = "SELECT COUNT(*) FROM istXmlMailbox LEFT OUTER JOIN istXmlMailboxStatus ON xmlmailstat_xmlmail_UniId=xmlmail_UniId WHERE xmlmailstat_Status IS NULL OR xmlmailstat_Status < 2"
    ''' <summary>
    ''' Selects update rows with a non-empty script not yet run. ProcessSQLscripts sets
    ''' update_SQLdone=1 after each run, which removes the row from this set for good.
    ''' </summary>
    Private Const SQL_UPDATE_SQL_CHECK = "SELECT * FROM istUpdate WHERE update_SQLscript NOT LIKE '' AND update_SQLdone=0"
    Private Const MSG_MITENIA_HOSTNAME_RESOLVE_UNSUCCESSFUL = "Mitenia control channel IP resolve is unsuccessful!"
    Private Const MSG_RESAVECONFIG_SUCCESSFUL = "Configfile resave successful"
    Private Const MSG_RESAVECONFIG_UNSUCCESSFUL = "Configfile resave unsuccessful"

    Private Const EVENTTYPE_KONFIG_SAVE As Integer = 135
#End Region

    ''' <summary>
    ''' Created first in OnStart so that every later startup step can log, and passed to the
    ''' controller, updater and job queue.
    ''' </summary>
    Private Logger As AgentLogger
    ''' <summary>
    ''' Replaced by SetUpMitenia each time the center row changes; its ns proxy is also reused by
    ''' the currency import.
    ''' </summary>
    Private Mitenia As MiteniaController
    ''' <summary>
    ''' Set only in StartTimers, and only when center_FlightTicketImport is true; the
    ''' NewFlightTicketsAvailable job calls it.
    ''' </summary>
    Private FT As FlightTicketController
    ''' <summary>
    ''' Created in OnStart after the connection string is final; JobTimer_Elapsed calls
    ''' CheckForUpdates on it every tick.
    ''' </summary>
    Private AU As AgentUpdater
    ''' <summary>
    ''' Opened and reopened by ControlChannelTimer_Elapsed, closed in OnStop.
    ''' </summary>
    Private MiteniaControl As ControlChannel
    ''' <summary>
    ''' The single job queue: timers and custom commands submit, JobTimer_Elapsed dequeues. It is
    ''' Nothing until OnStart creates it, so any timer that submits jobs must start later.
    ''' </summary>
    Private jobber As JobControl

    ''' <summary>
    ''' Assembly version string, filled by InitEventLog from the constructor, so it is ready when
    ''' OnStart logs it.
    ''' </summary>
    Private Version As String
    ''' <summary>
    ''' Parsed from iagent.cfg by ReadConfig. OnStart may overwrite its OsqlURL with a tool path
    ''' found on disk, and ProcessSQLscripts then uses that value.
    ''' </summary>
    Private konfig As New CaltaVik.iAgentConfig(New CaltaVik.iAgentConfigDS)
    Private konfig_loaded As Boolean = False
    Private Updates_Enabled As Boolean = False
    ''' <summary>
    ''' CenterRow is the first row of SQL_CENTER_SELECT and CenterConfigRow the first row of
    ''' istCenterConfig. Both fields are reassigned rather than edited, so handlers read whichever
    ''' row is current when they run.
    ''' </summary>
    Private CenterRow, CenterConfigRow As DataRow
    Private crs_path As String
    ''' <summary>
    ''' Folder of the service assembly, set in OnStart. iagent.cfg is read from here and the
    ''' temporary SQL script file is written here.
    ''' </summary>
    Private ExecutingPath As String
    Private ProgramFilesPath As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ProgramFiles)

    ''' <summary>
    ''' Latch for InsuranceTimer_Elapsed, so the 03:00 minute queues one job instead of one per
    ''' tick.
    ''' </summary>
    Private insuranceJobSubmitted As Boolean = False
    ''' <summary>True while JobTimer_Elapsed runs, so the watchdog leaves its timer off.</summary>
    Private JobRunning As Boolean = False

    ''' <summary>
    ''' Stays Nothing when no control channel is configured or the host cannot be resolved;
    ''' StartTimers then leaves ControlChannelTimer off.
    ''' </summary>
    Private ctrlHost As System.Net.IPAddress
    ''' <summary>
    ''' Port taken from the text after the colon of konfig.ControlChannel.
    ''' </summary>
    Private ctrlPort As Integer
    ''' <summary>
    ''' Set to the current time after each successful currency import.
    ''' </summary>
    Private LastRead As DateTime  '  Utolsó feldolgozás!

    ''' <summary>
    ''' InitService has to follow InitializeComponent, because it overwrites the eLog Log and Source
    ''' values that the designer code assigns.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Services Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        InitService()
    End Sub

    ''' <summary>
    ''' Thrown only inside UpdateCenterConfig to jump to its fallback branch; it carries nothing
    ''' beyond the message.
    ''' </summary>
    Public Class FallbackException
        Inherits Exception

        Public Sub New(ByVal msg As String)
            MyBase.New(msg)
        End Sub
    End Class

#Region " Generated code "

    'UserService overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents eLog As System.Diagnostics.EventLog
    ''' <summary>
    ''' Interval 10 s. This is the only timer that executes jobs; all others just queue them.
    ''' </summary>
    Friend WithEvents JobTimer As System.Timers.Timer
    ''' <summary>
    ''' Interval 300000 ms here, later replaced by UpdateCenterConfig from centerconf_CycleTimer.
    ''' </summary>
    Friend WithEvents UpdateTimer As System.Timers.Timer
    Friend WithEvents MessageQueue1 As System.Messaging.MessageQueue
    Friend WithEvents MnbTimer As System.Timers.Timer
    ''' <summary>
    ''' Fills istCenterConfig through the stored procedure istCenterConfigSP_Select on the shared
    ''' connection.
    ''' </summary>
    Friend WithEvents CenterConfigDA As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents SqlSelectCommand1 As System.Data.SqlClient.SqlCommand
    ''' <summary>
    ''' Its ConnectionString is assigned in OnStart after ReadConfig fills the template; the same
    ''' object is handed to the importers and senders.
    ''' </summary>
    Friend WithEvents connection As System.Data.SqlClient.SqlConnection
    Friend WithEvents CenterDS1 As CenterDS
    Friend WithEvents CenterConfigDS1 As CenterConfigDS
    Friend WithEvents CurrencyRateDS1 As CurrencyRateDS
    Friend WithEvents UploadTimer As System.Timers.Timer
    Friend WithEvents FlightTicketTimer As System.Timers.Timer
    Friend WithEvents InsuranceTimer As System.Timers.Timer
    Friend WithEvents XmlMailTimer As System.Timers.Timer
    Friend WithEvents ColombusTimer As System.Timers.Timer
    Friend WithEvents ControlChannelTimer As System.Timers.Timer
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.


    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.eLog = New System.Diagnostics.EventLog
        Me.JobTimer = New System.Timers.Timer
        Me.UpdateTimer = New System.Timers.Timer
        Me.MessageQueue1 = New System.Messaging.MessageQueue
        Me.MnbTimer = New System.Timers.Timer
        Me.CenterConfigDA = New System.Data.SqlClient.SqlDataAdapter
        Me.SqlSelectCommand1 = New System.Data.SqlClient.SqlCommand
        Me.connection = New System.Data.SqlClient.SqlConnection
        Me.CenterDS1 = New CenterDS
        Me.CenterConfigDS1 = New CenterConfigDS
        Me.CurrencyRateDS1 = New CurrencyRateDS
        Me.UploadTimer = New System.Timers.Timer
        Me.FlightTicketTimer = New System.Timers.Timer
        Me.InsuranceTimer = New System.Timers.Timer
        Me.XmlMailTimer = New System.Timers.Timer
        Me.ColombusTimer = New System.Timers.Timer
        Me.ControlChannelTimer = New System.Timers.Timer
        CType(Me.eLog, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.JobTimer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UpdateTimer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MnbTimer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CenterDS1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CenterConfigDS1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CurrencyRateDS1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UploadTimer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FlightTicketTimer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InsuranceTimer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XmlMailTimer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColombusTimer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ControlChannelTimer, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'eLog
        '
        Me.eLog.Log = "IserverLog"
        Me.eLog.Source = "IserverSource"
        '
        'JobTimer
        '
        Me.JobTimer.Interval = 10000
        '
        'UpdateTimer
        '
        Me.UpdateTimer.Interval = 300000
        '
        'MessageQueue1
        '
        '
        'MnbTimer
        '
        Me.MnbTimer.Interval = 1800000
        '
        'CenterConfigDA
        '
        Me.CenterConfigDA.SelectCommand = Me.SqlSelectCommand1
        Me.CenterConfigDA.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "istCenterConfig", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("centerconf_UniId", "centerconf_UniId"), New System.Data.Common.DataColumnMapping("centerconf_CycleUpdate", "centerconf_CycleUpdate"), New System.Data.Common.DataColumnMapping("centerconf_UdpUpdate", "centerconf_UdpUpdate"), New System.Data.Common.DataColumnMapping("centerconf_CycleTimer", "centerconf_CycleTimer"), New System.Data.Common.DataColumnMapping("centerconf_ModuleCode", "centerconf_ModuleCode"), New System.Data.Common.DataColumnMapping("centerconf_MiteniaPubKey", "centerconf_MiteniaPubKey")})})
        '
        'SqlSelectCommand1
        '
        Me.SqlSelectCommand1.CommandText = "[istCenterConfigSP_Select]"
        Me.SqlSelectCommand1.CommandType = System.Data.CommandType.StoredProcedure
        Me.SqlSelectCommand1.Connection = Me.connection
        Me.SqlSelectCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RETURN_VALUE", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.ReturnValue, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Current, Nothing))
        '
        'connection
        '
        '
        'CenterDS1
        '
        Me.CenterDS1.DataSetName = "CenterDS"
        Me.CenterDS1.Locale = New System.Globalization.CultureInfo("hu-HU")
        '
        'CenterConfigDS1
        '
        Me.CenterConfigDS1.DataSetName = "CenterConfigDS"
        Me.CenterConfigDS1.Locale = New System.Globalization.CultureInfo("hu-HU")
        '
        'CurrencyRateDS1
        '
        Me.CurrencyRateDS1.DataSetName = "CurrencyRateDS"
        Me.CurrencyRateDS1.Locale = New System.Globalization.CultureInfo("hu-HU")
        '
        'UploadTimer
        '
        Me.UploadTimer.Interval = 60000
        '
        'FlightTicketTimer
        '
        Me.FlightTicketTimer.Interval = 10000
        '
        'InsuranceTimer
        '
        Me.InsuranceTimer.Interval = 10000
        '
        'XmlMailTimer
        '
        Me.XmlMailTimer.Interval = 10000
        '
        'ColombusTimer
        '
        Me.ColombusTimer.Interval = 10000
        '
        'ControlChannelTimer
        '
        Me.ControlChannelTimer.Interval = 30000
        '
        'IserverService
        '
        Me.ServiceName = "IserverService"
        CType(Me.eLog, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.JobTimer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UpdateTimer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MnbTimer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CenterDS1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CenterConfigDS1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CurrencyRateDS1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UploadTimer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FlightTicketTimer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InsuranceTimer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XmlMailTimer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColombusTimer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ControlChannelTimer, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    ' The main entry point for the process
    <MTAThread()> _
    Shared Sub Main()
        Dim ServicesToRun() As System.ServiceProcess.ServiceBase

        ' More than one NT Service may run within the same process. To add
        ' another service to this process, change the following line to
        ' create a second service object. For example,
        '
        '   ServicesToRun = New System.ServiceProcess.ServiceBase () {New Service1, New MySecondUserService}
        '
        ServicesToRun = New System.ServiceProcess.ServiceBase() {New IserverService}

        ' ServiceBase.Run blocks until the services in the array have stopped.
        System.ServiceProcess.ServiceBase.Run(ServicesToRun)

    End Sub

#End Region

    ''' <summary>
    ''' Builds a fresh controller from the current CenterRow, so it must run again whenever
    ''' CenterRow changes. The logger's controller reference is repointed at the same time,
    ''' replacing the Nothing it got in OnStart.
    ''' </summary>
    Private Sub SetUpMitenia()
        Mitenia = New MiteniaController(CenterRow.Item("center_NUraIP"), CenterDS1, UpdateTimer, Logger, ExecutingPath)
        Logger.MiteniaControl = Mitenia
        Logger.log("Mitenia: " & Mitenia.ns.Url, "SetUpMitenia", EventLogEntryType.Information, False)

        '   Proxy beállítása
        If CenterRow.Item("center_ProxyHost").Length > 0 And CenterRow.Item("center_ProxyPort") > 0 Then
            ' Reached only when a proxy host is set and the port is positive, e.g. host proxy and
            ' port 8080. Otherwise the system default proxy is used below.
            Dim ProxyHost As String = CenterRow.Item("center_ProxyHost"), ProxyPort As Integer, ProxyLogin, ProxyPassword As String
            Dim neo_proxy As Net.WebProxy, proxy_cred As System.Net.NetworkCredential

            ProxyPort = CenterRow.Item("center_ProxyPort")
            ProxyLogin = CenterRow.Item("center_ProxyLogin")
            ProxyPassword = CenterRow.Item("center_ProxyPassword")

            neo_proxy = New Net.WebProxy(ProxyHost, ProxyPort)
            ' Credentials are attached only when a login is given; with an empty login the proxy
            ' stays anonymous and the password is not used.
            If (ProxyLogin.Length > 0) Then
                proxy_cred = New System.Net.NetworkCredential(ProxyLogin, ProxyPassword)
                neo_proxy.Credentials = proxy_cred
            End If
            Mitenia.SetProxy(neo_proxy)
        Else
            Mitenia.SetProxy(System.Net.WebProxy.GetDefaultProxy)
        End If
        ' GetProxy returns the target URI itself when the request bypasses the proxy. A different
        ' result therefore means a proxy is really in use, and only then is it logged.
        If Mitenia.ns.Proxy.GetProxy(New Uri(Mitenia.ns.Url)).ToString <> Mitenia.ns.Url Then
            Dim msg As String = "Using "
            If Not IsNothing(Mitenia.ns.Proxy.Credentials) Then
                msg &= "auth"
            End If
            Logger.log(msg & " proxy server " & Mitenia.ns.Proxy.GetProxy(New Uri(Mitenia.ns.Url)).ToString, "SetUpMitenia", EventLogEntryType.Information, False)
        End If

        Mitenia.SetTimeout(600000)  ' 10 perc
    End Sub

    ''' <summary>
    ''' Switches each polling timer on or off from the center row flags and never touches JobTimer
    ''' or UpdateTimer. It runs at startup and again after a config change, so every feature flag
    ''' has an else branch that turns its timer off. XmlMailTimer is enabled whatever the flags say.
    ''' </summary>
    Private Sub StartTimers()

        'FlightTicket Import
        If CBool(CenterRow.Item("center_FlightTicketImport")) Then
            ' A new controller is built on every call, so after a config change it reads the new
            ' CenterRow.
            Me.FT = New FlightTicketController(Me.CenterRow, connection, FlightTicketTimer, Logger)
            Me.FlightTicketTimer.Enabled = True
            If CBool(CenterRow.Item("center_FlightTicketInvoicing")) Then
                Logger.log("FlightTicket Import Timer activated with invoicing.", "StartTimers", EventLogEntryType.Information, False)
            Else
                Logger.log("FlightTicket Import Timer activated without invoicing.", "StartTimers", EventLogEntryType.Information, False)
            End If
            Logger.log("Using CRS file path " + CenterRow.Item("center_CRSFilePath"), "StartTimers", EventLogEntryType.Information, False)
        Else
            FlightTicketTimer.Enabled = False
            Logger.log("FlightTicket Import Timer disabled.", "StartTimers", EventLogEntryType.Information, False)
        End If

        'MNB Download
        If CBool(CenterRow.Item("center_CurrencyRateImport")) Then
            MnbTimer.Enabled = True
            Logger.log("MNB Download Timer activated", "StartTimers", EventLogEntryType.Information, False)
        Else
            MnbTimer.Enabled = False
            Logger.log("MNB Download Timer disabled", "StartTimers", EventLogEntryType.Information, False)
        End If

        'Insurance Sending
        If CBool(CenterRow.Item("center_InsuranceSending")) Then
            InsuranceTimer.Enabled = True
            Logger.log("InsuranceSending timer activated", "StartTimers", EventLogEntryType.Information, False)
        Else
            InsuranceTimer.Enabled = False
            Logger.log("InsuranceSending timer disabled", "StartTimers", EventLogEntryType.Information, False)
        End If

        If CBool(CenterRow.Item("center_Colombus")) Then
            ColombusTimer.Enabled = True
            Logger.log("Colombus import timer activated", "StartTimers", EventLogEntryType.Information, False)
            Logger.log("Colombus Office TechId = " & CenterRow.Item("center_office_TechId_Colombus").ToString, "StartTimers", EventLogEntryType.Information, True)
            Logger.log("Colombus User TechId = " & CenterRow.Item("center_user_TechId_Colombus").ToString, "StartTimers", EventLogEntryType.Information, True)
            Logger.log("Colombus Folder = " + CenterRow.Item("center_ColombusFolder"), "StartTimers", EventLogEntryType.Information, True)
            ' The same folder plus \imported that ImportColombus assigns to its MoveFolder.
            Logger.log("Colombus MoveFolder = " + CenterRow.Item("center_ColombusFolder") + "\imported", "StartTimers", EventLogEntryType.Information, True)
        Else
            ColombusTimer.Enabled = False
            Logger.log("Colombus import timer disabled", "StartTimers", EventLogEntryType.Information, False)
        End If

        XmlMailTimer.Enabled = True
        Logger.log("XML Mailbox timer activated", "StartTimers", EventLogEntryType.Information, False)

        Logger.log("Using update directory: " + CenterRow.Item("center_UpdateDir"), "StartTimers", EventLogEntryType.Information, False)
        ' ctrlHost is set once by ReadConfig, so this branch gives the same result on every call.
        If Not (IsNothing(ctrlHost)) Then
            ControlChannelTimer.Enabled = True
            Logger.log("Mitenia control channel timer activated", "StartTimers", EventLogEntryType.Information, False)
        Else
            Logger.log("Mitenia control channel disabled.", "ReadConfig", EventLogEntryType.Warning, False)
        End If

    End Sub

    ''' <summary>
    ''' Called from OnStop. Timers are only logged when they were on; XmlMailTimer and
    ''' ControlChannelTimer are switched off unconditionally, and JobTimer, UpdateTimer and
    ''' UploadTimer are left as they are.
    ''' </summary>
    Private Sub StopTimers()
        If FlightTicketTimer.Enabled Then
            FlightTicketTimer.Enabled = False
            Logger.log("FlightTicket Import Timer disabled.", "StopTimers", EventLogEntryType.Information, False)
        End If

        If MnbTimer.Enabled Then
            MnbTimer.Enabled = False
            Logger.log("MNB Download Timer disabled", "StopTimers", EventLogEntryType.Information, False)
        End If

        If InsuranceTimer.Enabled Then
            InsuranceTimer.Enabled = False
            Logger.log("InsuranceSending timer disabled", "StopTimers", EventLogEntryType.Information, False)
        End If

        If ColombusTimer.Enabled Then
            ColombusTimer.Enabled = False
            Logger.log("Colombus import timer disabled", "StopTimers", EventLogEntryType.Information, False)
        End If

        XmlMailTimer.Enabled = False
        Logger.log("XML Mailbox timer disabled.", "StopTimers", EventLogEntryType.Information, False)

        ControlChannelTimer.Enabled = False
        Logger.log("Mitenia control channel timer disabled.", "StopTimers", EventLogEntryType.Information, False)

    End Sub

    ''' <summary>
    ''' Called from JobTimer_Elapsed after a newer center_Date was found; the caller logs in again
    ''' afterwards.
    ''' </summary>
    Private Sub UpdateIserverConfig()
        Me.SetUpMitenia()
        Me.StartTimers()
    End Sub

    ''' <summary>
    ''' Parses the config file and fills the #...# placeholders of Globals.ConnectionString. OnStart
    ''' must therefore set the template before this call and assign the connection after it. A
    ''' second call would find no placeholders left. A missing file is logged and ends the process;
    ''' any other exception propagates to OnStart.
    ''' </summary>
    Private Sub ReadConfig(ByVal fn As String)
        Try
            ' FileMode.Open throws FileNotFoundException for a missing file, which is the only
            ' exception the Catch below handles.
            Dim in_stream As New FileStream(fn, FileMode.Open)
            Dim text_stream As New StreamReader(in_stream)
            konfig.FromString(text_stream.ReadToEnd)
            Logger.debug = konfig.DebugMode
            Logger.log("Debug mode activated.", "ReadConfig", EventLogEntryType.Information, True)

            ' Each Replace fills one placeholder, e.g. with SQLHostname db1 the part data
            ' source=#SQLSERVER# becomes data source=db1.
            Globals.ConnectionString = Globals.ConnectionString.Replace("#SQLSERVER#", konfig.SQLHostname)
            Globals.ConnectionString = Globals.ConnectionString.Replace("#LOGIN#", konfig.SQLLogin)
            Globals.ConnectionString = Globals.ConnectionString.Replace("#PASSWORD#", konfig.GetSQLpassword)
            Globals.ConnectionString = Globals.ConnectionString.Replace("#DATABASE#", konfig.SQLDatabase)
            Globals.ConnectionString = Globals.ConnectionString.Replace("#TIMEOUT#", CStr(konfig.SQLTimeOut))
            Globals.ConnectionString = Globals.ConnectionString.Replace("#PCKSIZE#", CStr(konfig.SQLPacketSize))
            Globals.ConnectionString = Globals.ConnectionString.Replace("#ENCRYPT#", CStr(konfig.SQLEncryption))

            ' ControlChannel must have the form host:port, e.g. ctrlhost:9000 gives host ctrlhost
            ' and port 9000. Without a colon IndexOf returns -1, Substring throws, and the
            ' exception leaves ReadConfig towards OnStart.
            If Not IsNothing(konfig.ControlChannel) AndAlso konfig.ControlChannel.Length > 0 Then
                Dim hostname As String = konfig.ControlChannel.Substring(0, konfig.ControlChannel.IndexOf(":"))
                ' The host part may be a literal IP address or a name to resolve; an unresolvable
                ' name leaves ctrlHost Nothing.
                ctrlHost = GetControlHost(hostname)
                ctrlPort = Int32.Parse(konfig.ControlChannel.Substring(konfig.ControlChannel.IndexOf(":") + 1))
                If Not (IsNothing(ctrlHost)) Then
                    Logger.log("Mitenia control channel host = " & ctrlHost.ToString & ", port = " & ctrlPort.ToString, "ReadConfig", EventLogEntryType.Information, False)
                End If
            End If

            konfig_loaded = True
            text_stream.Close()
            in_stream.Close()
        Catch e As FileNotFoundException
            ' End terminates the whole process at once, so OnStart never returns and OnStop does
            ' not run.
            Logger.log(e.ToString, "ReadConfig", EventLogEntryType.Error, False)
            End
        End Try
    End Sub

    ''' <summary>
    ''' Runs each released, not yet executed update script through the osql or sqlcmd tool located
    ''' in OnStart. Every script is written to a file, executed with its output logged, then the
    ''' file is deleted and the row marked done. Called on every JobTimer tick, before any job.
    ''' </summary>
    Private Sub ProcessSQLscripts()

        Dim updatesql_path As String
        Dim out_stream As FileStream
        Dim arguments, myOutput, sql As String
        Dim srw As StreamWriter
        Dim updatesql As DataTable
        Dim gue_row As DataRow
        Dim ExitCode As Integer
        Dim exitResult As Boolean

        Try
            sql = SQL_UPDATE_SQL_CHECK
            updatesql = Globals.ExecuteReader(sql, Nothing, Nothing, True, Nothing, -1)
            If updatesql.Rows.Count > 0 Then
                For Each gue_row In updatesql.Rows
                    ' A row with a future update_ReleaseDate is skipped now and picked up on a
                    ' later tick, since its done flag stays 0.
                    If DateTime.Now > CDate(gue_row.Item("update_ReleaseDate")) Then
                        'Kiirjuk az scriptet egy file-ba:
                        updatesql_path = ExecutingPath & "\_iserver_update_.sql"
                        ' One fixed file name serves every script and is deleted after each run;
                        ' FileMode.Create truncates anything left from an earlier interrupted run.
                        out_stream = New FileStream(updatesql_path, FileMode.Create)
                        ' Encoding.Unicode writes the script as UTF-16 with a byte order mark.
                        srw = New StreamWriter(out_stream, System.Text.Encoding.Unicode)
                        srw.Write(gue_row.Item("update_SQLscript"))
                        srw.Close()
                        out_stream.Close()

                        ' -b makes the tool return a non-zero exit code when a batch fails, which
                        ' the ExitCode check below relies on. -n is passed only when the tool path
                        ' does not contain sqlcmd.
                        Dim mode As String = "-n -b"
                        If (konfig.OsqlURL.IndexOf("sqlcmd") > 0) Then
                            mode = "-b"
                        End If
                        'Kiirjuk az arguementeket:
                        arguments = """" & konfig.OsqlURL _
                        & """ " & mode & " -S " & konfig.SQLHostname _
                        & " -U " & konfig.SQLLogin _
                        & " -P " & konfig.GetSQLpassword _
                        & " -a " & konfig.SQLPacketSize.ToString _
                        & " -d " & konfig.SQLDatabase _
                        & " -i " & """" & updatesql_path & """"

                        'Scriptet futtatjuk:
                        Logger.log("(" + gue_row.Item("update_Desc") + ") Executing OSql.eXe...", "ProcessSQLscripts", EventLogEntryType.Information, False)
                        ' The password is masked only in the logged copy; arguments itself keeps
                        ' the real value.
                        Logger.log("OSql command line: " & arguments.Replace(" -P " & konfig.GetSQLpassword & " -a ", " -P ***** -a "), "ProcessSQLscripts", EventLogEntryType.Information, True)

                        Dim iOsqlProcess As Process = New Process()
                        ' arguments begins with the quoted tool path and a space, which Substring
                        ' cuts off. For an 8-character path the quote, path, quote and space take
                        ' 1+8+1+1 = 11 = 8+3 characters, so the switches start at index 11.
                        Dim StartInfo As ProcessStartInfo = New ProcessStartInfo(konfig.OsqlURL, arguments.Substring(konfig.OsqlURL.Length + 3))
                        StartInfo.CreateNoWindow = True
                        StartInfo.UseShellExecute = False
                        ' UseShellExecute must be False for redirection; redirecting lets each
                        ' output line be logged and collected.
                        StartInfo.RedirectStandardOutput = True
                        iOsqlProcess.StartInfo = StartInfo

                        iOsqlProcess.Start()
                        ' All output is read to end of stream before WaitForExit. Waiting first
                        ' could block if the tool filled the pipe buffer.
                        myOutput = iOsqlProcess.StandardOutput.ReadLine()
                        Dim LogText As String = ""
                        While Not IsNothing(myOutput)
                            Logger.log(myOutput, "ProcessSQLScripts", EventLogEntryType.Information, True)
                            If myOutput.Trim.Length > 0 Then
                                LogText &= Environment.NewLine & myOutput.Trim
                            End If

                            myOutput = iOsqlProcess.StandardOutput.ReadLine()
                        End While

                        exitResult = iOsqlProcess.WaitForExit(30000)

                        ExitCode = iOsqlProcess.ExitCode
                        Logger.log("(" + gue_row.Item("update_Desc") + ") OSQL.EXE return value is " + ExitCode.ToString, "ProcessSQLscripts", EventLogEntryType.Information, False)

                        'File törlése:
                        File.Delete(updatesql_path)

                        '   update_SQLdone=1 SET
                        sql = "UPDATE istUpdate SET update_SQLdone=1 WHERE update_UniId=" & gue_row.Item("update_UniId").ToString
                        ' The row is marked done before the exit code is checked, so success and
                        ' failure alike drop it from SQL_UPDATE_SQL_CHECK and a failing script is
                        ' reported once, not rerun.
                        Globals.ExecuteNonQurey(sql, Nothing, True)

                        If ExitCode = 0 Then
                            Logger.log("(" + gue_row.Item("update_Desc") + ") SQL script executed successfully.", "ProcessSQLscripts", EventLogEntryType.Information, False)
                            ' The trimmed non-empty output lines, joined by newlines, are sent
                            ' with the description; code 34 reports success and 35 failure.
                            Logger.Log2Mitenia(34, gue_row.Item("update_Desc") + ":" + LogText)

                            'view-k frissítése:
                            Globals.ExecuteNonQurey("EXEC RefreshAllViews", Nothing, False)
                            Logger.log("Views are refreshed in the database.", "ProcessSQLscripts", EventLogEntryType.Information, False)
                        Else
                            Logger.log("(" + gue_row.Item("update_Desc") + ") SQL script failed.", "ProcessSQLscripts", EventLogEntryType.Warning, False)
                            Logger.Log2Mitenia(35, gue_row.Item("update_Desc") + ":" + LogText)
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            ' sql holds whichever statement ran last, the select or one of the updates. An
            ' exception ends the loop, and the remaining rows wait for the next tick.
            Logger.log(sql, "ProcessSQLscripts", EventLogEntryType.Warning, False)
            Logger.log(ex.ToString, "ProcessSQLscripts", EventLogEntryType.Warning, False)
        Finally
            If Not IsNothing(out_stream) Then
                out_stream.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reloads istCenterConfig and derives UpdateTimer's interval from it. UpdateTimer is held off
    ''' during the reload and switched back on in Finally, so the heartbeat keeps running even when
    ''' the fill fails. Exceptions other than FallbackException are not caught here and reach the
    ''' caller. The result is True whenever the method returns normally.
    ''' </summary>
    Private Function UpdateCenterConfig() As Boolean
        Dim rowcount As Integer
        Dim Result As Boolean = True

        Try

            UpdateTimer.Enabled = False
            Try
                rowcount = CenterConfigDA.Fill(CenterConfigDS1.istCenterConfig)
                '   Vizsgáljuk, hogy volt-e benn konfig!
                If (CenterConfigDS1.istCenterConfig.Rows.Count < 1) Then
                    ' An empty table triggers one sync from Mitenia and a second fill. If it is
                    ' still empty, a blank row is added, so CenterConfigRow below always has a row
                    ' to read.
                    Mitenia.SyncCenterConfig()
                    rowcount = CenterConfigDA.Fill(CenterConfigDS1.istCenterConfig)
                    If (CenterConfigDS1.istCenterConfig.Rows.Count < 1) Then
                        Throw New FallbackException("istCenterConfig table is empty.")
                    End If
                End If
            Catch ex As FallbackException
                Logger.log(ex.ToString, "UpdateCenterConfig", EventLogEntryType.Warning, False)
                Logger.log("Falling back on hardcoded config. NuSQL modules disabled!", "UpdateCenterConfig", EventLogEntryType.Warning, False)
                Logger.Log2Mitenia(46, "(UpdateCenterConfig) " & ex.Message)
                '   Előállítjuk az alapértelmezett értékeket:
                CenterConfigDS1.istCenterConfig.Rows.Add(CenterConfigDS1.istCenterConfig.NewRow())
            End Try

            '   CycleTimer beállítása:
            CenterConfigRow = CenterConfigDS1.istCenterConfig.Rows(0)
            If CBool(CenterConfigRow.Item("centerconf_CycleUpdate")) Then
                ' centerconf_CycleTimer is in seconds: a value of 120 gives 120 * 1000 = 120000 ms
                ' between heartbeats.
                UpdateTimer.Interval = CenterConfigRow.Item("centerconf_CycleTimer") * 1000
            Else
                UpdateTimer.Interval = 300000   '5 perc
            End If
            ' rowcount counts only the rows a fill returned; after the fallback row is added it is
            ' still 0, so no update is logged.
            If rowcount > 0 Then
                Logger.log("Mitenia configuration updated.", "UpdateCenterConfig", EventLogEntryType.Information, False)
            End If
        Finally
            UpdateTimer.Enabled = True
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Runs two senders in separate Try blocks, so a failure of the first does not stop the second.
    ''' Each sender loads pending policies, exports a file to the temp folder, then mails it.
    ''' center_InsuranceSending is re-read from the current CenterRow when the job runs, so a job
    ''' queued before the flag was cleared sends nothing. Result becomes True once either block
    ''' finishes without exception and is never reset: first fails and second succeeds gives True,
    ''' and both failing gives False.
    ''' </summary>
    Private Function SendInsurance() As Boolean
        Dim InsCount As Integer, OutputFilePath As String, DeliveredTo As String
        Dim i As InsuranceSending.InsuranceSender, Result As Boolean = False
        Try
            '   Atlas küldése
            If CBool(CenterRow.Item("center_InsuranceSending")) Then
                i = New InsuranceSending.AtlasSender(CenterRow, connection)
                InsCount = i.Load
                If InsCount > 0 Then
                    Logger.log("Atlas: " & InsCount.ToString & " insurance policies are loaded.", "SendInsurance", EventLogEntryType.Information, True)
                    OutputFilePath = i.ExportFile(System.IO.Path.GetTempPath)
                    Logger.log("Atlas: " & OutputFilePath & " export file is successfully created.", "SendInsurance", EventLogEntryType.Information, True)
                    DeliveredTo = i.SendMail()
                    Logger.log("Atlas: " & InsCount.ToString & " insurance policies are delivered to " & DeliveredTo & ".", "SendInsurance", EventLogEntryType.Information, False)
                Else
                    Logger.log("Atlas: Nothing to deliver.", "SendInsurance", EventLogEntryType.Information, False)
                End If
            End If
            Result = True
        Catch idd As InsuranceSending.DeliveryDeniedException
            Logger.log("Insurance delivery denied: " & idd.Message, "SendInsurance", EventLogEntryType.Warning, False)
        Catch ied As InsuranceSending.EmptyDataException
            Logger.log(ied.Message, "SendInsurance", EventLogEntryType.Warning, False)
        Catch ex As Exception
            Logger.log(ex.ToString, "SendInsurance", EventLogEntryType.Warning, False)
        End Try

        '''''''''''''''''' EUROMONDIAL '''''''''''''''''''''
        Try

            If CBool(CenterRow.Item("center_InsuranceSending")) Then
                i = New InsuranceSending.EuromondialSender(CenterRow, connection)
                InsCount = i.Load
                If InsCount > 0 Then
                    Logger.log("Euromondial: " & InsCount.ToString & " insurance policies are loaded.", "SendInsurance", EventLogEntryType.Information, True)
                    OutputFilePath = i.ExportFile(System.IO.Path.GetTempPath)
                    Logger.log("Euromondial: " & OutputFilePath & " export file is successfully created.", "SendInsurance", EventLogEntryType.Information, True)
                    DeliveredTo = i.SendMail()
                    Logger.log("Euromondial: " & InsCount.ToString & " insurance policies are delivered to " & DeliveredTo & ".", "SendInsurance", EventLogEntryType.Information, False)
                Else
                    Logger.log("Euromondial: Nothing to deliver.", "SendInsurance", EventLogEntryType.Information, False)
                End If
            End If
            Result = True
        Catch idd As InsuranceSending.DeliveryDeniedException
            Logger.log("Insurance delivery denied: " & idd.Message, "SendInsurance", EventLogEntryType.Warning, False)
        Catch ied As InsuranceSending.EmptyDataException
            Logger.log(ied.Message, "SendInsurance", EventLogEntryType.Warning, False)
        Catch ex As Exception
            Logger.log(ex.ToString, "SendInsurance", EventLogEntryType.Warning, False)
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Hands the configured folder to the importer and logs its report. ColombusTimer_Elapsed
    ''' switches its timer off when it queues this job, and Finally switches it back on whether the
    ''' import succeeded or threw. On an exception the function ends without Return and yields the
    ''' default False.
    ''' </summary>
    Private Function ImportColombus() As Boolean
        Try
            Dim mycolombus As New colombus_dll.colombus(connection)
            mycolombus.OfficeTechId = CenterRow.Item("center_office_TechId_Colombus")
            mycolombus.UserTechId = CenterRow.Item("center_user_TechId_Colombus")
            mycolombus.Folder = CenterRow.Item("center_ColombusFolder")
            mycolombus.MoveFolder = CenterRow.Item("center_ColombusFolder") + "\imported"

            mycolombus.ReadFolder()
            Logger.log("Colombus: " & Environment.NewLine & mycolombus.ShowLog(), "ImportColombus", EventLogEntryType.Information, False)
            Return True
        Catch ex As Exception
            Logger.log(ex.ToString, "ImportColombus", EventLogEntryType.Warning, False)
        Finally
            ColombusTimer.Enabled = True
        End Try
    End Function

    ''' <summary>
    ''' Parses one message and stores it only if it holds a single ticket whose fp_LCC is neither
    ''' empty nor "0"; otherwise the result is Ignored. With zero tickets Rows(0) throws, and
    ''' ReadXmlMailbox records that as an error status.
    ''' </summary>
    Private Function ProcessNetbookXML(ByVal dr As DataRow) As Enums.XmlMailboxStatus
        Logger.log("Netbook XML message received", "ProcessNetbookXml", EventLogEntryType.Information, True)
        Dim i As Integer, NbDS As Netbook.NetbookDS, nbsql As Netbook.NetbookSQL, p As New Netbook.NetBookParser(connection)
        NbDS = p.StartParseString(dr.Item("xmlmail_XmlData"))
        If NbDS.istFapadTicket.Rows.Count > 1 Then
            Logger.log("Unsupported number of Netbook reservations: " & NbDS.istFapadTicket.Rows.Count.ToString, "ProcessNetbookXML", EventLogEntryType.Warning, False)
            Return Enums.XmlMailboxStatus.Ignored
        End If

        '   EUROMONDIAL: Nem kell rögzíteni a nem LCC biztosítást
        If (CType(NbDS.istFapadTicket.Rows(0), Netbook.NetbookDS.istFapadTicketRow).fp_LCC.Length = 0) Or (CType(NbDS.istFapadTicket.Rows(0), Netbook.NetbookDS.istFapadTicketRow).fp_LCC = "0") Then
            Logger.log("Not LCC ticket ignored: " & CType(NbDS.istFapadTicket.Rows(0), Netbook.NetbookDS.istFapadTicketRow).fp_RecordLocator, "ProcessNetbookXml", EventLogEntryType.Warning, False)
            Return Enums.XmlMailboxStatus.Ignored
        End If

        nbsql = New Netbook.NetbookSQL(connection, NbDS)
        nbsql.Init()
        ' Save's return value is the ticket count written to the log.
        i = nbsql.Save()
        Logger.log("Netbook XML: " & i.ToString & " new ticket(s) imported.", "ProcessNetbookXml", EventLogEntryType.Information, False)

        Return Enums.XmlMailboxStatus.Success
    End Function

    ''' <summary>
    ''' A non-zero result from Save is logged as lack of contingent and mapped to Ignored, not to an
    ''' error status.
    ''' </summary>
    Private Function ProcessB2BXML(ByVal dr As DataRow) As Enums.XmlMailboxStatus
        Logger.log("B2B XML message received", "ProcessB2BXml", EventLogEntryType.Information, True)
        Dim myparser As New nu3b2bParser(dr.Item("xmlmail_XmlData"))

        Dim ris As New b2xReservationImport(myparser.StartParse(), Me.connection, Me.Mitenia)
        If ris.Save() <> 0 Then
            Logger.log("B2B XML: Reservation faliure - not enough contingent.", "ProcessB2BXml", EventLogEntryType.Information, False)
            Return Enums.XmlMailboxStatus.Ignored
        End If

        Logger.log("B2B XML: 1 new reservation(s) imported successfully.", "ProcessB2BXml", EventLogEntryType.Information, False)

        Return Enums.XmlMailboxStatus.Success
    End Function

    Private Function ProcessB2CXML(ByVal dr As DataRow) As Enums.XmlMailboxStatus
        Logger.log("B2C XML message received", "ProcessB2CXml", EventLogEntryType.Information, True)
        ' Unlike the B2B parser, this parser also receives the connection.
        Dim myparser As New nu3b2cParser(dr.Item("xmlmail_XmlData"), connection)

        Dim ris As New b2xReservationImport(myparser.StartParse(), Me.connection, Me.Mitenia)
        Dim res As Integer = ris.Save()
        If res = 0 Then
            Logger.log("B2C XML: 1 new reservation(s) imported successfully.", "ProcessB2CXml", EventLogEntryType.Information, False)
            Return Enums.XmlMailboxStatus.Success
        Else
            Logger.log("B2C XML: Reservation faliure - not enough contingent.", "ProcessB2CXml", EventLogEntryType.Information, False)
            Return Enums.XmlMailboxStatus.Ignored
        End If

    End Function


    ''' <summary>
    ''' Failures inside DoCommand become Ignored. An exception from the ResControl constructor sits
    ''' outside the Try, so it reaches ReadXmlMailbox and is recorded there as ErrorInXml or
    ''' IserverError.
    ''' </summary>
    Private Function ProcessIndividualReservation(ByVal dr As DataRow) As Enums.XmlMailboxStatus
        Logger.log("Individual reservation XML received", "ProcessIndividualReservation", EventLogEntryType.Information, True)

        Dim rc As New ReservationInterface.ResControl(dr.Item("xmlmail_XmlData"), Me.connection)
        Try
            Dim h As New Hashtable
            h.Add("command", "import")
            ' The command travels as a hashtable entry, command = import, with this service passed
            ' as the first argument.
            rc.DoCommand(Me, h)
            Logger.log("Individual reservation XML: 1 new reservation(s) imported successfully.", "ProcessIndividualReservation", EventLogEntryType.Information, False)
            Return Enums.XmlMailboxStatus.Success
        Catch ex As Exception
            Logger.log("Individual reservation XML: Reservation failure" & ex.ToString, "ProcessIndividualReservation", EventLogEntryType.Information, False)
            Return Enums.XmlMailboxStatus.Ignored
        End Try
    End Function

    ''' <summary>
    ''' Builds the EXEC text by concatenation. The id and the status enum go in as integers, and
    ''' each ' in the message is doubled, e.g. it's becomes 'it''s'.
    ''' </summary>
    Private Sub SetXmlmailStatus(ByVal xmlmail_UniId As Integer, ByVal statusNum As Enums.XmlMailboxStatus, ByVal statusMsg As String)
        Globals.ExecuteNonQurey("EXEC [dbo].[UpdateXMLMailStatus] " & xmlmail_UniId.ToString() & "," & CType(statusNum, Int32).ToString() & ",'" & statusMsg.Replace("'", "''") & "'", connection, True)
    End Sub

    ''' <summary>
    ''' Processes each pending message in turn: it is first marked Delivered, then routed by
    ''' xmlmail_TypeCode and given the status its handler returns. Per-message exceptions are caught
    ''' inside the loop, so one bad message does not stop the rest. Finally always queues an upload
    ''' of XmlMailboxStatus, also after a failed read. An outer failure falls through without Return
    ''' and gives False.
    ''' </summary>
    Private Function ReadXmlMailbox() As Boolean
        'db: iserver értelemszerűen az xmlmail_TypeCode-ot fogja használni
        '   xmlmail_TypeCode=1 Netbook
        '   xmlmail_TypeCode=2 Nu3-B2B

        Dim XmlMailDT As DataTable, XmlMail_UniId As Integer

        Try
            Logger.log("Starting XML mailbox checking...", "ReadXmlMailbox", EventLogEntryType.Information, True)

            '   XML üzenetek beolvasása
            XmlMailDT = Globals.ExecuteReader(SQL_DOWNLOAD_XMLMAIL, connection, XmlMailDT, True, Nothing, -1)

            For Each row As DataRow In XmlMailDT.Rows
                XmlMail_UniId = row.Item("xmlmail_UniId")
                Logger.log("Processing mail ID: " & XmlMail_UniId.ToString, "ReadXmlMailbox", EventLogEntryType.Information, True)
                ' The row gets a status before its handler runs, so it is no longer without a
                ' status even if processing is interrupted.
                SetXmlmailStatus(XmlMail_UniId, Enums.XmlMailboxStatus.Delivered, "Ready")

                Try

                    ' Codes are matched against the strings 1 to 4; any other value is stored as
                    ' the status message of an UnkownTypeCode row.
                    Select Case row.Item("xmlmail_TypeCode")

                        Case "1"    'NetBook
                            ' The handler's Success or Ignored becomes the status; the message
                            ' text is OK in both cases.
                            SetXmlmailStatus(XmlMail_UniId, ProcessNetbookXML(row), "OK")

                        Case "2"    'Nu3-B2B
                            SetXmlmailStatus(XmlMail_UniId, ProcessB2BXML(row), "OK")

                        Case "3"    'Nu3-B2C
                            SetXmlmailStatus(XmlMail_UniId, ProcessB2CXML(row), "OK")

                        Case "4"    'Egyedi foglalás
                            SetXmlmailStatus(XmlMail_UniId, ProcessIndividualReservation(row), "OK")

                        Case Else
                            Logger.log("Unknown TypeCode[" & row.Item("xmlmail_TypeCode").ToString & "]", "ReadXmlMailbox", EventLogEntryType.Warning, False)
                            SetXmlmailStatus(XmlMail_UniId, Enums.XmlMailboxStatus.UnkownTypeCode, row.Item("xmlmail_TypeCode"))

                    End Select

                Catch e As System.Xml.XmlException
                    ' This clause must stay above the general one, which would also catch an
                    ' XmlException; only the message text is stored here.
                    SetXmlmailStatus(XmlMail_UniId, Enums.XmlMailboxStatus.ErrorInXml, e.Message)

                Catch ex As Exception
                    Logger.log(ex.ToString, "ReadXmlMailbox", EventLogEntryType.Warning, False)
                    ' The full exception text becomes the status message; SetXmlmailStatus doubles
                    ' any quotes in it.
                    SetXmlmailStatus(XmlMail_UniId, Enums.XmlMailboxStatus.IserverError, ex.ToString)
                    Logger.Log2Mitenia(46, ex.ToString)

                End Try
            Next

            Logger.log("XML mailbox checking finished.", "ReadXmlMailbox", EventLogEntryType.Information, True)

            Return True

        Catch ex As Exception
            Logger.log(ex.ToString, "ReadXmlMailbox", EventLogEntryType.Warning, False)
            Logger.Log2Mitenia(46, ex.ToString)

        Finally
            jobber.SubmitJob(Enums.MiteniaNotifyMessageType.TableUpload, "XmlMailboxStatus")

        End Try
    End Function

    ''' <summary>
    ''' Fires every 1800000 ms = 30 minutes while enabled; the download itself runs later in
    ''' JobTimer_Elapsed.
    ''' </summary>
    Private Sub MnbTimer_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles MnbTimer.Elapsed
        jobber.SubmitJob(Enums.MiteniaNotifyMessageType.MNBDownload, "")
    End Sub

    ''' <summary>
    ''' Removes every &lt;...&gt; tag and keeps the text between them, e.g. &lt;b&gt;12,5&lt;/b&gt;
    ''' becomes 12,5.
    ''' </summary>
    Private Function StripTags(ByVal HTML As String) As String
        Return System.Text.RegularExpressions.Regex.Replace(HTML, "<[^>]*>", "")
    End Function

    ''' <summary>
    ''' Used by the MNBDownload job and forwards to the web service import.
    ''' </summary>
    Private Function MnbDownload() As Boolean
        Return ImportCurrencyRateFromWebservice()
    End Function

    <Obsolete("Későbbiekben nem lesz használva!")> _
    Private Function ImportCurrencyRateFromHTML() As Boolean

        Dim result As Boolean = True   ' sikerült-e
        Dim ratedivider As String
        Dim pos As Int16
        Dim rate, content, currency As String
        Dim date1 As DateTime
        Dim fs As StreamReader

        Try
            '   Adatok meglétének és sorok számának ellenőrzése:
            Globals.ExecuteReader("SELECT currrate_UniId, currrate_SysActive, currrate_curr_UniId, currrate_Date, currrate_Rate, currrate_Amount, curr_Name FROM istCurrencyRate, istCurrency WHERE curr_UniId=currrate_curr_UniId AND currrate_sysactive=1", Nothing, CurrencyRateDS1.istCurrencyRate, True, Nothing, -1)
            Dim iven As Integer
            Dim start As System.Net.HttpWebRequest = CType(System.Net.WebRequest.Create("http://www.mnb.hu/engine.aspx?page=napiarfolyamok"), System.Net.HttpWebRequest)

            start.Proxy = Mitenia.ns.Proxy
            fs = New StreamReader(start.GetResponse.GetResponseStream)

            content = fs.ReadToEnd
            content = StripTags(content)

            '   Sikerül-e kiemelni az utolsó frissítés dátumát?
            date1 = CDate(content.Substring(content.IndexOf("Az MNB legfrissebb hivatalos devizaárfolyamai") + 45, 13))

            If (date1.Date >= LastRead) Then
                For iven = 0 To CurrencyRateDS1.istCurrencyRate.Rows.Count - 1
                    rate = ""
                    '   kiemeli a deviza nevét
                    pos = 1
                    If content.IndexOf(CurrencyRateDS1.istCurrencyRate.Rows(iven)("curr_Name")) > -1 Then
                        Do
                            rate = content.Substring(content.IndexOf(CurrencyRateDS1.istCurrencyRate.Rows(iven)("curr_Name")) + 3, pos)
                            pos = pos + 1
                        Loop While rate.IndexOf(" ") <= -1
                        rate = rate.Replace(" ", "")
                        If rate.Length >= 7 Then
                            If CDbl(rate.Substring(1, 1)) = 0 Then
                                currency = rate.Substring(3, (rate.Length - 3))
                                ratedivider = "100"
                            Else
                                currency = rate.Substring(1, (rate.Length - 1))
                                ratedivider = "1"
                            End If
                        Else
                            currency = rate.Substring(1, (rate.Length - 1))
                            ratedivider = "1"
                        End If

                        If Regex.IsMatch(currency, "^[0-9]+([.,][0-9]+)?$") Then
                            Dim sql As String = "istCurrencyRateCheckSP_Insert "
                            sql = sql & "@currrate_curr_UniId=" & CurrencyRateDS1.istCurrencyRate.Rows(iven).Item("currrate_curr_UniId").ToString & ","
                            sql = sql & "@currrate_Rate=" & currency.Replace(",", ".") & ","
                            sql = sql & "@currrate_Amount=" & ratedivider.Replace(",", ".")

                            Globals.ExecuteNonQurey(sql, Nothing, True)
                        End If
                    End If
                Next
                Me.LastRead = Date.Now
                Logger.log("Currency rates are updated successfully", "MnbDownload", EventLogEntryType.Information, False)
            Else
                Logger.log("No new update available", "MnbDownload", EventLogEntryType.Information, False)
            End If
        Catch ex As Exception
            Logger.log(ex.ToString, "MnbDownload", EventLogEntryType.Warning, False)
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Imports rates through MNBImporter with the controller's proxy, so SetUpMitenia must already
    ''' have run. NoUpdatedCurrencyRateAvailableException is an expected outcome and is logged as
    ''' information, not as a warning. LastRead moves only after a successful import.
    ''' </summary>
    Private Function ImportCurrencyRateFromWebservice() As Boolean
        Dim i As New CaltaVik.MNBCurrExRates
        Dim t As CaltaVik.MNBCurrExRates.MNBCurrExchangeRatesDataTable = i.MNBCurrExchangeRates
        Dim imp As New CaltaVik.MNBImporter(Me.connection, t, Me.Mitenia.ns.Proxy)
        Try
            imp.Import()
            LastRead = Date.Now
            Logger.log("Currency rates are updated successfully", "MnbDownload", EventLogEntryType.Information, False)
        Catch ex As CaltaVik.NoUpdatedCurrencyRateAvailableException
            Logger.log("No new update available", "MnbDownload", EventLogEntryType.Information, False)
        Catch ex As Exception
            Logger.log(ex.ToString, "MnbDownload", EventLogEntryType.Warning, False)
        End Try
    End Function

    ''' <summary>
    ''' Sets up everything the timers and jobs rely on, in this order: logger, paths, config file
    ''' and connection string, update tool lookup, center row, controller login, job queue, center
    ''' config, polling timers, and JobTimer last. The center row loop retries every 15 s with no
    ''' limit, so OnStart does not return until the database answers with a row.
    ''' </summary>
    Protected Overrides Sub OnStart(ByVal args() As String)
        Dim sql As String, retry As Boolean = False, FirstRow As DataRow, CenterDT As DataTable

        ' Mitenia does not exist yet at this point. SetUpMitenia later points Logger.MiteniaControl at
        ' the controller.
        Logger = New AgentLogger(False, connection, eLog, Mitenia)
        Logger.log("Starting Iserver Service " & Version, "OnStart", EventLogEntryType.Information, False)
        Logger.log("Running on .NET Framework " & System.Environment.Version.ToString, "OnStart", EventLogEntryType.Information, False)

        ' ExecutingPath is the folder of the service's exe, also when a host program started it.
        ExecutingPath = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
        ' A leading quote, if present, is stripped so the folder can be joined with file names.
        If ExecutingPath.StartsWith("""") Then
            ExecutingPath = ExecutingPath.Substring(1)
        End If
        Logger.log("Executing path: " & ExecutingPath, "OnStart", EventLogEntryType.Information, False)

        ' Template whose #...# placeholders ReadConfig replaces; it has to be in place before
        ' ReadConfig runs.
        Globals.ConnectionString = "connection timeout=#TIMEOUT#;packet size=#PCKSIZE#;user id=#LOGIN#;data source=#SQLSERVER#;persist security info=True;initial catalog=#DATABASE#;password=#PASSWORD#;encrypt=#ENCRYPT#"
        ReadConfig(ExecutingPath & "\iagent.cfg")
        ' Assigned only after ReadConfig, since before that the string still holds placeholders.
        connection.ConnectionString = Globals.ConnectionString
        AU = New AgentUpdater(connection, Version, Logger, ExecutingPath)

        ' Cuts the 6-character suffix " (x86)", e.g. C:\Program Files (x86) becomes C:\Program
        ' Files, before the tool paths below are built.
        If ProgramFilesPath.EndsWith("(x86)") Then
            ProgramFilesPath = ProgramFilesPath.Substring(0, ProgramFilesPath.Length - 6)
        End If
        Logger.log("Program Files: " & ProgramFilesPath, "OnStart", EventLogEntryType.Information, True)

        ' First match wins: the configured path, then sqlcmd under 90, then osql under 90, then
        ' osql under 80. A path found on disk overwrites konfig.OsqlURL for ProcessSQLscripts.
        If File.Exists(konfig.OsqlURL) Then
            Updates_Enabled = True
        ElseIf File.Exists(ProgramFilesPath & "\Microsoft SQL Server\90\Tools\Binn\sqlcmd.exe") Then
            konfig.OsqlURL = ProgramFilesPath & "\Microsoft SQL Server\90\Tools\Binn\sqlcmd.exe"
            Updates_Enabled = True
        ElseIf File.Exists(ProgramFilesPath & "\Microsoft SQL Server\90\Tools\Binn\osql.exe") Then
            konfig.OsqlURL = ProgramFilesPath & "\Microsoft SQL Server\90\Tools\Binn\osql.exe"
            Updates_Enabled = True
        ElseIf File.Exists(ProgramFilesPath & "\Microsoft SQL Server\80\Tools\Binn\osql.exe") Then
            konfig.OsqlURL = ProgramFilesPath & "\Microsoft SQL Server\80\Tools\Binn\osql.exe"
            Updates_Enabled = True
        Else
            Logger.log("OSQL.EXE cannot be found. Updates disabled.", "OnStart", EventLogEntryType.Warning, False)
        End If
        If Updates_Enabled Then
            Logger.log("OSQL.EXE found in: " & konfig.OsqlURL, "OnStart", EventLogEntryType.Information, False)
        End If

        Do
            If retry Then
                System.Threading.Thread.Sleep(15000)
                retry = False
            End If
            Try
                sql = SQL_CENTER_SELECT
                ' Rows(0) throws when no row comes back, which sends the loop into another 15 s
                ' wait just like a connection error.
                CenterDT = Globals.ExecuteReader(sql, Nothing, Nothing, True, Nothing, -1)
                CenterDT.TableName = "istCenter"
                CenterRow = CenterDT.Rows(0)
                ' The dataset's istCenter table is swapped for the one just read, so CenterRow and
                ' CenterDS1 refer to the same table that SetUpMitenia passes on.
                CenterDS1.Tables.Remove("istCenter")
                CenterDS1.Tables.Add(CenterDT)
            Catch ex As Exception
                Logger.log("SQL server error: " & ex.Message, "OnStart", EventLogEntryType.Warning, False)
                Logger.log("Sleeping for 15 seconds...", "OnStart", EventLogEntryType.Information, False)
                retry = True
            End Try
        Loop While retry

        ' Adds one agent row carrying the version to CenterDS1 before the controller is built from
        ' it.
        FirstRow = CenterDS1.AgentTable.NewRow
        FirstRow.Item("agent_Version") = Version
        CenterDS1.AgentTable.Rows.Add(FirstRow)

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '''     Mitenia befele irányu kapcsolat létrehozása, bejelentkezés, skeleton config,
        '''     Eddig tart az önálló programegség.
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Me.SetUpMitenia()
        ' Login happens before JobControl and ControlChannel exist, so no job can be queued before
        ' the session is open.
        Mitenia.InitiateLogin()
        jobber = New JobControl(Logger)
        Me.MiteniaControl = New ControlChannel(Logger, Mitenia, CenterRow.Item("center_mitenia_UniId"), jobber)

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '''     Innentől kezdve lehet importálni, exportálni, uploadolni, downloadolni.
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        UpdateCenterConfig()
        UpdateTimer.Enabled = True

        ' Reads CenterConfigRow, which only exists after UpdateCenterConfig above has run.
        If CBool(Me.CenterConfigRow.Item("centerconf_CycleUpdate")) Then
            jobber.DropDefaultJobs()
        End If
        ' One insurance job is queued at every start, besides the daily 03:00 trigger.
        If CBool(CenterRow.Item("center_InsuranceSending")) Then
            jobber.SubmitJob(Enums.MiteniaNotifyMessageType.InsuranceSending, "")
        End If

        ' Polling timers start before JobTimer, so anything they queue waits until JobTimer is
        ' switched on below.
        Me.StartTimers()

        '   JobControl indítása - "szerviz alá veszi a programot"
        JobTimer.Enabled = True
        Logger.log("JobTimer started, ready to serve.", "OnStart", EventLogEntryType.Information, False)

        '   Kész!
    End Sub

    ''' <summary>
    ''' A failure while stopping timers, closing the channel or logging out is logged and skips the
    ''' remaining steps, e.g. if closing the channel throws, Logout is not called. The final stopped
    ''' message is written either way.
    ''' </summary>
    Protected Overrides Sub OnStop()
        Try
            Logger.log("IServer service shutdown sequence started...", "OnStop", EventLogEntryType.Information, False)
            Me.StopTimers()
            Me.MiteniaControl.ControlChannelClose()
            Mitenia.ns.Logout()
        Catch ex As Exception
            Logger.log(ex.ToString, "OnStop", EventLogEntryType.Warning, False)
        End Try
        Logger.log("Iserver Service " & Version & " stopped", "OnStop", EventLogEntryType.Information, False)
    End Sub

    ''' <summary>
    ''' Maps the integer sent by the service controller onto IserverCustomCommand and queues the
    ''' matching job. Values without a Case are logged and otherwise ignored, and the insurance
    ''' command is refused while the center flag is off.
    ''' </summary>
    Protected Overrides Sub OnCustomCommand(ByVal command As Integer)
        Dim cmd As Enums.IserverCustomCommand = CType(command, Enums.IserverCustomCommand)
        ' Written straight to eLog rather than through Logger.
        eLog.WriteEntry("Custom command received: " & cmd.ToString)
        Select Case cmd
            Case Enums.IserverCustomCommand.AllTrunkSync
                jobber.SubmitJob(Enums.MiteniaNotifyMessageType.TrunkDataDownload, "")
            Case Enums.IserverCustomCommand.MergeAvail
                jobber.SubmitJob(Enums.MiteniaNotifyMessageType.MergeRecords, "objAvail")
            Case Enums.IserverCustomCommand.AllTableUpload
                jobber.SubmitJob(Enums.MiteniaNotifyMessageType.TableUpload, "")
            Case Enums.IserverCustomCommand.UpdateDownload
                jobber.SubmitJob(Enums.MiteniaNotifyMessageType.UpdateDownload, "")
            Case Enums.IserverCustomCommand.InsuranceSending
                '	irat kiküldés
                If CBool(CenterRow.Item("center_InsuranceSending")) Then
                    jobber.SubmitJob(Enums.MiteniaNotifyMessageType.InsuranceSending, "")
                Else
                    Logger.log("Insurance delivery is disabled by center configuration.", "OnCustomCommand", EventLogEntryType.Warning, False)
                End If
        End Select
    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''' Ez a program lelke. Itt csúsznak be azok az ÜZENETEK (kérések),
    ''' amiket a Nu3-Mitenia rendszer más elemei, vagy maga a KERNEL kér(nek).
    ''' Ez az ipari tevékenység maga. Itt futnak le azok a folyamatok,
    ''' amik a kérésben (üzenet) rejlenek.
    ''' Ezt a programot NEM KÖZVETLENÜL ISERVICE-ből indítjuk, csupán
    ''' a JobTimer Elapsed eseménye gondoskodik majd a lefutásáról.
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    Private Sub JobTimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles JobTimer.Elapsed
        ' On each tick the handler reloads the center row and reacts to a newer center_Date, then
        ' runs pending SQL scripts and checks for updates, then runs at most one queued job.
        ' JobTimer stays off for the whole tick and Finally turns it back on, also after Exit Sub,
        ' so ticks never overlap. With a 10 s interval, five queued jobs take at least five ticks.
        Dim sql As String, CenterDT As DataTable
        Dim j As Job = Nothing
        Dim jobResult As Boolean

        Try
            Me.JobTimer.Enabled = False
            JobRunning = True
            sql = SQL_CENTER_SELECT
            CenterDT = Globals.ExecuteReader(sql, Nothing, Nothing, True, Nothing, -1)
            CenterDT.TableName = "istCenter"

            ' Only a strictly later center_Date triggers the re-setup below; an equal or older
            ' value changes nothing.
            If CenterDT.Rows(0).Item("center_Date") > CenterRow.Item("center_Date") Then
                CenterDS1.Tables.Remove("istCenter")
                CenterDS1.Tables.Add(CenterDT)
                CenterRow = CenterDT.Rows(0)
                Logger.log("Config change detected. Re-login to Mitenia.", "JobTimer_Elapsed", EventLogEntryType.Warning, False)

                Try
                    Mitenia.ns.Logout()
                Catch ex As Exception
                    'Nem baj
                End Try
                ' The order matters. SetUpMitenia builds a new MiteniaController from the new
                ' CenterRow and StartTimers rebuilds FT. Only then does InitiateLogin run, against
                ' the new controller.
                Me.UpdateIserverConfig()
                ' Runs against the controller that UpdateIserverConfig has just built.
                Mitenia.InitiateLogin()
            End If

            ' Runs on every tick, whether or not a job is waiting.
            ProcessSQLscripts()

            'Frissítések ellenőrzése
            AU.CheckForUpdates()

            '   JOB kiolvasása
            j = jobber.Dequeue

            'Ha nincs több job, akkor kilepunk:
            If (IsNothing(j)) Then
                ' Leaving here still runs Finally, so JobTimer is re-enabled.
                Exit Sub
            End If

            'lejart az ido, jobot kell vegrehajtani:
            Logger.log("job dequeued: id=" & j.id.ToString, "JobTimer_Elapsed", EventLogEntryType.Information, False)
            ' jobResult starts False and each Case sets it; unknown types and unknown merge
            ' targets count as handled.
            jobResult = False
            Select Case j.type

                Case Enums.MiteniaNotifyMessageType.MNBDownload
                    jobResult = MnbDownload()

                Case Enums.MiteniaNotifyMessageType.MergeRecords
                    ' objAvail is the only merge target handled; any other name is logged and
                    ' treated as done.
                    If j.message.Equals("objAvail") Then
                        jobResult = Mitenia.GetObjAvail()
                    Else
                        Logger.log("Unkown table to merge: " & j.message, "", EventLogEntryType.Information, False)
                        jobResult = True
                    End If

                Case Enums.MiteniaNotifyMessageType.UpdateDownload
                    jobResult = Mitenia.GetUpdates()

                Case Enums.MiteniaNotifyMessageType.TrunkDataDownload
                    jobResult = Mitenia.SyncAllTrunkTables(j.message)

                Case Enums.MiteniaNotifyMessageType.UpdateTimer
                    jobResult = Mitenia.DownloadTimer()

                ' The names cross over. The SyncCenterConfig job reloads the local config table,
                ' and the UpdateCenterConfig job asks Mitenia to sync it. Keep this pairing when
                ' renaming either side.
                Case Enums.MiteniaNotifyMessageType.SyncCenterConfig
                    jobResult = Me.UpdateCenterConfig()

                Case Enums.MiteniaNotifyMessageType.UpdateCenterConfig
                    jobResult = Mitenia.SyncCenterConfig()

                Case Enums.MiteniaNotifyMessageType.TableUpload
                    ' ha nincs megadva tabla, akkor mindent ami uploadolnivalo
                    If (j.message = "") Then
                        ' An empty message uploads every allowed table, while ReadXmlMailbox
                        ' queues this job with XmlMailboxStatus to upload just that table.
                        jobResult = Mitenia.UploadAllAllowedTable()
                    Else
                        jobResult = Mitenia.UploadTable(j.message)
                    End If

                Case Enums.MiteniaNotifyMessageType.NewFlightTicketsAvailable
                    ' FT is set only when StartTimers found flight ticket import enabled, the same
                    ' branch that enables FlightTicketTimer, which queues this job.
                    jobResult = Me.FT.ImportTickets()

                Case Enums.MiteniaNotifyMessageType.InsuranceSending
                    jobResult = Me.SendInsurance()

                Case Enums.MiteniaNotifyMessageType.NewColombusAvailable
                    jobResult = ImportColombus()

                Case Enums.MiteniaNotifyMessageType.YouHaveXmlMail
                    jobResult = ReadXmlMailbox()
                    ' XmlMailTimer_Elapsed turned the timer off when it queued this job. Switching
                    ' it back on only after the mailbox run keeps a second job from being queued
                    ' while this one waits.
                    XmlMailTimer.Enabled = True  '   Csak ha előtte volt híváskor, akkor!

                Case Enums.MiteniaNotifyMessageType.LastAgentCycleUpdate
                    jobResult = UpdateAgantLastRun()

                Case Else
                    Logger.log("Unknown job type: " & j.type.ToString, "JobTimer_Elapsed", EventLogEntryType.Information, False)
                    jobResult = True

            End Select

        Catch ex As Exception
            ' The dequeued job is logged with code 46 and is not put back in the queue.
            Logger.log(ex.ToString, "JobTimer_Elapsed", EventLogEntryType.Warning, False)
            Logger.Log2Mitenia(46, ex.ToString)
        Finally
            JobRunning = False
            JobTimer.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Heartbeat handler: it sends code 43, then queues the default jobs or a config sync, and
    ''' Finally always queues SyncCenterConfig. That job reloads istCenterConfig and may change this
    ''' timer's own interval, e.g. CycleTimer 60 gives a heartbeat every 60 s.
    ''' </summary>
    Private Sub UpdateTimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles UpdateTimer.Elapsed
        Try
            Me.UpdateTimer.Enabled = False
            Logger.Log2Mitenia(43, "I'm alive!")

            '   Job időzítő vizsgálata
            If (JobTimer.Enabled = True) Then
                Logger.log("JobTimer is up and running. Timer interval = " & JobTimer.Interval.ToString, "UpdateTimer_Elapsed", EventLogEntryType.Information, True)
                ' With CycleUpdate on, the default jobs are queued; otherwise only a config sync
                ' from Mitenia is requested.
                If (CBool(CenterConfigRow.Item("centerconf_CycleUpdate"))) Then
                    jobber.DropDefaultJobs()
                Else
                    jobber.SubmitJob(Enums.MiteniaNotifyMessageType.UpdateCenterConfig, "")
                End If
            Else
                ' JobTimer is also off while a job runs, so this warning can appear during a long
                ' job; the watchdog below re-enables it only when JobRunning is False.
                Logger.log("JobTimer is DOWN, trying to re-enabling it! Timer interval = " & JobTimer.Interval.ToString, "UpdateTimer_Elapsed", EventLogEntryType.Warning, False)
                Logger.Log2Mitenia(60, JobTimer.Interval.ToString)
            End If

        Catch ex As Exception
            Logger.log(ex.ToString, "UpdateTimer_Elapsed", EventLogEntryType.Warning, False)
        Finally
            jobber.SubmitJob(Enums.MiteniaNotifyMessageType.SyncCenterConfig, "")
            UpdateTimer.Enabled = True
            ' This acts as a watchdog: JobTimer is switched back on if it was found off while no
            ' job runs.
            If Not JobTimer.Enabled = True AndAlso Not JobRunning Then
                JobTimer.Enabled = True
            End If
        End Try

    End Sub

    Private Sub UploadTimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles UploadTimer.Elapsed
        jobber.SubmitJob(Enums.MiteniaNotifyMessageType.TableUpload, "")
    End Sub

    Private Sub FlightTicketTimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles FlightTicketTimer.Elapsed
        'Ha van fájl a kommunikációs könyvtárban, akkor SubmitJob! Kiegészítve: get batch files.

        crs_path = CStr(CenterRow.Item("center_CRSFilePath"))
        ' Adds a backslash unless the path already ends in \ or /, e.g. D:\crs becomes D:\crs\.
        If (Not crs_path.EndsWith("\") And (Not crs_path.EndsWith("/"))) Then
            crs_path = crs_path & "\"
        End If

        Dim n() As String = FlightTicket.TicketFileNames.GetTicketNames(crs_path, FlightTicket.TicketEnums.SupportedTickets.Galileo)
        Dim m() As String = FlightTicket.TicketFileNames.GetTicketNames(crs_path, FlightTicket.TicketEnums.SupportedTickets.Amadeus)

        ' Galileo and Amadeus files both trigger the import. The timer is switched off so that only
        ' one import job is queued.
        If n.Length > 0 Or m.Length > 0 Then
            jobber.SubmitJob(Enums.MiteniaNotifyMessageType.NewFlightTicketsAvailable, "")
            FlightTicketTimer.Enabled = False
        End If
    End Sub

    Private Sub InsuranceTimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles InsuranceTimer.Elapsed
        ' Queues one insurance job in the 03:00 minute. About six 10 s ticks fall in that minute:
        ' the first queues and sets the latch, later ones keep it True, and the first tick after
        ' 03:00 clears it. E.g. 03:00:04 queues, 03:00:14 does nothing, 03:01:04 resets for the
        ' next day.
        Dim dt As DateTime = Globals.SqlGetdate

        If insuranceJobSubmitted = False Then
            If dt.Hour = 3 And dt.Minute = 0 Then
                jobber.SubmitJob(Enums.MiteniaNotifyMessageType.InsuranceSending, "")
                insuranceJobSubmitted = True
            End If
        Else
            insuranceJobSubmitted = (dt.Hour = 3 And dt.Minute = 0)
        End If
    End Sub

    Private Sub XmlMailTimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles XmlMailTimer.Elapsed
        ' Counts pending messages with the same filter the reader uses. When any exist, one job is
        ' queued and the timer stops until the YouHaveXmlMail job switches it back on.
        Dim count As Integer = Globals.ExecuteScalar(SQL_CHECK_XMLMAIL, connection, False)

        If count > 0 Then
            jobber.SubmitJob(Enums.MiteniaNotifyMessageType.YouHaveXmlMail, "")
            XmlMailTimer.Enabled = False
        End If
    End Sub

    'Ha van fájl a kommunikációs könyvtárban, akkor SubmitJob! Kiegészítve: get batch files.
    Private Sub ColombusTimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles ColombusTimer.Elapsed
        Dim colpath As String = CStr(CenterRow.Item("center_ColombusFolder"))
        ' Same trailing-separator rule as the flight ticket path.
        If (Not colpath.EndsWith("\") And (Not colpath.EndsWith("/"))) Then
            colpath = colpath & "\"
        End If

        ' GetFiles lists only the top folder, so files under the imported subfolder do not count.
        ' Any other file queues one import and stops the timer until ImportColombus turns it back
        ' on.
        Dim n() As String = Directory.GetFiles(colpath, "*.*")

        If n.Length > 0 Then
            jobber.SubmitJob(Enums.MiteniaNotifyMessageType.NewColombusAvailable, "")
            ColombusTimer.Enabled = False
        End If

    End Sub

    Private Sub ControlChannelTimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles ControlChannelTimer.Elapsed
        Try
            ' The timer is off during the attempt, so a slow connect is not started twice. Finally
            ' turns it back on even if opening throws, giving a retry every 30 s while the channel
            ' stays disconnected.
            Me.ControlChannelTimer.Enabled = False
            '    letesit egy kapcsolatot a Mitenia-val...
            If Me.MiteniaControl.State = ControlChannel.ChannelState.Disconnected Then
                Me.MiteniaControl.ControlChannelOpen(ctrlHost, ctrlPort)
            End If
        Catch ex As Exception
            Logger.log(ex.ToString, "ControlChannelTimer_Elapsed", EventLogEntryType.Warning, False)
        Finally
            ControlChannelTimer.Enabled = True
        End Try
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '''     Elso inditas, a service betoltese utan nekunk itt inditanuk


    Private Sub InitService()
        ' Called from the constructor. When the app config has a serviceName key, ServiceName and
        ' the event log name and source come from the serviceName, log and source keys. Otherwise
        ' the defaults IserverLog and IserverSource are used.
        Dim source, log As String
        log = "IserverLog"
        source = "IserverSource"
        If ConfigurationSettings.AppSettings.Get("serviceName") Is Nothing = False Then
            Dim servicename As String
            servicename = ConfigurationSettings.AppSettings.Get("serviceName")
            Me.ServiceName = servicename
            log = ConfigurationSettings.AppSettings.Get("log")
            source = ConfigurationSettings.AppSettings.Get("source")
        End If
        InitEventLog(log, source)
    End Sub

    Private Sub InitEventLog(ByVal log As String, ByVal source As String)
        ' Also fills Version, because this runs from the constructor before OnStart first logs it.
        Dim assemblyInfo As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Me.Version = assemblyInfo.GetName.Version.ToString

        ' CreateEventSource needs administrative rights, which the service account must have on
        ' the first run, when the source does not exist yet.
        If System.Diagnostics.EventLog.SourceExists(source) = False Then
            System.Diagnostics.EventLog.CreateEventSource(source, log)
        End If
        eLog.Log = log
        eLog.Source = source
    End Sub

    ' utolso futas idejenek modositasa

    Private Function UpdateAgantLastRun() As Boolean
        ' Keeps one timestamp row: the INSERT runs only while istCenterAgent is empty, and the
        ' UPDATE sets every row of the table. Any error is logged and gives False.
        Try
            Dim count As Integer = Globals.ExecuteScalar("SELECT COUNT(*) FROM istCenterAgent ", Nothing, False)

            If count > 0 Then
                Globals.ExecuteNonQurey("UPDATE istCenterAgent SET centerAgent_LastagentCycle = GETDATE()", Nothing, False)
            Else
                Globals.ExecuteNonQurey("INSERT INTO istCenterAgent (centerAgent_LastagentCycle) VALUES(GETDATE())", Nothing, False)
            End If


        Catch ex As Exception
            Logger.log(ex.Message, "UpdateAgantLastRun", EventLogEntryType.Warning, False)
            Return False
        End Try

        Return True
    End Function

    Private Function GetControlHost(ByVal konfigcontrolhost As String) As Net.IPAddress
        Dim hostAddr As System.Net.IPAddress
        Try
            ' A literal address parses directly; anything else ends up in the Catch and is
            ' resolved as a host name.
            hostAddr = System.Net.IPAddress.Parse(konfigcontrolhost)
        Catch ex As Exception
            hostAddr = ResolveHostName(konfigcontrolhost)
        End Try

        Return hostAddr
    End Function

    Private Function ResolveHostName(ByVal _hostname As String) As Net.IPAddress
        Dim hostAddr As System.Net.IPAddress
        Try
            Dim ipentry As System.Net.IPHostEntry
            ipentry = System.Net.Dns.GetHostByName(_hostname)
            ' The first returned address is used. Zero addresses or an exception log a warning and
            ' give Nothing, which StartTimers reads as no control channel.
            If (ipentry.AddressList.Length > 0) Then
                hostAddr = ipentry.AddressList(0)
            Else
                Logger.log(MSG_MITENIA_HOSTNAME_RESOLVE_UNSUCCESSFUL & ": 0 IP address returned!", "GetControlHost", EventLogEntryType.Warning, False)
                hostAddr = Nothing
            End If
        Catch ex As Exception
            Logger.log(MSG_MITENIA_HOSTNAME_RESOLVE_UNSUCCESSFUL & ": " & ex.ToString, "GetControlHost", EventLogEntryType.Warning, False)
            hostAddr = Nothing
        End Try

        Return hostAddr
    End Function

End Class
