''' <summary>
''' Backs up the database from a form by sending Hashtable commands, each keyed by "Cmd", to the
''' controller it was given. On load, the controller receives "Init" with the connection and the
''' istBackupModel table, then "Load", and the form shows the stored path of the last backup. The
''' backup button asks for confirmation and checks through "IsFileExists" whether the target already
''' exists. It then sends "Backup" and reads the resulting server path back from the same Hashtable.
''' On success, that path is written into the first row of the table, saved with "Save", and shown
''' again.
''' </summary>
Public Class isfDBBackup

    Private Const MSG_LONG_PROCESS As String = "Ez a művelet az adatbázis méretétől függően több percig is eltarthat. Biztosan folytatja?"
    Private Const MSGBOX_TITLE As String = "Figyelmeztetés"
    Private Const MSG_FILE_EXIST As String = "Az adott állomány már létezik. Felülírja?"

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Passes the controller to the base form with no parent and the DataFrom form type; callForm
    ''' is not used by this constructor.
    ''' </summary>
    Public Sub New(ByVal callForm As System.Windows.Forms.Form, ByVal control As CaltaVik.AbstractControl)
        MyBase.New(control, Nothing, CaltaVik.Enums.FormTypes.DataFrom)

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub isfDBBackup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Control inicializálása
        Dim hashData As New Hashtable
        hashData.Add("Cmd", "Init")
        hashData.Add("Connection", Me.Connection)
        hashData.Add("Table", dBBackupDS.istBackupModel)
        Control.DoCommand(Me, hashData)

        ' The same Hashtable is cleared and reused, so "Load" receives only the Cmd key, with no
        ' connection or table.
        hashData.Clear()
        hashData.Add("Cmd", "Load")
        Control.DoCommand(Me, hashData)

        SetPreviousBackup()
    End Sub

    Private Sub isfDBBackup__InitializeDataForm() Handles MyBase._InitializeDataForm
        ' Only the last navigation button is enabled; all the others are disabled.
        SetNaviButtons(False, False, False, False, False, False, True)
        SetParentDataSource(Me.CenterDA, "", "")
    End Sub

    Private Sub backupBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles backupBtn.Click
        'Figyelmeztetés a hosszú tartamú műveletre
        If MessageBox.Show(MSG_LONG_PROCESS, MSGBOX_TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
            Return
        End If

        'Ha létezik a fájl, akkor felújítjuk a mentést
        If Me.IsFileExists Then
            If MessageBox.Show(MSG_FILE_EXIST, MSGBOX_TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                Return
            End If
        End If

        Dim oldCursor As Cursor = Me.Cursor
        Me.Cursor = Cursors.WaitCursor

        'Mentési parancs végrehajtása
        Dim hashData As New Hashtable
        hashData.Add("Cmd", "Backup")
        ' The empty string is an output slot: the controller writes the server path back into this
        ' key, and an empty value after the call means failure.
        hashData.Add("finalPath", "")
        Control.DoCommand(Me, hashData)

        'Sikeres mentés visszajelzése a felhasználó felé
        'Ha HashData["finalPath"] üres, akkor nem sikerült menteni.
        If CType(hashData("finalPath"), String).Length > 0 Then
            Dim finalPath As Object = hashData("finalPath")
            MessageBox.Show("Az adatbázis sikeresen mentve. Elérési útja a serveren: " + finalPath, "Sikeres mentés", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Try
                ' Only row 0 is ever read or written: on an empty table, a new row is added;
                ' otherwise, row 0's path is overwritten.
                If dBBackupDS.Tables("istBackupModel").Rows.Count = 0 Then
                    Dim nR As DataRow = dBBackupDS.Tables("istBackupModel").NewRow
                    nR("backup_FileName") = finalPath
                    dBBackupDS.Tables("istBackupModel").Rows.Add(nR)
                Else
                    dBBackupDS.Tables("istBackupModel").Rows(0)("backup_FileName") = finalPath
                End If

                hashData.Clear()
                hashData.Add("Cmd", "Save")
                Control.DoCommand(Me, hashData)

                SetPreviousBackup()
            Catch ex As Exception
                MessageBox.Show("Az adatbázis név beállítás mentése nem sikerült!", MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        Else
            MessageBox.Show("Az adatbázis mentése sikertelen.")
        End If

        Me.Cursor = oldCursor
    End Sub

    Private Sub SetPreviousBackup()
        ' On an empty table, the textbox keeps its previous text.
        If dBBackupDS.Tables("istBackupModel").Rows.Count > 0 Then
            Me.tbPrevBackup.Text = dBBackupDS.Tables("istBackupModel").Rows(0)("backup_FileName").ToString
        End If
    End Sub

    Public Function IsFileExists() As Boolean
        Dim hashData As New Hashtable
        hashData.Add("Cmd", "IsFileExists")
        ' Output slot the controller overwrites; CBool converts whatever value it stores there.
        hashData.Add("IsFileExists", "")
        Control.DoCommand(Me, hashData)
        Return CBool(hashData("IsFileExists"))
    End Function
End Class
