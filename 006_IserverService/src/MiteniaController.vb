Imports CaltaVik

Public Class MiteniaController

    '-------------------------------------------------------------------
    '   Consts
    '-------------------------------------------------------------------
    Private Const SQL_IS_UPDATE_INSERTED As String = "SELECT COUNT(*) FROM istUpdate WHERE update_UniId=@update_UniId"
    ''' <summary>
    ''' Every row of the session settings table is read, but IsDenyUpdate only looks at the first
    ''' row.
    ''' </summary>
    Private Const SQL_SESSIONSETTINGS_SELECT As String = "SELECT * FROM istSessionSettings"
    ''' <summary>
    ''' If this column is missing from the settings table, IsDenyUpdate treats updates as allowed.
    ''' </summary>
    Private Const FN_SESSIONSETTINGS_DENYUPDATE As String = "sessionsettings_DenyUpdate"
    Private Const MSG_UPDATE_DENIED As String = "Update download denied!"
    ''' <summary>
    ''' Event type code that GetUpdates sends through LogEvent when the local deny setting blocks an
    ''' update download.
    ''' </summary>
    Private Const EVENTTYPE_UNIID_UPDATE_DENIED As Integer = 131
    '-------------------------------------------------------------------
    '   Variables
    '-------------------------------------------------------------------
    Private Logger As IserverService.AgentLogger
    Private s As hu.caltavik.mitenia.MiteniaService
    ''' <summary>
    ''' Assigned to the proxy in New. Cookies the server sets during RegisterOnliner are kept here
    ''' and sent with every later call from this instance, so one login carries over to all methods.
    ''' </summary>
    Private cookies As New System.Net.CookieContainer
    ''' <summary>
    ''' Written by InitiateLogin to hold the outcome of the most recent login attempt.
    ''' </summary>
    Private isConnected As Boolean = False

    ''' <summary>
    ''' Passed to RegisterOnliner on every login. Its istCenter table must contain at least one row,
    ''' because New reads Rows(0).
    ''' </summary>
    Private CenterDS1 As CenterDS
    ''' <summary>
    ''' First row of istCenter. GetUpdates and DeletePreviousUpdates both read the local update
    ''' folder from its center_UpdateDir column.
    ''' </summary>
    Private CenterRow As DataRow

    ''' <summary>
    ''' Sync metadata returned by the login call and later replaced by UpdateSyncDS refreshes. Its
    ''' SyncTable and AllowedUploadTable tables decide which tables get synced and uploaded.
    ''' </summary>
    Private syncDS As System.Data.DataSet

    ''' <summary>
    ''' Time of the last successful exchange with the remote service. MiteniaCommOccured stamps it.
    ''' </summary>
    Private LastAccess As Date

    ''' <summary>
    ''' Timer owned by the caller. DownloadTimer pauses it and rewrites its Interval from the
    ''' server-supplied value.
    ''' </summary>
    Private UpdateTimer As System.Timers.Timer

    ''' <summary>
    ''' Destination folder for agent update files, as opposed to program packages, which go to
    ''' center_UpdateDir.
    ''' </summary>
    Private ExecutingPath As String

    '-------------------------------------------------------------------
    '   Properties
    '-------------------------------------------------------------------
    Public ReadOnly Property ns() As hu.caltavik.mitenia.MiteniaService
        Get
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Returns whichever sync metadata set is current. A caller holding a reference keeps the old
    ''' set after a refresh replaces the field.
    ''' </summary>
    Public ReadOnly Property SyncDS1() As DataSet
        Get
            Return syncDS
        End Get
    End Property

    '-------------------------------------------------------------------
    '   New
    '-------------------------------------------------------------------
    Public Sub New(ByVal _url As String, ByVal _centerds As CenterDS, ByVal _updatetimer As System.Timers.Timer, ByVal _logger As IserverService.AgentLogger, ByVal _exec_path As String)
        MyBase.New()
        s = New hu.caltavik.mitenia.MiteniaService
        s.Url = _url
        ' Sharing one container is what keeps the session alive across separate proxy calls.
        s.CookieContainer = cookies

        CenterDS1 = _centerds
        ' Throws if istCenter has no rows, so the caller must supply a dataset with at least one
        ' center row.
        CenterRow = CenterDS1.Tables("istCenter").Rows(0)
        UpdateTimer = _updatetimer
        Logger = _logger
        ExecutingPath = _exec_path
    End Sub

    '-------------------------------------------------------------------
    '   Proxy
    '-------------------------------------------------------------------
    Public Sub SetProxy(ByVal wp As System.Net.WebProxy)
        ' Takes effect for all later calls through the proxy, including the re-login calls made
        ' inside the other methods.
        s.Proxy = wp
    End Sub

    '-------------------------------------------------------------------
    '   TimeOut
    '-------------------------------------------------------------------
    Public Sub SetTimeout(ByVal _to As Integer)
        s.Timeout = _to
    End Sub

    '-------------------------------------------------------------------
    '   Update tilalmak
    '-------------------------------------------------------------------
    Private Function IsDenyUpdate(ByVal connection As SqlClient.SqlConnection) As Boolean
        ' The connection may still be closed at this point. SqlDataAdapter.Fill opens a closed
        ' connection itself and closes it again, which is why GetUpdates can call this before
        ' opening its connection.
        Dim _sqlda As New System.Data.SqlClient.SqlDataAdapter(SQL_SESSIONSETTINGS_SELECT, connection)
        Dim dt As DataTable = New DataTable("nutSessionSettings")
        _sqlda.Fill(dt)

        ' Returns True only when the column exists, at least one row is present and the first
        ' row's value is not DBNull. A missing table row, column or value therefore means updates
        ' are allowed.
        If dt.Columns.Contains(FN_SESSIONSETTINGS_DENYUPDATE) AndAlso dt.Rows.Count > 0 _
            AndAlso Not Convert.IsDBNull(dt.Rows(0)(FN_SESSIONSETTINGS_DENYUPDATE)) Then
            ' Convert.ToBoolean accepts both bit and numeric values, so 1 gives True and 0 gives
            ' False.
            Return Convert.ToBoolean(dt.Rows(0)(FN_SESSIONSETTINGS_DENYUPDATE))
        Else
            Return False
        End If
    End Function

    '-------------------------------------------------------------------
    '   InitiateLogin
    '-------------------------------------------------------------------
    Public Function InitiateLogin() As Boolean
        Dim res As Boolean = False

        isConnected = False
        ' This is a process-wide ServicePointManager setting. It turns off the 100-Continue
        ' handshake, so request bodies are sent without waiting for the server's interim reply.
        Net.ServicePointManager.Expect100Continue = False


        ' A returned Nothing counts as a failed login. On success, the returned dataset becomes
        ' the new sync metadata.
        Dim l_syncDS As DataSet = s.RegisterOnliner(CenterDS1)

        If Not IsNothing(l_syncDS) Then
            ' The field is replaced only on success, so a failed login leaves the earlier metadata
            ' in place.
            syncDS = l_syncDS
            Logger.log("Connection to Mitenia established.", "InitiateLogin", EventLogEntryType.Information, False)
            isConnected = True
            res = True
        Else
            Logger.log("Connection to Mitenia failed.", "InitiateLogin", EventLogEntryType.Warning, False)
            isConnected = False
            res = False
        End If

        Return res
    End Function

    '-------------------------------------------------------------------
    '   DownloadTimer
    '-------------------------------------------------------------------
    Public Function DownloadTimer() As Boolean
        Dim sec As Integer
        Dim res As Boolean = False

        Try
            ' The timer is paused while the interval is fetched so no elapsed event fires
            ' mid-update. The Finally block turns it back on even if the remote call throws.
            UpdateTimer.Enabled = False
            ' The value is treated as seconds. A value of 0 or less is read as "not logged in or
            ' not valid", which triggers one login and one re-read.
            sec = s.UpdateTimer

            If sec <= 0 Then
                If InitiateLogin() Then
                    sec = s.UpdateTimer
                    If sec > 0 Then res = True
                End If
            Else
                res = True
            End If

        Catch ex As Exception
            Logger.log(ex.ToString, "DownloadTimer", EventLogEntryType.Warning, False)
        Finally
            ' The timer is re-enabled before the new Interval is assigned below, so it briefly
            ' runs with the old interval.
            UpdateTimer.Enabled = True
        End Try

        If Not res Then
            ' Fallback of 1800 seconds, which is 30 minutes. It is used whenever neither read
            ' produced a positive value or an exception was caught.
            sec = 1800
            Logger.log("Cannot update timer, falling back to hardcoded value.", "DownloadTimer", EventLogEntryType.Warning, False)
        End If

        ' Seconds are converted to the timer's milliseconds, so 600 becomes 600000.
        UpdateTimer.Interval = (sec * 1000)

        ' The access time is stamped on both the success and the fallback path.
        MiteniaCommOccured()
        ' The / operator does floating division here, so 90 seconds is logged as "1.5 min".
        Logger.log("Timer updated: " + (sec / 60).ToString + " min.", "DownloadTimer", EventLogEntryType.Information, False)
        Return res
    End Function

    '-------------------------------------------------------------------
    '   GetUpdates
    '-------------------------------------------------------------------
    Public Function GetUpdates() As Boolean
        ' Name given to each short per-row transaction opened below.
        Dim tran_str As String = "AgentGetUpdates"
        Dim sqlcon As SqlClient.SqlConnection = _
            New SqlClient.SqlConnection(Globals.ConnectionString)
        Dim sqlcmd As SqlClient.SqlCommand

        Dim num_rows As Integer = 0
        Dim num_deletedrows As Integer = 0

        Dim sqlstr As String
        Dim upd_dir As String
        Dim user_tmp As String

        Dim prevusertmp_str As String

        Dim sha1 As New Security.Cryptography.SHA1CryptoServiceProvider

        Logger.log("Downloading new updates...", "GetUpdates", EventLogEntryType.Information, True)

        ' The deny check runs before any update endpoint is contacted. When it blocks, the method
        ' reports the event through LogEvent and returns False without downloading anything.
        If IsDenyUpdate(sqlcon) Then
            Logger.log(MSG_UPDATE_DENIED, "GetUpdates", EventLogEntryType.Information, False)
            s.LogEvent(EVENTTYPE_UNIID_UPDATE_DENIED, "sessionsettings_DenyUpdate=true")
            Return False
        End If

        user_tmp = IO.Path.GetTempPath()
        If user_tmp.Length = 0 Then user_tmp = Environment.CurrentDirectory

        ' The folder may not exist. The loop below re-checks its existence before each file step.
        upd_dir = CenterRow.Item("center_UpdateDir")

        ' Only a warning is logged here. Rows are still inserted into or deleted from istUpdate;
        ' only the file downloads are skipped.
        If Not IO.Directory.Exists(upd_dir) Then Logger.log("Update directory not exists. File downloading disabled.", "GetUpdates", EventLogEntryType.Warning, False)

        ' Retry pattern used throughout the class: a Nothing result triggers one login and one
        ' retry, and a second Nothing aborts the method.
        Dim syncupdateDS As DataSet = s.GetUpdatesStart
        If IsNothing(syncupdateDS) Then
            If Not InitiateLogin() Then Return False
            syncupdateDS = s.GetUpdatesStart()
            If IsNothing(syncupdateDS) Then
                Logger.log("Error downloading updates", "GetUpdates", EventLogEntryType.Warning, False)
                Return False
            End If
        End If

        MiteniaCommOccured()

        ' The connection is opened only after the remote call has succeeded. The Finally block
        ' below closes it on every exit from the Try.
        If sqlcon.State = ConnectionState.Closed Then sqlcon.Open()
        sqlcmd = sqlcon.CreateCommand
        sqlcmd.Connection = sqlcon

        Try

            If syncupdateDS.Tables("nutUpdate").Rows.Count > 0 Then
                Logger.log(syncupdateDS.Tables("nutUpdate").Rows.Count.ToString + " updates downloaded", "GetUpdates", EventLogEntryType.Information, False)

                For Each dRow As DataRow In syncupdateDS.Tables("nutUpdate").Rows
                    ' An active row installs or keeps the update. An inactive row takes the
                    ' removal branch, which deletes its file and its database row.
                    If dRow.Item("update_SysActive") Then

                        ' The agent file is saved into ExecutingPath, yet it is gated on the
                        ' update folder existing. An empty update_AgentVersion means the row
                        ' carries no agent file.
                        If IO.Directory.Exists(upd_dir) And dRow.Item("update_AgentVersion").length > 0 Then
                            ' A failed download or hash mismatch returns False at once, which
                            ' leaves the remaining rows unprocessed.
                            If Not DownloadUpdateFile(dRow.Item("update_AgentURL"), dRow.Item("update_AgentHash"), ExecutingPath, dRow.Item("update_Desc")) Then Return False
                        End If

                        If IO.Directory.Exists(upd_dir) And dRow.Item("update_ProgramVersion").length > 0 Then
                            If Not DownloadUpdateFile(dRow.Item("update_ProgramURL"), dRow.Item("update_ProgramHash"), upd_dir, dRow.Item("update_Desc")) Then Return False
                            ' After a program package is saved, every other .rar in the update
                            ' folder is deleted. For example, with a.rar and b.rar present and
                            ' b.rar current, only a.rar is removed.
                            DeletePreviousUpdates(dRow.Item("update_ProgramURL"))
                        End If

                        ' The UniId check prevents an update that is downloaded again from being
                        ' inserted twice.
                        If (IsUpdateInserted(dRow.Item("update_UniId"), sqlcmd)) Then
                            Logger.log("(" + dRow.Item("update_Desc") + ") Update already inserted", "GetUpdates", EventLogEntryType.Information, False)
                        Else
                            ' IDENTITY_INSERT lets the server's update_UniId be written into the
                            ' identity column, so local ids match the remote ones.
                            sqlstr = "SET IDENTITY_INSERT istUpdate ON INSERT INTO istUpdate ("
                            For Each dCol As DataColumn In syncupdateDS.Tables("nutUpdate").Columns
                                ' update_Date is left out of both the column list and the value
                                ' list. Both loops must apply the same filter, or columns and
                                ' values will not line up.
                                If dCol.ColumnName <> "update_Date" Then
                                    sqlstr &= dCol.ColumnName & ","
                                End If
                            Next
                            ' Removes the trailing comma after the last column name.
                            sqlstr = sqlstr.Substring(0, sqlstr.Length - 1)

                            sqlstr &= ") VALUES ("
                            For Each dCol As DataColumn In syncupdateDS.Tables("nutUpdate").Columns
                                If dCol.ColumnName <> "update_Date" Then
                                    ' The trim below cuts exactly one trailing character, so each
                                    ' fragment from DCtoSQLcol is expected to end with a
                                    ' separator.
                                    sqlstr &= Globals.DCtoSQLcol(dRow, dCol)
                                End If
                            Next
                            sqlstr = sqlstr.Substring(0, sqlstr.Length - 1) & ") SET IDENTITY_INSERT istUpdate OFF"

                            sqlcmd.CommandText = sqlstr
                            ' Each insert runs in its own transaction and is committed
                            ' immediately. Rows handled before a later failure therefore stay
                            ' committed.
                            sqlcmd.Transaction = sqlcon.BeginTransaction(tran_str)
                            sqlcmd.ExecuteNonQuery()
                            sqlcmd.Transaction.Commit()

                            Logger.log("(" + dRow.Item("update_Desc") + ") Update inserted", "GetUpdates", EventLogEntryType.Information, False)
                        End If

                        ' The counter includes updates that were already present as well as newly
                        ' inserted ones.
                        num_rows += 1
                    Else
                        ' Update removal
                        If dRow.Item("update_ProgramVersion").length > 0 Then
                            ' The file name comes from the server row. It is combined with the
                            ' update folder and checked against it before anything is deleted.
                            prevusertmp_str = IO.Path.Combine(upd_dir, dRow.Item("update_ProgramURL"))
                            If IsInsideFolder(upd_dir, prevusertmp_str) Then
                                ' File.Delete raises no error when the file does not exist.
                                IO.File.Delete(prevusertmp_str)
                            Else
                                Logger.log("(" + dRow.Item("update_Desc") + ") Update file is outside the update directory: " + prevusertmp_str, "GetUpdates", EventLogEntryType.Warning, False)
                            End If
                        End If

                        ' The delete runs whether or not the row exists locally. The affected-row
                        ' count is ignored, so num_deletedrows counts removal rows received rather
                        ' than rows actually deleted.
                        sqlstr = "DELETE FROM istUpdate WHERE update_UniId = " & dRow.Item("update_UniId").ToString()

                        sqlcmd.CommandText = sqlstr
                        sqlcmd.Transaction = sqlcon.BeginTransaction(tran_str)
                        sqlcmd.ExecuteNonQuery()
                        sqlcmd.Transaction.Commit()

                        num_deletedrows += 1

                        Logger.log("(" + dRow.Item("update_Desc") + ") Update removed", "GetUpdates", EventLogEntryType.Information, False)
                    End If
                Next

                If num_rows > 0 Then Logger.log("(Updates) " + num_rows.ToString + " updates on fire", "GetUpdates", EventLogEntryType.Information, False)
                If num_deletedrows > 0 Then Logger.log("(Updates) " + num_deletedrows.ToString + " updates removed", "GetUpdates", EventLogEntryType.Information, False)

            Else
                Logger.log("No new updates available.", "GetUpdates", EventLogEntryType.Information, True)
            End If

            ' Tells the server the table sync finished, passing the count of active updates
            ' handled.
            s.SyncTableEnd("nutUpdate", True, num_rows, "Ok")
            Logger.log("Update download done.", "GetUpdates", EventLogEntryType.Information, False)
            Return True

        Catch ex As Exception
            ' On failure, the count of rows processed so far is reported together with the
            ' exception text.
            s.SyncTableEnd("nutUpdate", False, num_rows, "Error: " + ex.ToString)
            ' Rolls back the transaction last assigned to the command if one is still set there.
            If Not IsNothing(sqlcmd.Transaction) Then sqlcmd.Transaction.Rollback()
            ' Logs the last SQL text that was built. This may be Nothing if the failure happened
            ' before any statement was composed.
            Logger.log(sqlstr, "GetUpdates", EventLogEntryType.Warning, False)
            Logger.log(ex.ToString, "GetUpdates", EventLogEntryType.Warning, False)
            Return False
        Finally
            If sqlcon.State <> ConnectionState.Closed Then sqlcon.Close()
        End Try
    End Function

    Private Function IsUpdateInserted(ByVal update_UniId As Integer, ByVal sqlc As SqlClient.SqlCommand) As Boolean
        Dim res As Int16

        Dim str As String = SQL_IS_UPDATE_INSERTED
        ' The id is inserted by plain text replacement, so the final command text is, for example,
        ' "SELECT COUNT(*) FROM istUpdate WHERE update_UniId=57".
        str = str.Replace("@update_UniId", update_UniId)

        sqlc.CommandText = str
        ' The count is read inside its own short transaction, which is committed right after the
        ' read.
        sqlc.Transaction = sqlc.Connection.BeginTransaction("IsUpdateInserted")
        res = sqlc.ExecuteScalar
        sqlc.Transaction.Commit()

        ' Any count above zero means the update row already exists.
        Return res > 0
    End Function

    Private Sub DeletePreviousUpdates(ByVal currentFile As String)
        ' Uses the same center_UpdateDir folder that GetUpdates wrote the package into.
        Dim dirInfo As New IO.DirectoryInfo(CenterRow.Item("center_UpdateDir"))

        Dim fileList() As IO.FileInfo = dirInfo.GetFiles("*.rar")

        Dim fInfo As IO.FileInfo
        For Each fInfo In fileList
            ' Only an exact match on the bare file name is kept. currentFile is the
            ' update_ProgramURL value, so a package is spared only when that value is a plain file
            ' name.
            If fInfo.Name <> currentFile Then fInfo.Delete()
        Next
    End Sub

    '-------------------------------------------------------------------
    '   GetObjAvail
    '-------------------------------------------------------------------
    Public Function GetObjAvail() As Boolean
        Dim sqlstr As String = ""
        Dim num_rows As Integer = 0

        Try
            Logger.log("Downloading avails...", "GetObjAvail", EventLogEntryType.Information, True)

            ' Requests the objAvail rows together with the name of their timestamp column.
            Dim syncobjavailDS As DataSet = s.SyncTableStart("objAvail", "avail_ts")
            If IsNothing(syncobjavailDS) Then
                If Not InitiateLogin() Then Return False
                syncobjavailDS = s.SyncTableStart("objAvail", "avail_ts")
                If IsNothing(syncobjavailDS) Then
                    Logger.log("Error: GetObjAvail", "GetObjAvail", EventLogEntryType.Information, False)
                    Return False
                End If
            End If

            MiteniaCommOccured()

            Logger.log(syncobjavailDS.Tables("objAvail").Rows.Count.ToString + " record(s) downloaded", "GetObjAvail", EventLogEntryType.Information, True)

            For Each dRow As DataRow In syncobjavailDS.Tables("objAvail").Rows
                sqlstr = "EXEC objAvailSP_Sync "
                For Each dCol As DataColumn In syncobjavailDS.Tables("objAvail").Columns
                    ' avail_UniId and avail_ts are skipped. The remaining values become positional
                    ' arguments of objAvailSP_Sync in column order, so the server's column order
                    ' must match the procedure's parameter order.
                    If dCol.ColumnName <> "avail_UniId" And dCol.ColumnName <> "avail_ts" Then
                        Dim tmp_str As String = Globals.DCtoSQLcol(dRow, dCol)
                        If dCol.ColumnName = "avail_ForeignTable" Then
                            ' Replaces the first four characters of the formatted value with
                            ' "'ist". A fragment such as "'nutProduct'," becomes "'istProduct',",
                            ' pointing the reference at the local table.
                            sqlstr &= "'ist" & tmp_str.Substring(4)
                        Else
                            sqlstr &= tmp_str
                        End If
                    End If
                Next
                ' Removes the trailing separator after the last argument.
                sqlstr = sqlstr.Substring(0, sqlstr.Length - 1)

                Logger.log(sqlstr, "GetObjAvail", EventLogEntryType.Information, True)
                ' Each row is sent as its own call, so rows merged before an error stay merged.
                Globals.ExecuteNonQurey(sqlstr, Nothing, True)

                num_rows = num_rows + 1
            Next

            s.SyncTableEnd("objAvail", True, num_rows, "Ok")
            Logger.log("Table merge done. (" + num_rows.ToString + " record(s) merged)", "GetObjAvail", EventLogEntryType.Information, False)

            Return True
        Catch ex As Exception
            If sqlstr.Length > 0 Then Logger.log(sqlstr, "GetObjAvail", EventLogEntryType.Warning, False)
            ' A failure while reporting the error to the server is swallowed, so the method still
            ' logs and returns False.
            Try
                s.SyncTableEnd("objAvail", False, num_rows, "Error: " + ex.ToString)
            Catch exInner As Exception
            End Try
            Logger.log(ex.ToString, "GetObjAvail", EventLogEntryType.Warning, False)

            Return False
        End Try
    End Function

    '-------------------------------------------------------------------
    '   MiteniaCommOccured
    '-------------------------------------------------------------------
    Public Sub MiteniaCommOccured()
        ' Stamped only after a remote call has returned usable data.
        LastAccess = Date.Now
    End Sub

    '-------------------------------------------------------------------
    '   DownloadUpdateFile
    '-------------------------------------------------------------------
    Private Function DownloadUpdateFile(ByVal filename As String, ByVal f_hash() As Byte, ByVal destination_folder As String, ByVal desc As String) As Boolean
        ' Ensure the path ends with \
        Dim sha1 As New Security.Cryptography.SHA1CryptoServiceProvider
        If Not destination_folder.EndsWith("\") And Not destination_folder.EndsWith("/") Then destination_folder = destination_folder + "\"
        Dim fullpath As String = destination_folder + filename
        Dim sfx_remote_hash, sfx_local_hash As String

        ' Rejects server-supplied names that resolve outside the target folder, such as
        ' "..\x.rar".
        If Not IsInsideFolder(destination_folder, fullpath) Then
            Logger.log("(" & desc & ") Update file is outside the destination folder: " + fullpath, "GetUpdates", EventLogEntryType.Warning, False)
            Return False
        End If

        Logger.log("(" & desc & ") Downloading update file: " + fullpath, "GetUpdates", EventLogEntryType.Information, False)
        Dim file() As Byte = s.GetUpdateFile(filename)

        If IsNothing(file) Then
            Logger.log("(" & desc & ") Error downloading update file: " + fullpath, "GetUpdates", EventLogEntryType.Warning, False)
            Return False
        End If

        ' The SHA-1 of the downloaded bytes is compared with the server's hash. Both are turned
        ' into strings by Hash2Str before comparison.
        Dim calc_hash() As Byte = sha1.ComputeHash(file)

        sfx_local_hash = Globals.Hash2Str(calc_hash)
        sfx_remote_hash = Globals.Hash2Str(f_hash)

        If sfx_local_hash <> sfx_remote_hash Then
            Logger.log("(" & desc & ") " & fullpath & ": CRC error", "GetUpdates", EventLogEntryType.Warning, False)
            ' Distinct event codes are reported for a hash mismatch and for a hash match.
            Logger.Log2Mitenia(44, filename)
            Return False
        Else
            Logger.Log2Mitenia(45, filename)
            Logger.log("(" & desc & ") " & fullpath & ": CRC OK", "GetUpdates", EventLogEntryType.Information, False)

            ' The file is written only after the hash matches, so a bad download never replaces
            ' the copy on disk. FileMode.Create overwrites any existing file.
            Dim osw As New IO.FileStream(fullpath, IO.FileMode.Create)
            osw.Write(file, 0, file.Length)
            osw.Close()
            Return True
        End If
    End Function


    ''' <summary>
    ''' Both paths are normalised with GetFullPath before comparison. The comparison ignores case.
    ''' </summary>
    Private Function IsInsideFolder(ByVal folder As String, ByVal path As String) As Boolean
        Dim baseFull As String = IO.Path.GetFullPath(folder)
        If Not baseFull.EndsWith(IO.Path.DirectorySeparatorChar.ToString()) Then baseFull &= IO.Path.DirectorySeparatorChar.ToString()
        Dim full As String = IO.Path.GetFullPath(path)
        Return full.Length > baseFull.Length AndAlso String.Compare(full, 0, baseFull, 0, baseFull.Length, True) = 0
    End Function

    '-------------------------------------------------------------------
    '   SyncTrunkData
    '-------------------------------------------------------------------
    Public Function SyncAllTrunkTables(Optional ByVal tablename As String = "") As Boolean
        Logger.log("Starting trunk data synchronization ...", "SyncAllTrunkTables", EventLogEntryType.Information, True)

        Dim l_syncDS As DataSet
        ' With no metadata yet, a login loads it. Otherwise the metadata is refreshed through
        ' UpdateSyncDS, with a login as fallback. l_syncDS stays Nothing on the login path, so the
        ' block below does not overwrite what the login stored.
        If IsNothing(syncDS) OrElse syncDS.Tables.Count < 1 Then
            If Not InitiateLogin() Then Return False
        Else
            l_syncDS = s.UpdateSyncDS
            If IsNothing(l_syncDS) Then
                If Not InitiateLogin() Then
                    Logger.log("Update of SyncDS failed. Table sync abort.", "SyncAllTrunkTables", EventLogEntryType.Error, False)
                    Return False
                End If
            End If
        End If

        If Not IsNothing(l_syncDS) Then
            syncDS = l_syncDS
            Logger.log("SyncDS updated.", "SyncAllTrunkTables", EventLogEntryType.Information, True)
        End If

        For Each SyncTableRow As DataRow In syncDS.Tables("SyncTable").Rows
            ' An empty or Nothing tablename means no filter, so every listed table is synced.
            ' Otherwise names are compared case-insensitively.
            If IsNothing(tablename) OrElse tablename.Length = 0 Then
            ElseIf Not tablename.ToUpper.Equals(SyncTableRow("synctable_Name").toupper) Then
                Continue For
            End If

            Logger.log("Syncing: " & SyncTableRow("synctable_Name").ToString, "SyncAllTrunkTables", EventLogEntryType.Information, True)
            ' synctable_Delete becomes deleteType. In SyncTable, 0 keeps inactive rows and writes
            ' their SysActive flag, while 1 deletes them.
            If Not SyncTable( _
                            SyncTableRow("synctable_Name").ToString, _
                            SyncTableRow("synctable_Prefix").ToString, _
                            SyncTableRow("synctable_Delete")) _
            Then
                Logger.log("Error at tablesync: " & SyncTableRow("synctable_Name").ToString, "SyncAllTrunkTables", EventLogEntryType.Warning, False)
                ' The first table that fails stops the remaining tables from syncing.
                Return False
            End If
        Next

        Logger.log("Trunk data sync done.", "SyncAllTrunkTables", EventLogEntryType.Information, False)
        Return True
    End Function

    Public Function SyncTable(ByVal tablename As String, ByVal prefix As String, ByVal deleteType As Byte) As Boolean
        Dim sVersion As String
        Dim sqlstr As String
        Dim sqlcon As SqlClient.SqlConnection = New SqlClient.SqlConnection(Globals.ConnectionString)
        Dim sqlcom As SqlClient.SqlCommand
        Dim sqltran As SqlClient.SqlTransaction
        Dim synctableDS As DataSet
        Dim num_rows As Integer = 0
        Dim num_updaterows As Integer = 0
        Dim num_removedrows As Integer = 0
        Dim num_cleanedrows As Integer = 0
        Dim nuttable As String
        Dim isttable As String
        Dim tssuffix As String
        Dim uniidsuffix As String
        Dim syssuffix As String

        ' Names are derived from the arguments. For tablename "Product" and prefix "prod", the
        ' result is nutProduct, istProduct, prod_ts, prod_UniId and prod_SysActive.
        nuttable = "nut" + tablename
        isttable = "ist" + tablename
        tssuffix = prefix + "_ts"
        uniidsuffix = prefix + "_UniId"
        syssuffix = prefix + "_SysActive"

        synctableDS = s.SyncTableStart(nuttable, tssuffix)
        If IsNothing(synctableDS) Then
            If Not InitiateLogin() Then Return False
            synctableDS = s.SyncTableStart(nuttable, tssuffix)
            If IsNothing(synctableDS) Then
                Logger.log("Error at tablesync: " & tablename, "", EventLogEntryType.Information, False)
                Return False
            End If
        End If

        MiteniaCommOccured()

        sqlcon.Open()
        sqlcom = sqlcon.CreateCommand
        ' Unlike GetUpdates, the whole table sync shares one transaction, so all its changes
        ' commit or roll back together.
        sqltran = sqlcon.BeginTransaction("AgentSyncTable")
        sqlcom.Connection = sqlcon
        sqlcom.Transaction = sqltran

        Try
            If synctableDS.Tables(nuttable).Rows.Count > 0 Then
                Logger.log("(" & tablename & ") " & synctableDS.Tables(nuttable).Rows.Count.ToString & " record(s) downloaded", "SyncTable", EventLogEntryType.Information, False)

                For Each dRow As DataRow In synctableDS.Tables(nuttable).Rows
                    Dim count As Integer = 0

                    ' The existence lookup runs for active rows, and for inactive rows when
                    ' deleteType is 0. An inactive row with deleteType 1 keeps count at 0 and goes
                    ' to the delete branch.
                    If dRow(syssuffix) Or (Not dRow(syssuffix) And deleteType = 0) Then
                        sqlstr = "SELECT " & uniidsuffix & " FROM " & isttable & " WHERE " & uniidsuffix & "=" & dRow(uniidsuffix).ToString
                        Logger.log(sqlstr, "SyncTable", EventLogEntryType.Information, True)
                        sqlcom.CommandText = sqlstr
                        ' ExecuteScalar returns the UniId when the row exists and Nothing when it
                        ' does not, which converts to 0. For UniId 42 this gives count 42 if
                        ' present and 0 if absent.
                        count = sqlcom.ExecuteScalar
                    End If

                    ' Insert branch: an active row whose UniId was not found locally.
                    If dRow(syssuffix) And count <> dRow(uniidsuffix) Then
                        sqlstr = "SET IDENTITY_INSERT " & isttable & " ON INSERT INTO " & isttable & " ("
                        For Each dCol As DataColumn In synctableDS.Tables(nuttable).Columns
                            ' The timestamp column is always left out. The SysActive column is
                            ' included only when deleteType is 0.
                            If dCol.ColumnName <> tssuffix And (dCol.ColumnName <> syssuffix Or deleteType = 0) Then
                                sqlstr &= dCol.ColumnName & ","
                            End If
                        Next
                        sqlstr = sqlstr.Substring(0, sqlstr.Length - 1) & ") VALUES ("

                        For Each dCol As DataColumn In synctableDS.Tables(nuttable).Columns
                            If dCol.ColumnName <> tssuffix And (dCol.ColumnName <> syssuffix Or deleteType = 0) Then
                                sqlstr &= Globals.DCtoSQLcol(dRow, dCol)
                            End If
                        Next
                        sqlstr = sqlstr.Substring(0, sqlstr.Length - 1) & ") SET IDENTITY_INSERT " & isttable & " OFF"

                        Logger.log(sqlstr, "SyncTable", EventLogEntryType.Information, True)
                        sqlcom.CommandText = sqlstr
                        num_rows += sqlcom.ExecuteNonQuery()

                    ElseIf dRow(syssuffix) And count = dRow(uniidsuffix) Or Not dRow(syssuffix) And deleteType = 0 Then
                        sqlstr = "UPDATE " & isttable & " SET "
                        For Each dCol As DataColumn In synctableDS.Tables(nuttable).Columns
                            ' The UniId is the WHERE key, so it is not part of the SET list.
                            If dCol.ColumnName <> uniidsuffix And dCol.ColumnName <> tssuffix And (dCol.ColumnName <> syssuffix Or deleteType = 0) Then
                                sqlstr &= dCol.ColumnName & "=" & Globals.DCtoSQLcol(dRow, dCol)
                            End If
                        Next
                        sqlstr = sqlstr.Substring(0, sqlstr.Length - 1) & " WHERE " & uniidsuffix & "=" & dRow(uniidsuffix).ToString

                        Logger.log(sqlstr, "SyncTable", EventLogEntryType.Information, True)
                        sqlcom.CommandText = sqlstr
                        num_updaterows += sqlcom.ExecuteNonQuery()

                    ElseIf Not dRow(syssuffix) And deleteType = 1 Then
                        sqlstr = "DELETE FROM " & isttable & " WHERE " & uniidsuffix & "=" & dRow(uniidsuffix).ToString
                        Logger.log(sqlstr, "SyncTable", EventLogEntryType.Information, True)
                        sqlcom.CommandText = sqlstr
                        num_removedrows += sqlcom.ExecuteNonQuery()
                    End If
                Next
            End If

            ' nutCenterConnect must be present in the same response. Each inactive link
            ' deactivates or deletes the local row named by centerconn_table_UniId, following the
            ' same deleteType rule.
            For Each dRow As DataRow In synctableDS.Tables("nutCenterConnect").Rows
                If Not dRow("centerconn_SysActive") Then
                    If deleteType = 0 Then
                        sqlstr = "UPDATE " & isttable & " SET " & syssuffix & "=0 WHERE " & uniidsuffix & "=" & dRow("centerconn_table_UniId").ToString
                    Else
                        sqlstr = "DELETE FROM " & isttable & " WHERE " & uniidsuffix & "=" & dRow("centerconn_table_UniId").ToString
                    End If

                    sqlcom.CommandText = sqlstr
                    num_cleanedrows += sqlcom.ExecuteNonQuery()
                End If
            Next

            ' Committed only after both loops have succeeded.
            sqltran.Commit()
            If num_rows > 0 Then Logger.log("(" & tablename & ") " & num_rows.ToString & " record(s) inserted", "SyncTable", EventLogEntryType.Information, False)
            If num_updaterows > 0 Then Logger.log("(" & tablename & ") " & num_updaterows.ToString & " record(s) updated", "SyncTable", EventLogEntryType.Information, False)
            If num_removedrows > 0 Then Logger.log("(" & tablename & ") " & num_removedrows.ToString & " record(s) deleted", "SyncTable", EventLogEntryType.Information, False)
            If num_cleanedrows > 0 Then Logger.log("(" & tablename & ") " & num_cleanedrows.ToString & " record(s) cleaned", "SyncTable", EventLogEntryType.Information, False)

            ' Rows changed by the nutCenterConnect pass are not included in the count sent to the
            ' server.
            s.SyncTableEnd(nuttable, True, (num_rows + num_updaterows + num_removedrows), "Ok")

            Return True

        Catch ex As Exception
            ' sqlstr is Nothing if the failure occurred before any statement was built.
            Logger.log(sqlstr & Environment.NewLine & ex.ToString, "SyncTable", EventLogEntryType.Error, False)
            Try
                ' Rollback on an already completed transaction throws InvalidOperationException.
                ' That exception is ignored so that the failure is still reported to the server.
                sqltran.Rollback()
            Catch exInner As InvalidOperationException
            End Try
            s.SyncTableEnd(nuttable, False, (num_rows + num_updaterows + num_removedrows), "Error: " & ex.ToString)
            Return False
        Finally
            If sqlcon.State <> ConnectionState.Closed Then sqlcon.Close()
        End Try
    End Function

    ''' <summary>
    ''' Uses the cached metadata without refreshing it. Every failure is turned into an exception,
    ''' logged in the Catch block, and returned as False.
    ''' </summary>
    Public Function SyncCenterConfig() As Boolean
        Dim l_ret As Boolean = True
        Dim SyncTableRow As DataRow

        Try
            If IsNothing(syncDS) OrElse syncDS.Tables.Count < 1 Then
                If Not InitiateLogin() Then
                    Throw New FallbackException("Login failed.")
                End If
            End If

            Dim haveTable As Boolean = False
            For Each SyncTableRow In syncDS.Tables("SyncTable").Rows
                If SyncTableRow("synctable_Name") = "CenterConfig" Then
                    haveTable = True
                    Exit For
                End If
            Next

            If Not haveTable Then Throw New FallbackException("Unable to find istCenterConfig table in SyncDS.")

            ' After Exit For, SyncTableRow still holds the matching CenterConfig row.
            If Not SyncTable( _
                            SyncTableRow("synctable_Name").ToString, _
                            SyncTableRow("synctable_Prefix").ToString, _
                            SyncTableRow("synctable_Delete")) _
            Then
                Throw New FallbackException("Unable to update istCenterConfig table.")
            End If
        Catch ex As Exception
            Logger.log(ex.ToString, "SyncCenterConfig", EventLogEntryType.Warning, False)
            l_ret = False
        End Try

        Return l_ret
    End Function

    Public Function UploadAllAllowedTable() As Boolean
        Dim l_syncDS As DataSet
        Dim l_res As Boolean = False
        Logger.log("Starting ALL table upload...", "UploadAllAllowedTable", EventLogEntryType.Information, True)

        ' A missing AllowedUploadTable is handled the same way as missing metadata: a login is
        ' forced first.
        If IsNothing(syncDS) OrElse IsNothing(syncDS.Tables("AllowedUploadTable")) Then
            If Not InitiateLogin() Then Return False
        Else
            l_syncDS = s.UpdateSyncDS
            If IsNothing(l_syncDS) Then
                If Not InitiateLogin() Then
                    Logger.log("Update of SyncDS failed. Table upload abort.", "UploadAllAllowedTable", EventLogEntryType.Error, False)
                    Return False
                End If
            End If
        End If

        If Not IsNothing(l_syncDS) Then
            syncDS = l_syncDS
            Logger.log("SyncDS updated.", "UploadAllAllowedTable", EventLogEntryType.Information, True)
        End If

        Dim uploadInfoDS As New DataSet
        For Each dRow As DataRow In syncDS.Tables("AllowedUploadTable").Rows
            Try
                Logger.log("Uploading " + dRow("utable_Name") + " ...", "UploadAllAllowedTable", EventLogEntryType.Information, True)
                ' The return value is ignored; only exceptions are logged. One table failing does
                ' not stop the others.
                UploadTable(dRow, uploadInfoDS)
            Catch ex As Exception
                Logger.log(ex.ToString, "UploadAllAllowedTable", EventLogEntryType.Warning, False)
            End Try
        Next

        ' uploadInfoDS holds one UniId-only table per successful upload. GenerateServices is
        ' called only when at least one table was uploaded.
        If (uploadInfoDS.Tables.Count > 0) Then
            Try
                If s.GenerateServices(uploadInfoDS) Then
                    Logger.log("GenerateServices() successfully invoked.", "UploadAllAllowedTable", EventLogEntryType.Information, False)
                Else
                    Logger.log("GenerateServices() returned error.", "UploadAllAllowedTable", EventLogEntryType.Warning, False)
                End If
            Catch ex As Exception
                Logger.log(ex.ToString, "UploadAllAllowedTable", EventLogEntryType.Warning, False)
            End Try
        End If

        ' Once the metadata is available, the method returns True whatever the individual uploads
        ' did.
        l_res = True
        Logger.log("Table upload done.", "UploadAllAllowedTable", EventLogEntryType.Information, False)

        Return l_res
    End Function

    Public Function UploadTable(ByVal tablename As String) As Boolean
        Logger.log("Starting " + tablename + " table upload...", "UploadTable", EventLogEntryType.Information, True)

        Try
            For Each dRow As DataRow In syncDS.Tables("AllowedUploadTable").Rows
                If dRow("utable_Name") = tablename Then
                    ' The row's overload is called with no info dataset, so no UniId table is
                    ' collected.
                    Return UploadTable(dRow, Nothing)
                End If
            Next
        Catch ex As Exception
            Logger.log(ex.ToString, "UploadTable", EventLogEntryType.Warning, False)
        End Try

        ' If no row matches the name, or an exception was caught, control falls through here and
        ' the function returns its default value, False.
        Logger.log("Table upload done: " + tablename, "UploadAllAllowedTable", EventLogEntryType.Information, False)
    End Function

    Public Function UploadTable(ByVal tabledr As DataRow, Optional ByVal uploadInfoDS As DataSet = Nothing) As Boolean
        Dim tmp_status As Boolean = False

        Dim table As String = tabledr("utable_Name")
        Dim prefix As String = tabledr("utable_Prefix")
        Dim isttable As String

        Dim sqldatafetstr As String
        ' This local s shadows the service field. The service is reached through Me.s below, while
        ' s holds SQL text.
        Dim s As String

        Dim tlu As Object

        Try
            ' Names ending in "View" use the isv prefix, so "PriceView" becomes isvPriceView and
            ' "Product" becomes istProduct.
            If table.EndsWith("View") Then
                isttable = "isv" + table
            Else
                isttable = "ist" + table
            End If
            Logger.log("(" + table + ") Initiating table upload...", "UploadTable", EventLogEntryType.Information, True)

            ' The server returns, in table "nut" plus the name, the ids it already holds, in the
            ' column prefix_orig_UniId.
            Dim nutds As DataSet = Me.s.GetUploadedUniIds(table)
            If IsNothing(nutds) Then
                If Not InitiateLogin() Then
                    tmp_status = False
                    ' Exit Try jumps to the Finally block, which records the failure.
                    Exit Try
                End If

                nutds = Me.s.GetUploadedUniIds(table)
                If IsNothing(nutds) Then
                    Logger.log("Error at querying Mitenia for table nut" & table, table, EventLogEntryType.Warning, False)
                    tmp_status = False
                    Exit Try
                End If
            End If

            If nutds.Tables.Count < 1 Or IsNothing(nutds.Tables("nut" & table)) Then
                Logger.log("Answer from Mitenia is not acceptable for table: nut" & table, table, EventLogEntryType.Warning, False)
                tmp_status = False
                Exit Try
            End If

            Logger.log("(" + table + ") Mitenia has " + nutds.Tables("nut" & table).Rows.Count.ToString + " record(s).", "UploadTable", EventLogEntryType.Information, True)

            ' The procedure is called here with arguments 1, 0. The scalar it returns becomes the
            ' lower timestamp bound for fresh rows. The Finally block calls it again with 0, 1 or
            ' 0, 0.
            s = "EXEC istMiteniaSynchronizeSP_Update '" & isttable & "', 1, 0"
            tlu = Globals.ExecuteScalar(s, Nothing, True)

            If Not IsNothing(tlu) AndAlso Not IsDBNull(tlu) Then
                ' Selects the columns listed in utable_Select for rows whose timestamp is later
                ' than the returned value.
                sqldatafetstr = "SELECT " & tabledr("utable_Select") & " FROM " & isttable & " WHERE " & prefix & "_ts > '" & Globals.DateTime2SQL(tlu) & "'"
                Logger.log("(" + table + ") Executing SQL: " + sqldatafetstr, "UploadTable", EventLogEntryType.Information, True)
                Dim uploaddt As DataTable = Globals.ExecuteReader(sqldatafetstr, Nothing, Nothing, True, Nothing, -1)
                Logger.log("(" + table + ") Fresh records in the table: " + uploaddt.Rows.Count.ToString, "UploadTable", EventLogEntryType.Information, True)

                If Not IsNothing(uploaddt) Then
                    For Each row As DataRow In uploaddt.Rows
                        ' Rows the server already knows are kept whatever their flags. Only rows
                        ' new to the server are filtered. For example, if the server holds 10, an
                        ' inactive local row 10 is still uploaded, while an inactive row 11 is
                        ' dropped.
                        If nutds.Tables("nut" & table).Select(prefix & "_orig_UniId=" & row(prefix & "_UniId").ToString).Length = 0 Then
                            If Not row(prefix & "_SysActive") Then
                                Logger.log("(" + table + ") Deleting record because not SysActive: " + row(prefix & "_UniId").ToString, "UploadTable", EventLogEntryType.Information, True)
                                ' Delete only marks the row. AcceptChanges below removes marked
                                ' rows, so the count after cleaning excludes them.
                                row.Delete()

                            ElseIf tabledr("utable_B2B2C") Then
                                Dim dc As DataColumn = uploaddt.Columns(prefix & "_B2B")

                                ' The B2B column may be integer-typed or boolean. An integer row
                                ' is dropped when both values are 0; otherwise it is dropped when
                                ' both flags are False.
                                If Type.GetTypeCode(dc.DataType) = TypeCode.Int32 Then
                                    If row(prefix & "_B2B") = 0 And row(prefix & "_B2C") = 0 Then
                                        Logger.log("(" + table + ") Deleting record because not B2x: " + row(prefix & "_UniId").ToString, "UploadTable", EventLogEntryType.Information, True)
                                        row.Delete()
                                    End If
                                Else
                                    If Not row(prefix & "_B2B") And Not row(prefix & "_B2C") Then
                                        Logger.log("(" + table + ") Deleting record because not B2x: " + row(prefix & "_UniId").ToString, "UploadTable", EventLogEntryType.Information, True)
                                        row.Delete()
                                    End If
                                End If
                            End If
                        End If
                    Next

                    uploaddt.AcceptChanges()

                    Logger.log("(" + table + ") Number of records after cleaning: " + uploaddt.Rows.Count.ToString, "UploadTable", EventLogEntryType.Information, True)
                    If uploaddt.Rows.Count > 0 Then
                        Logger.log("Uploading " & uploaddt.Rows.Count.ToString & " row(s) to Mitenia...", table, EventLogEntryType.Information, True)

                        ' The table is renamed to the name without a prefix and placed in a fresh
                        ' dataset for the upload call.
                        nutds = New DataSet
                        uploaddt.TableName = table
                        nutds.Tables.Add(uploaddt)

                        Dim res As Integer = Me.s.UploadTable(nutds)
                        ' Success requires the server's processed count to equal the number of
                        ' rows sent. A result of 0 and any other mismatch are both failures.
                        If res = 0 Then
                            Logger.log("Mitenia table upload failure. See Mitenia's eventlog. ", table, EventLogEntryType.Warning, False)
                            tmp_status = False
                            Exit Try
                        ElseIf res <> uploaddt.Rows.Count Then
                            Logger.log("Mitenia processed wrong number of records: " & res.ToString, table, EventLogEntryType.Warning, False)
                            tmp_status = False
                            Exit Try
                        Else
                            tmp_status = True
                            Logger.log("Mitenia successfully received and processed " & res.ToString & " record(s)", table, EventLogEntryType.Information, False)

                            If Not IsNothing(uploadInfoDS) Then
                                ' A DataTable can belong to only one DataSet, so it is removed
                                ' from nutds before being added to uploadInfoDS.
                                nutds.Tables.Remove(uploaddt)
                                Dim i As Integer = 0
                                ' Every column except prefix_UniId is stripped. The index advances
                                ' only when a column is kept, because RemoveAt shifts the rest
                                ' down. For example, [a, p_UniId, b] ends as [p_UniId].
                                While i < uploaddt.Columns.Count
                                    If uploaddt.Columns(i).ColumnName <> prefix & "_UniId" Then
                                        uploaddt.Columns.RemoveAt(i)
                                    Else
                                        i = i + 1
                                    End If
                                End While

                                uploaddt.AcceptChanges()
                                uploadInfoDS.Tables.Add(uploaddt)
                            End If
                        End If
                    End If
                End If

            Else
                Logger.log("Cannot lookup last Mitenia-upload timestamp for table " + isttable, table, EventLogEntryType.Warning, False)
                tmp_status = False
                Exit Try
            End If
        Catch ex As Exception
            ' The exception is wrapped using the current SQL text in s as its message.
            Throw New Exception(s, ex)
        Finally
            Try
                ' The result is recorded locally: 0, 1 after a confirmed upload, 0, 0 otherwise.
                ' When no rows were left to upload, tmp_status is still False, so 0, 0 is sent.
                If tmp_status Then
                    s = "EXEC istMiteniaSynchronizeSP_Update '" & isttable & "', 0, 1"
                Else
                    s = "EXEC istMiteniaSynchronizeSP_Update '" & isttable & "', 0, 0"
                End If
                ' Errors from this call are swallowed so they do not replace the result or the
                ' exception already in flight.
                Globals.ExecuteNonQurey(s, Nothing, False)
            Catch ex As Exception
            End Try

        End Try

        Return tmp_status
    End Function

    Public Function GetControlChannelPassword() As Byte()
        ' Same retry pattern as elsewhere: on a Nothing result, one login and one retry, and
        ' Nothing is returned if both fail.
        Dim l_ccp As Byte() = s.GenerateControlChannelPassword

        If IsNothing(l_ccp) Then
            If Not InitiateLogin() Then Return Nothing

            l_ccp = s.GenerateControlChannelPassword
            If IsNothing(l_ccp) Then Return Nothing
        End If

        ' The access time is stamped only when a password was actually obtained.
        MiteniaCommOccured()

        Return l_ccp
    End Function

    Public Sub UnsuccessfulReservationMessage(ByVal addressee As String)
        ' Passed straight through. There is no re-login retry and LastAccess is not updated.
        s.UnsuccessfulReservationMessage(addressee)
    End Sub

End Class
