Namespace My
    ' What must happen before the main window opens: the settings file, the logged-in user, the
    ' session guard and the user's permissions.
    Partial Friend Class MyApplication

        Private Settings As NuSQLConfig

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            If CaltaVik.Globals.ConfigFileName = "" Then CaltaVik.Globals.ConfigFileName = IO.Path.Combine(Me.Info.DirectoryPath, "nusql.cfg")
            Settings = ClientStart.ReadSettings(CaltaVik.Globals.ConfigFileName)
            CaltaVik.Globals.Version = Me.Info.Version
            CaltaVik.Globals.RunTime = True
            CaltaVik.Globals.UserTechIdLogged = ClientStart.GetUserTechId(Settings.autologin_Login)
            If CaltaVik.Globals.UserTechIdLogged = 0 Then
                MsgBox("Ismeretlen felhasználó: " & Settings.autologin_Login, MsgBoxStyle.Critical, "Nagy Utazás 3")
                e.Cancel = True
                Return
            End If
            CaltaVik.Globals.Session = New SessionControl(New SqlClient.SqlConnection(CaltaVik.Globals.ConnectionString), CaltaVik.Globals.UserTechIdLogged)
            If Not CaltaVik.Globals.Session.AllowToLogin() Then
                MsgBox("A felhasználó már be van jelentkezve.", MsgBoxStyle.Critical, "Nagy Utazás 3")
                e.Cancel = True
                Return
            End If
            CaltaVik.Globals.LoadPermissions(CaltaVik.Globals.UserTechIdLogged)
        End Sub

        ' A closed client ends its session, so the user can log in again at once.
        Private Sub MyApplication_Shutdown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shutdown
            If CaltaVik.Globals.Session IsNot Nothing Then CaltaVik.Globals.Session.Kill()
        End Sub
    End Class
End Namespace
