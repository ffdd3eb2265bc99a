Imports System.Data.SqlClient

''' <summary>
''' Acts on a newer agent version: when an active istUpdate row names an agent version above the
''' running one and GetUpdates has put its file into the program folder, it logs it and starts
''' that file (the agent's installer), once per version.
''' </summary>
Public Class AgentUpdater
    Private connection As SqlConnection
    Private Version As String
    Private Logger As IserverService.AgentLogger
    Private ExecutingPath As String
    Private startedVersion As String = ""

    Public Sub New(ByVal connection As SqlConnection, ByVal Version As String, ByVal Logger As IserverService.AgentLogger, ByVal ExecutingPath As String)
        Me.connection = connection
        Me.Version = Version
        Me.Logger = Logger
        Me.ExecutingPath = ExecutingPath
    End Sub

    Public Sub CheckForUpdates()
        Try
            Dim t As DataTable = CaltaVik.Globals.ExecuteReader("SELECT update_AgentVersion, update_AgentURL FROM istUpdate WHERE update_SysActive = 1 AND update_AgentVersion <> ''", Nothing, Nothing, True, Nothing, -1)
            For Each r As DataRow In t.Rows
                Dim newVersion As String = CStr(r("update_AgentVersion"))
                Dim file As String = IO.Path.Combine(ExecutingPath, IO.Path.GetFileName(CStr(r("update_AgentURL"))))
                If New System.Version(newVersion) > New System.Version(Version) AndAlso newVersion <> startedVersion AndAlso IO.File.Exists(file) Then
                    startedVersion = newVersion
                    Logger.log("Agent update " & newVersion & " found, starting " & file, "CheckForUpdates", EventLogEntryType.Information, False)
                    Process.Start(file)
                End If
            Next
        Catch ex As Exception
            Logger.log(ex.Message, "CheckForUpdates", EventLogEntryType.Warning, False)
        End Try
    End Sub
End Class
