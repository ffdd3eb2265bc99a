''' <summary>
''' Tracks one login session per user in the istSession table and decides whether a new login is
''' allowed. Init must run first: it loads the user's session row, inserting and saving one if none
''' exists, and keeps that row for AllowToLogin, Refresh and Kill. Limits come from the shared
''' SessionSettings instance, with Timeout used as milliseconds. Refresh and Kill edit the held row
''' and persist it through SessionSave inside a transaction.
''' </summary>
Public Class SessionModel
    Inherits AbstractModel

    ''' <summary>
    ''' Counts sessions stamped on today's server date whose stamp lies no more than #TIMEOUT#
    ''' milliseconds before server time; the placeholder is replaced by the Timeout value before the
    ''' query runs.
    ''' </summary>
    Private Const sqlNumberOfActiveSessions As String = "SELECT COUNT(session_UniId) FROM istSession WHERE YEAR(session_TimeStamp) = YEAR(GETDATE()) AND MONTH(session_TimeStamp) = MONTH(GETDATE()) AND DAY(session_TimeStamp) = DAY(GETDATE()) AND DATEDIFF(Ms, session_TimeStamp, GETDATE()) <= #TIMEOUT#"

    Public SessionSettings As SessionSettings
    Private sessionRow As SessionDS.istSessionRow

    Public Sub New(ByVal connection As System.Data.SqlClient.SqlConnection, ByVal userTechId As Integer)
        MyBase.New(connection, 0, 0, userTechId, False)
    End Sub

    Public Overrides Sub Init()
        MyBase.Init()

        Me.SessionSettings = CaltaVik.SessionSettings.GetInstance()

        FilteredLoad("session_user_TechId = " & UserTechId.ToString)

        ' Ensures Rows(0) exists for the cast below, so a user with no stored session gets one on
        ' first Init.
        If Me.Table.Rows.Count = 0 Then
            Me.InsertUserSessionRow()
        End If

        ' When the filter returns several rows, only the first is used.
        Me.sessionRow = CType(Table.Rows(0), SessionDS.istSessionRow)
    End Sub

    Private Sub InsertUserSessionRow()
        Dim sessionRow As SessionDS.istSessionRow = CType(Table.DataSet, SessionDS).istSession.NewistSessionRow
        With sessionRow
            .BeginEdit()
            .session_user_TechId = UserTechId
            Dim today As Date = CaltaVik.Globals.SqlGetdate
            ' Stamped at midnight of the server date, so in AllowToLogin the elapsed time is
            ' measured from midnight.
            .session_TimeStamp = New Date(today.Year, today.Month, today.Day)
            .EndEdit()
        End With
        Me.Table.Rows.Add(sessionRow)

        ' Any failure rolls back and rethrows, so Init fails instead of continuing with an
        ' uncommitted row.
        Me.BeginTransaction()
        Try
            Me.Save()
            Me.Commit()
        Catch
            Me.Rollback()
            Throw
        End Try
    End Sub

    Private Function GetNumberOfActiveSessions() As Integer
        Return CType(CaltaVik.Globals.ExecuteScalar(sqlNumberOfActiveSessions.Replace("#TIMEOUT#", Me.SessionSettings.Timeout.ToString), Nothing, False), Integer)
    End Function

    Public Function AllowToLogin() As Boolean

        ' Milliseconds since the row's stamp, by server time. With Timeout 10000 and a stamp 4000
        ' ms old, 10000 > 4000 refuses login. At 12000 ms old, the result depends only on the
        ' active-session count against MaxSession.
        Dim Zeitdifferenz As Long = CLng((CaltaVik.Globals.SqlGetdate).Subtract(sessionRow.session_TimeStamp).TotalMilliseconds)

        If (Me.SessionSettings.Timeout > Zeitdifferenz) OrElse (Me.GetNumberOfActiveSessions >= Me.SessionSettings.MaxSession) Then
            Return False
        Else
            Return True
        End If
    End Function

    Public Sub Refresh()
        sessionRow.BeginEdit()
        sessionRow.session_TimeStamp = CaltaVik.Globals.SqlGetdate
        sessionRow.EndEdit()

        Me.SessionSave()
    End Sub

    Public Sub Kill()

        sessionRow.BeginEdit()
        sessionRow.session_user_TechId = UserTechId
        ' Resets the stamp to midnight of the local clock's date, so elapsed time in AllowToLogin
        ' again counts from midnight.
        sessionRow.session_TimeStamp = New Date(Now.Year, Now.Month, Now.Day)
        sessionRow.EndEdit()

        Me.SessionSave()

    End Sub

    Private Sub SessionSave()
        BeginTransaction()
        Try
            Save()
            Commit()
        Catch
            Me.Rollback()
            Throw
        End Try
    End Sub

End Class
