' Runs a full SQL Server backup of the database that the model's connection points to, and checks
' whether the expected backup file already exists on the server. DoCommand dispatches on the "Cmd"
' entry of the argument table. "Backup" calls Backup with a filename derived from DB_NAME().
' "IsFileExists" asks xp_fileexist about the server's registry-configured backup directory joined
' with that same filename. The backup's command timeout comes from the active istCenter row, with
' a fallback constant, and each backup success or failure is logged under one event type and form
' name.
Imports System.Text
Public Class DBBackupModel
    Inherits AbstractModel

#Region "Constants"
    Private Const EventTypeId As Integer = 127
    Private Const FormName As String = "isfDBBackup"
    ''' <summary>
    ''' Reads the instance's default backup directory from the registry; the value comes back in a
    ''' column named "Data", which BackupPath reads.
    ''' </summary>
    Private Const SQL_GET_BACKUP_PATH As String = "exec master.dbo.xp_instance_regread N'HKEY_LOCAL_MACHINE',N'Software\Microsoft\MSSQLServer\MSSQLServer',N'BackupDirectory'"
    Private Const SQL_IS_FILE_EXIST As String = "EXEC master.dbo.xp_fileexist '@fullpath'"
    Private Const SQL_GET_COMMANDTIMEOUT As String = "SELECT center_CommandTimeoutBackup FROM istCenter WHERE center_SysActive = 1 "
    ''' <summary>
    ''' Seconds; used when the istCenter query fails or returns no row.
    ''' </summary>
    Private Const DEFAULT_BACKUP_COMMANDTIMEOUT As Integer = 360

    Private Const SQL_GET_CURRENT_DATABASE_NAME As String = "SELECT DB_NAME()"
#End Region

#Region "Properties"
    ''' <summary>
    ''' Captured once in the constructor from the connection's Database property.
    ''' </summary>
    Public ReadOnly DatabaseName As String = ""
    Private ReadOnly Property BackupPath() As String
        Get

            Dim dataAdapter As New SqlClient.SqlDataAdapter
            dataAdapter.SelectCommand = New SqlClient.SqlCommand(SQL_GET_BACKUP_PATH)
            dataAdapter.SelectCommand.Connection = Me.Connection

            Dim dataTable As New DataTable
            Try
                ' Any error here, including a NULL "Data" value failing the String cast, yields an
                ' empty path instead of an exception.
                dataAdapter.Fill(dataTable)
                If dataTable.Rows.Count > 0 Then
                    Return CType(dataTable.Rows(0)("Data"), String)
                End If
            Catch ex As Exception
                Return ""
            End Try

            Return ""
        End Get
    End Property

    Private ReadOnly Property BackupFilename() As String
        Get
            Dim fileName As String = CStr(ExecuteScalar(SQL_GET_CURRENT_DATABASE_NAME, Me.Connection, False))
            ' Normalises case, e.g. "SALESDB" becomes "Salesdb" and then "Salesdb.bak"; an empty
            ' name makes Substring throw here.
            fileName = fileName.Substring(0, 1).ToUpper + fileName.Substring(1).ToLower
            Return fileName & ".bak"
        End Get
    End Property

    Private ReadOnly Property FullBackupPath() As String
        Get
            Dim fullPath As String = BackupPath
            ' With an empty backup directory no separator is added, so the result is just the
            ' filename.
            If (Not fullPath.EndsWith("\")) And (fullPath.Length > 0) Then
                fullPath = fullPath & "\"
            End If
            fullPath = fullPath & BackupFilename
            Return fullPath
        End Get
    End Property

    Private ReadOnly Property CommandTimeOut() As Integer
        Get
            Dim dataAdapter As New SqlClient.SqlDataAdapter
            dataAdapter.SelectCommand = New SqlClient.SqlCommand(SQL_GET_COMMANDTIMEOUT)
            dataAdapter.SelectCommand.Connection = Me.Connection

            Dim dataTable As New DataTable
            Try
                dataAdapter.Fill(dataTable)
                If dataTable.Rows.Count > 0 Then
                    ' A NULL column value fails the Integer cast and falls to the catch, giving
                    ' the default.
                    Return CType(dataTable.Rows(0)("center_CommandTimeoutBackup"), Integer)
                End If
            Catch ex As Exception
                Return DEFAULT_BACKUP_COMMANDTIMEOUT
            End Try

            Return DEFAULT_BACKUP_COMMANDTIMEOUT
        End Get
    End Property

#End Region


    Public Sub New(ByVal Connection As SqlClient.SqlConnection)
        MyBase.New(Connection)
        Me.DatabaseName = GetDatabaseName()
    End Sub


    Private Function GetDatabaseName() As String
        Return Connection.Database
    End Function

    ''' <summary>
    ''' On success this returns FullBackupPath rather than the path it was given; on failure it logs
    ''' and rethrows.
    ''' </summary>
    Private Function Backup(ByVal filePath As String) As String

        Dim cmd As New SqlClient.SqlCommand
        Try
            cmd.Connection = Me.Connection
            cmd.CommandTimeout = Me.CommandTimeOut

            Dim sbCmd As New StringBuilder
            sbCmd.Append("BACKUP DATABASE [")
            ' Closing brackets are doubled so the name stays inside the bracketed identifier, and
            ' quotes in the path and backup-set name are doubled for the N'...' literals.
            sbCmd.Append(Me.DatabaseName.Replace("]", "]]"))
            sbCmd.Append("] TO DISK = N'")
            ' Ha hianyzik akkor hozzadjuk a kiterjesztest
            If Not (filePath.EndsWith(".bak")) Then
                filePath = filePath + ".bak"
            End If
            sbCmd.Append(filePath.Replace("'", "''"))
            ' INIT overwrites existing backup sets in the file instead of appending, and STATS =
            ' 10 reports progress every 10 percent.
            sbCmd.Append("' WITH  INIT ,  NOUNLOAD ,  NAME = N'")
            sbCmd.Append(("Full Backup of " + Me.DatabaseName).Replace("'", "''"))
            sbCmd.Append("',  SKIP ,  STATS = 10,  NOFORMAT")

            cmd.CommandText = sbCmd.ToString
            cmd.CommandType = CommandType.Text

            ' The connection is opened only when needed, and the Finally block closes it on
            ' success and on failure.
            If Not cmd.Connection.State = ConnectionState.Open Then
                cmd.Connection.Open()
            End If
            cmd.ExecuteNonQuery()

            WriteToLog(EventTypeId, FormName, "DB backup succesfully created! [ " + filePath + " ]", "", "", "", Nothing)

            ' Runs while the connection is still open, issuing two more queries to build the
            ' directory-joined path that the caller receives.
            filePath = FullBackupPath


        Catch ex As Exception

            Dim messageBeginning As String
            Dim messageEnd As String

            ' Splits the message across two 200-character log fields; e.g. a 450-character message
            ' logs characters 1–200 and 201–400 and drops the last 50.
            If ex.Message.Length <= 200 Then
                messageBeginning = Mid(ex.Message, 1)
                messageEnd = ""
            ElseIf ex.Message.Length <= 400 Then
                messageBeginning = Mid(ex.Message, 1, 200)
                messageEnd = Mid(ex.Message, 201)
            Else
                messageBeginning = Mid(ex.Message, 1, 200)
                messageEnd = Mid(ex.Message, 201, 200)
            End If
            WriteToLog(EventTypeId, FormName, "Failed to create DB backup! [ " + filePath + " ]", messageBeginning, messageEnd, "", Nothing)

            filePath = ""
            Throw ex
        Finally
            cmd.Connection.Close()
        End Try

        Return filePath

    End Function


    ''' <summary>
    ''' Results go back through args: "finalPath" for Backup and "IsFileExists" for the check; other
    ''' commands leave args unchanged and the return is Nothing.
    ''' </summary>
    Public Overrides Function DoCommand(ByVal sender As Object, ByVal args As System.Collections.Hashtable) As Object

        Dim Cmd As String = CStr(args("Cmd"))

        If Cmd = "Backup" Then
            Try
                ' BackupFilename carries no directory, e.g. "Salesdb.bak".
                args("finalPath") = Backup(BackupFilename)
            Catch ex As Exception
                args("finalPath") = ""
                Throw ex
            End Try
        ElseIf Cmd = "IsFileExists" Then
            args("IsFileExists") = Me.IsFileExists()
        End If

        Return Nothing

    End Function

    ''' <summary>
    ''' After the base initialisation, takes the select, insert, update and delete commands from an
    ''' SqlCommandInitializer built on Me.Table and binds each one to the model's connection.
    ''' </summary>
    Public Overrides Sub Init()

        MyBase.Init()

        Me.DbCommandInitializer = New SqlCommandInitializer(Me.Table)
        Me.DbCommandInitializer.Init()
        Me.DataAdapter.SelectCommand = Me.DbCommandInitializer.SelectCommand
        Me.DataAdapter.SelectCommand.Connection = Me.Connection
        Me.DataAdapter.InsertCommand = Me.DbCommandInitializer.InsertCommand
        Me.DataAdapter.InsertCommand.Connection = Me.Connection
        Me.DataAdapter.UpdateCommand = Me.DbCommandInitializer.UpdateCommand
        Me.DataAdapter.UpdateCommand.Connection = Me.Connection
        Me.DataAdapter.DeleteCommand = Me.DbCommandInitializer.DeleteCommand
        Me.DataAdapter.DeleteCommand.Connection = Me.Connection
    End Sub

#Region "Check If Backup File Exists"

    Public Function IsFileExists() As Boolean
        Dim dataAdapter As New SqlClient.SqlDataAdapter

        dataAdapter.SelectCommand = New SqlClient.SqlCommand
        dataAdapter.SelectCommand.Connection = Me.Connection
        dataAdapter.SelectCommand.CommandText = SQL_IS_FILE_EXIST.Replace("@fullpath", FullBackupPath.Replace("'", "''"))

        Dim dataTable As New DataTable
        dataAdapter.Fill(dataTable)

        If dataTable.Rows.Count > 0 Then
            ' xp_fileexist returns a "File Exists" column set to 1 when the file is present; with
            ' no row the method reports false.
            Return CType(dataTable.Rows(0).Item("File Exists"), Boolean)
        Else
            Return False
        End If
    End Function

#End Region

End Class
