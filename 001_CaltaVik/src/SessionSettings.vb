''' <summary>
''' Holds the active session-settings row in one shared instance and exposes its timeout, update
''' interval and session limit as integers. Each value is stored in a byte column as the UTF-16
''' bytes of its decimal text, so getters decode and parse, and setters format and encode.
''' GetInstance builds the instance on first use with its own connection, table and command
''' initializer. Init then loads the active row or falls back to defaults. Setters only edit the
''' in-memory row; nothing here writes it to the database.
''' </summary>
Public Class SessionSettings
    Inherits AbstractModel

    Private Shared sessionSettings As SessionSettings
    Private sessionSettingsRow As SessionDS.istSessionSettingsRow

    Public Property Timeout() As Integer
        Get
            ' Decodes the UTF-16 bytes to text and parses it, so the bytes of "10000" give 10000.
            ' Text that is not a number makes CInt throw.
            Return CInt(System.Text.Encoding.Unicode.GetString(sessionSettingsRow.sessionsettings_TimeOut))
        End Get
        Set(ByVal Value As Integer)
            sessionSettingsRow.BeginEdit()
            ' Stores Value as its decimal text in UTF-16, so 5000 becomes the bytes of "5000". The
            ' getter reverses this.
            sessionSettingsRow.sessionsettings_TimeOut = System.Text.Encoding.Unicode.GetBytes(Value.ToString)
            sessionSettingsRow.EndEdit()
        End Set
    End Property

    Public Property UpdateTimeInterval() As Integer
        Get
            Return CInt(System.Text.Encoding.Unicode.GetString(sessionSettingsRow.sessionsettings_UpdateTimeInterval))
        End Get
        Set(ByVal Value As Integer)
            sessionSettingsRow.BeginEdit()
            sessionSettingsRow.sessionsettings_UpdateTimeInterval = System.Text.Encoding.Unicode.GetBytes(Value.ToString)
            sessionSettingsRow.EndEdit()
        End Set
    End Property

    Public Property MaxSession() As Integer
        Get
            Return CInt(System.Text.Encoding.Unicode.GetString(sessionSettingsRow.sessionsettings_MaxSession))
        End Get
        Set(ByVal Value As Integer)
            sessionSettingsRow.BeginEdit()
            sessionSettingsRow.sessionsettings_MaxSession = System.Text.Encoding.Unicode.GetBytes(Value.ToString)
            sessionSettingsRow.EndEdit()
        End Set
    End Property


    Private Sub New(ByVal Connection As System.Data.SqlClient.SqlConnection)
        MyBase.New(Connection)
    End Sub

    Public Overloads Shared Function GetInstance() As SessionSettings
        ' Created only while the shared field is Nothing. Later calls return the same object, so
        ' settings are loaded once per process.
        If sessionSettings Is Nothing Then
            sessionSettings = New SessionSettings(New System.Data.SqlClient.SqlConnection(CaltaVik.Globals.ConnectionString))

            With New SessionDS
                sessionSettings.Table = .istSessionSettings
                sessionSettings.DbCommandInitializer = New SqlCommandInitializer(sessionSettings.Table)
            End With

            sessionSettings.Init()

        End If
        Return sessionSettings
    End Function

    Public Overrides Sub Init()
        MyBase.Init()

        FilteredLoad("sessionsettings_SysActive = 1")

        ' Exactly one active row is used as is. Zero or several active rows fall through to a new
        ' default row held in memory.
        If Table.Rows.Count = 1 Then
            sessionSettingsRow = CType(Table.Rows(0), SessionDS.istSessionSettingsRow)
        Else
            sessionSettingsRow = CType(Table.DataSet, SessionDS).istSessionSettings.NewistSessionSettingsRow
            With sessionSettingsRow
                .BeginEdit()
                .sessionsettings_SysActive = True
                ' The defaults are Timeout 10000 ms, update interval 5000 and one allowed session.
                .sessionsettings_TimeOut = System.Text.Encoding.Unicode.GetBytes("10000")
                .sessionsettings_UpdateTimeInterval = System.Text.Encoding.Unicode.GetBytes("5000")
                .sessionsettings_MaxSession = System.Text.Encoding.Unicode.GetBytes("1")
                .EndEdit()
            End With
            Table.Rows.Add(sessionSettingsRow)
            ' Marks the default row as unchanged, so it carries no pending insert.
            Table.AcceptChanges()
        End If
    End Sub

End Class
