Namespace My
    ' The application settings of the client: CaltaVik.MainForm is the startup form, and the
    ' application ends when it closes.
    Partial Friend Class MyApplication

        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            Dim main As New Global.CaltaVik.MainForm
            main.MultiFormHandling = CByte(Settings.MultiForm)
            CaltaVik.Globals.MainForm = main
            Me.MainForm = main
        End Sub
    End Class
End Namespace
