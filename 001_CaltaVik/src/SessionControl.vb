''' <summary>
''' Keeps a user's login session alive by refreshing a SessionModel, built over an empty SessionDS
''' session table, on a WinForms timer. The constructor sets up the model and takes the timer
''' interval from its session settings but does not start the timer. AllowToLogin asks the model,
''' and on success starts the timer and refreshes at once. If a refresh fails, the timer stops, the
''' error is logged, the user is told to log in again, and the process is killed. Kill stops the
''' timer before ending the model's session.
''' </summary>
Public Class SessionControl
    Inherits AbstractControl


    Private WithEvents timer As System.Windows.Forms.Timer

    Private sessionModel As SessionModel

    Public Sub New(ByVal connection As SqlClient.SqlConnection, ByVal userTechId As Integer)
        MyBase.New(Nothing)
        sessionModel = New SessionModel(connection, userTechId)

        'Hogyha létrejött egy üres direktív tábla akkor ... (Ezt tesszük most meg)
        Dim ds As New SessionDS
        Me.sessionModel.Table = ds.istSession
        Me.sessionModel.DbCommandInitializer = New SqlCommandInitializer(Me.sessionModel.Table)
        Me.sessionModel.Init()
        Me.Model = Me.sessionModel
        Me.timer = New System.Windows.Forms.Timer()
        ' The timer is not started here; AllowToLogin starts it.
        Me.timer.Interval = Me.sessionModel.SessionSettings.UpdateTimeInterval
    End Sub

    Private Sub timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timer.Tick
        Try
            Me.sessionModel.Refresh()
        Catch ex As Exception
            ' Stopping first keeps further ticks from firing while the modal message box is open.
            Me.timer.Stop()
            Me.HandleException(ex.Message)
            MsgBox("A munkamenet már nem létezik, kérem lépjen be újra a programba.", MsgBoxStyle.Critical, "Nagy Utazás 3")
            Dim ProcessObj As New Process
            ProcessObj = Process.GetCurrentProcess
            ProcessObj.Kill()
        End Try

    End Sub

    Public Function AllowToLogin() As Boolean
        Dim result As Boolean = sessionModel.AllowToLogin()
        If result = True Then
            ' The Enabled check stops repeated successful calls from restarting the timer or
            ' refreshing again.
            If Not Me.timer.Enabled Then
                Me.timer.Start()
                Me.sessionModel.Refresh()

            End If
        End If
        Return result
    End Function

    Public Sub Kill()
        ' The timer stops before the session is killed, so no tick refreshes a session that is
        ' already gone.
        Me.timer.Stop()
        Me.sessionModel.Kill()
    End Sub

#Region "Hibakezelés"
    Private Sub HandleException(ByVal ex As String)
        Dim length As Int32 = ex.Length
        Dim a As String = ""
        Dim b As String = ""
        Dim c As String = ""
        Dim d As String = ""
        ' Splits the message into up to four 200-character pieces for the log's four text
        ' arguments, and drops anything past 800. For example, 450 characters give a = 0–199, b =
        ' 200–399, c = 400–449 and d empty.
        If length > 800 Then
            d = ex.Substring(600, 200)
            c = ex.Substring(400, 200)
            b = ex.Substring(200, 200)
            a = ex.Substring(0, 200)
        ElseIf length > 600 Then
            d = ex.Substring(600, length - 600)
            c = ex.Substring(400, 200)
            b = ex.Substring(200, 200)
            a = ex.Substring(0, 200)
        ElseIf length > 400 Then
            c = ex.Substring(400, length - 400)
            b = ex.Substring(200, 200)
            a = ex.Substring(0, 200)
        ElseIf length > 200 Then
            b = ex.Substring(200, length - 200)
            a = ex.Substring(0, 200)
        Else
            a = ex.Substring(0, length)
        End If
        Globals.WriteToLog(130, "SessionControl", a, b, c, d, Nothing)
    End Sub
#End Region

End Class
