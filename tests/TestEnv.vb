''' <summary>
''' Where the stand-ins that tests/run.sh starts listen, and the connection string of the test
''' database; each value can be set by an environment variable of the same name.
''' </summary>
Public Module TestEnv
    Public Function Setting(ByVal name As String, ByVal fallback As String) As String
        Dim v As String = Environment.GetEnvironmentVariable(name)
        If String.IsNullOrEmpty(v) Then Return fallback
        Return v
    End Function

    Public ReadOnly Property ConnectionString() As String
        Get
            Return Setting("TEST_SQL", "Data Source=127.0.0.1,14330;Initial Catalog=Iserver;User ID=sa;Password=sa;Pooling=false")
        End Get
    End Property

    Public ReadOnly Property WebServiceUrl() As String
        Get
            Return Setting("TEST_WS_URL", "http://127.0.0.1:18080/mitenia/MiteniaService.asmx")
        End Get
    End Property

    Public ReadOnly Property WebServiceOut() As String
        Get
            Return Setting("TEST_WS_OUT", IO.Path.Combine(IO.Path.GetTempPath(), "ws-out"))
        End Get
    End Property

    Public ReadOnly Property MailDir() As String
        Get
            Return Setting("TEST_MAIL_DIR", IO.Path.Combine(IO.Path.GetTempPath(), "smtp-mail"))
        End Get
    End Property

    ''' <summary>TEST_ROOT, else the folder holding All.sln.</summary>
    Public ReadOnly Property RepoRoot() As String
        Get
            Dim dir As String = Setting("TEST_ROOT", IO.Path.GetDirectoryName(GetType(TestEnv).Assembly.Location))
            Do Until IO.File.Exists(IO.Path.Combine(dir, "All.sln"))
                dir = IO.Path.GetDirectoryName(dir.TrimEnd(IO.Path.DirectorySeparatorChar))
            Loop
            Return dir
        End Get
    End Property

    ''' <summary>Runs one batch with the values bound as @p0, @p1, ...; returns its first value.</summary>
    Public Function Sql(ByVal text As String, ByVal ParamArray values() As Object) As Object
        Using conn As New SqlClient.SqlConnection(ConnectionString)
            Dim cmd As New SqlClient.SqlCommand(text, conn)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            conn.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>Inserts one row with the values bound as @p0, @p1, ...; returns its identity.</summary>
    Public Function Insert(ByVal table As String, ByVal columns As String, ByVal ParamArray values() As Object) As Integer
        Dim names As IEnumerable(Of String) = values.Select(Function(v, i) "@p" & i)
        Return CInt(Sql("INSERT INTO " & table & " (" & columns & ") VALUES (" & String.Join(", ", names) & "); SELECT CAST(SCOPE_IDENTITY() AS int)", values))
    End Function

    ''' <summary>Points the framework's data helpers at the test database.</summary>
    Public Sub UseTestDatabase()
        CaltaVik.Globals.ConnectionString = ConnectionString
    End Sub
End Module
