Imports System.Reflection

''' <summary>
''' The agent service (006) started in the test process as the service manager starts it
''' (OnStart), over the SQL, web-service and SMTP stand-ins, with an iagent.cfg written by
''' iAgentConfig beside its exe. Its timers are stopped after the start, so each job test runs
''' the job itself, as the job timer would, and finds the database as it left it.
''' </summary>
Public Class ServiceFixture
    Implements IDisposable

    Public ReadOnly Service As IserverService.IserverService
    Private ReadOnly OldDir As String = Environment.CurrentDirectory

    Public Sub New()
        ' The service manager stand-in starts the service in its exe's folder, where the shipped
        ' settings' relative tool paths resolve.
        Environment.CurrentDirectory = IO.Path.GetDirectoryName(GetType(IserverService.IserverService).Assembly.Location)
        WriteConfig(Environment.CurrentDirectory)
        Service = New IserverService.IserverService()
        Invoke("OnStart", New Object() {New String() {}})
        For Each timer As String In New String() {"JobTimer", "UpdateTimer", "MnbTimer", "UploadTimer", "FlightTicketTimer", "InsuranceTimer", "XmlMailTimer", "ColombusTimer", "ControlChannelTimer"}
            CType(Field(timer), Timers.Timer).Enabled = False
        Next
    End Sub

    ''' <summary>Writes the agent's settings file for the stand-ins, in iAgentConfig's own format.</summary>
    Public Shared Sub WriteConfig(ByVal folder As String)
        Dim ds As DataSet = New CaltaVik.iAgentConfigDS()
        Dim konfig As New CaltaVik.iAgentConfig(ds)
        Dim sql As New SqlClient.SqlConnectionStringBuilder(TestEnv.ConnectionString)
        konfig.SQLHostname = sql.DataSource
        konfig.SQLDatabase = sql.InitialCatalog
        konfig.SQLLogin = sql.UserID
        konfig.SQLPassword = sql.Password
        konfig.SQLEncryption = False
        Dim shipped As New CaltaVik.iAgentConfig(New CaltaVik.iAgentConfigDS())
        shipped.FromString(IO.File.ReadAllText(IO.Path.Combine(TestEnv.RepoRoot, "006_IserverService", "src", "iagent.cfg")))
        konfig.OsqlURL = shipped.OsqlURL
        konfig.DebugMode = True
        konfig.ControlChannel = "127.0.0.1:18081"
        IO.File.WriteAllText(IO.Path.Combine(folder, "iagent.cfg"), konfig.ToString())
    End Sub

    ''' <summary>A field of the service; a WithEvents one is read through its property.</summary>
    Public Function Field(ByVal name As String) As Object
        Dim flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
        Dim p As PropertyInfo = GetType(IserverService.IserverService).GetProperty(name, flags)
        If p IsNot Nothing Then Return p.GetValue(Service)
        Return GetType(IserverService.IserverService).GetField(name, flags).GetValue(Service)
    End Function

    ''' <summary>Calls a method of the service, as its job timer or the service manager does.</summary>
    Public Function Invoke(ByVal name As String, ByVal ParamArray args() As Object) As Object
        Try
            Return GetType(IserverService.IserverService).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(Service, args)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Invoke("OnStop")
        Environment.CurrentDirectory = OldDir
    End Sub
End Class
