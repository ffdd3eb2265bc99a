''' <summary>
''' The client's settings file, in NuSQLConfig's own format, read into what the framework reads.
''' </summary>
Public Class ClientStart

    ''' <summary>An empty NuSQLConfig over the konfigT table it keeps its values in.</summary>
    Public Shared Function NewSettings() As NuSQLConfig
        Dim ds As New DataSet
        Dim konfigT As DataTable = ds.Tables.Add("konfigT")
        For Each column As String In ("autologin_login autologin_password office_id client_language nusql_multiform " & _
                "sql_hostname sql_port sql_database sql_login sql_password sql_encryption sql_packetsize sql_timeout " & _
                "da_timeout iserver_UpdateURL nist_time").Split(" "c)
            konfigT.Columns.Add(column)
        Next
        Return New NuSQLConfig(ds)
    End Function

    ''' <summary>Reads the file and sets Globals' connection string, adapter time-out and office.</summary>
    Public Shared Function ReadSettings(ByVal fileName As String) As NuSQLConfig
        Dim settings As NuSQLConfig = NewSettings()
        settings.FromString(IO.File.ReadAllText(fileName))
        CaltaVik.Globals.ConnectionString = "connection timeout=" & settings.SQLTimeOut & ";packet size=" & settings.SQLPacketSize & _
            ";user id=" & settings.SQLLogin & ";data source=" & settings.SQLHostname & "," & settings.SQLPort & _
            ";persist security info=True;initial catalog=" & settings.SQLDatabase & ";password=" & settings.GetSQLpassword & _
            ";encrypt=" & settings.SQLEncryption
        CaltaVik.Globals.DataAdapterTimeout = settings.DATimeOut
        CaltaVik.Globals.OfficeTechID_Client = settings.OfficeID
        Return settings
    End Function

    ''' <summary>The TechId of the active user whose code is the autologin name; 0 when there is none.</summary>
    Public Shared Function GetUserTechId(ByVal login As String) As Integer
        Using connection As New SqlClient.SqlConnection(CaltaVik.Globals.ConnectionString)
            Dim cmd As New SqlClient.SqlCommand("SELECT user_TechId FROM istUser WHERE user_SysActive = 1 AND user_Code = @user_Code", connection)
            cmd.Parameters.AddWithValue("@user_Code", login)
            connection.Open()
            Dim techId As Object = cmd.ExecuteScalar()
            If techId Is Nothing OrElse IsDBNull(techId) Then Return 0
            Return CInt(techId)
        End Using
    End Function
End Class
