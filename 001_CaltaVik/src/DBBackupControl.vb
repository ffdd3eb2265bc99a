''' <summary>
''' The controller of isfDBBackup. Like ErrorMailControl, "Init" creates the DBBackupModel and
''' "Load" and "Save" run on it; "Backup" and "IsFileExists" go on to the model, because
''' AbstractControl.DoCommand calls the model only for a DbButton sender, and the form sends them.
''' </summary>
Public Class DBBackupControl
    Inherits AbstractControl

    Public Sub New(ByVal callForm As Form)
        MyBase.New(callForm)
        View = New isfDBBackup(callForm, Me)
    End Sub

    ''' <summary>
    ''' Returns False, so the base never calls the model a second time.
    ''' </summary>
    Protected Overrides Function BeforeDoCommand(ByVal sender As Object, ByVal args As Hashtable) As Boolean
        Dim cmd As String = CType(args("Cmd"), String)

        If cmd = "Init" Then
            Model = New DBBackupModel(CType(args("Connection"), SqlClient.SqlConnection))
            Model.Table = CType(args("Table"), DataTable)
            Model.Init()
        ElseIf cmd = "Load" Then
            Model.Load()
        ElseIf cmd = "Save" Then
            Model.BeginTransaction()
            Model.Save()
            Model.Commit()
        ElseIf cmd = "Backup" OrElse cmd = "IsFileExists" Then
            Model.DoCommand(sender, args)
        ElseIf cmd = "Show" Then
            CType(CallForm, MainForm).FormBirth(Me.View, Nothing)
        End If
        Return False
    End Function
End Class
