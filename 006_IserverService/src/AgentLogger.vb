Imports System.Data.SqlClient

Partial Public Class IserverService

    ''' <summary>
    ''' The agent's log: entries of the service's event log (debug-only lines only in debug mode),
    ''' events sent to Mitenia, and istEventLog rows written inside the caller's transaction.
    ''' </summary>
    Public Class AgentLogger
        Public debug As Boolean
        Public MiteniaControl As MiteniaController
        Private connection As SqlConnection
        Private eLog As EventLog

        Public Sub New(ByVal debug As Boolean, ByVal connection As SqlConnection, ByVal eLog As EventLog, ByVal MiteniaControl As MiteniaController)
            Me.debug = debug
            Me.connection = connection
            Me.eLog = eLog
            Me.MiteniaControl = MiteniaControl
        End Sub

        ''' <summary>
        ''' Writes msg as it is, so the Manager can read the texts it parses; where names the caller.
        ''' </summary>
        Public Sub log(ByVal msg As String, ByVal where As String, ByVal type As EventLogEntryType, ByVal debugOnly As Boolean)
            If debugOnly AndAlso Not debug Then Return
            SyncLock eLog
                eLog.WriteEntry(msg, type)
            End SyncLock
        End Sub

        ''' <summary>
        ''' Sends the event to Mitenia's LogEvent; a failure is only logged.
        ''' </summary>
        Public Sub Log2Mitenia(ByVal eventId As Integer, ByVal msg As String)
            Try
                MiteniaControl.ns.LogEvent(eventId, msg)
            Catch ex As Exception
                log("Log2Mitenia(" & eventId.ToString & "): " & ex.Message, "Log2Mitenia", EventLogEntryType.Warning, False)
            End Try
        End Sub

        ''' <summary>
        ''' Writes an istEventLog row; with cmd, on its connection and inside its transaction.
        ''' </summary>
        Public Function NusqlLog(ByVal eventId As Integer, ByVal office As Integer, ByVal user As Integer, ByVal form As String, ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal cmd As SqlCommand) As Boolean
            Dim logCmd As New SqlCommand("INSERT INTO istEventLog (eventlog_eventtype_UniId, eventlog_office_TechId, eventlog_user_TechId, eventlog_Form, eventlog_Param1, eventlog_Param2, eventlog_Param3, eventlog_Param4) VALUES (@type, @office, @user, @form, @p1, @p2, @p3, @p4)")
            Dim ownConnection As SqlConnection = Nothing
            Try
                If IsNothing(cmd) Then
                    ownConnection = New SqlConnection(CaltaVik.Globals.ConnectionString)
                    ownConnection.Open()
                    logCmd.Connection = ownConnection
                Else
                    logCmd.Connection = cmd.Connection
                    logCmd.Transaction = cmd.Transaction
                End If
                logCmd.Parameters.AddWithValue("@type", eventId)
                logCmd.Parameters.AddWithValue("@office", office)
                logCmd.Parameters.AddWithValue("@user", user)
                logCmd.Parameters.AddWithValue("@form", form)
                logCmd.Parameters.AddWithValue("@p1", p1)
                logCmd.Parameters.AddWithValue("@p2", p2)
                logCmd.Parameters.AddWithValue("@p3", p3)
                logCmd.Parameters.AddWithValue("@p4", p4)
                logCmd.ExecuteNonQuery()
                Return True
            Catch ex As Exception
                log("NusqlLog(" & eventId.ToString & "): " & ex.Message, "NusqlLog", EventLogEntryType.Warning, False)
                Return False
            Finally
                If Not IsNothing(ownConnection) Then ownConnection.Close()
            End Try
        End Function
    End Class

End Class
