''' <summary>
''' Reads a key file chosen by the user as raw bytes and passes them, with the typed password, to
''' listeners through ImportPrivateKey_Event. The panel has two layouts switched by
''' SetBtEnableImportState: True shows only the enable button, and False shows the file and password
''' inputs with the Import and Reset buttons. Clicking enable raises EnableImport_Event and opens
''' the inputs. Edits to either text box keep Import usable only while a password is typed. A
''' successful import or a reset returns the panel to the single-button layout.
''' </summary>
Public Class PrivatekeyImportPanel
    Private Const MSG_IMPORT_COMPLETED As String = "Az importálás sikeresen megtörtént!"
    Private Const ERROR_IMPORT_FAILED As String = "Hiba! Az importálás nem sikerült!"

    Public Event EnableImport_Event(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Public Event ResetPrivateKey_Event(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Public Event ImportPrivateKey_Event(ByVal sender As System.Object, ByVal e As System.EventArgs, ByVal privatekey() As Byte, ByVal password As String)
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub btImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImport.Click
        Try
            ' The file is read while the arguments are evaluated, so a read error skips the event
            ' entirely. Errors thrown by handlers also reach the Catch, because RaiseEvent runs
            ' them synchronously.
            RaiseEvent ImportPrivateKey_Event(sender, e, Me.ImportPrivateKey(tbPvkFileName.Text), tbPassword.Text)
            ' The panel collapses only on success, so after a failure the inputs stay open for
            ' correction.
            SetBtEnableImportState(True)

            MsgBox(MSG_IMPORT_COMPLETED, MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox(ERROR_IMPORT_FAILED, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub btReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btReset.Click
        RaiseEvent ResetPrivateKey_Event(sender, e)
        SetBtEnableImportState(True)
        ' Clearing the boxes fires TextChanged, which disables Import again.
        Me.tbPvkFileName.Text = ""
        tbPassword.Text = ""
    End Sub


    Private Sub btEnableImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEnableImport.Click
        RaiseEvent EnableImport_Event(sender, e)
        SetBtEnableImportState(False)
        ' The text boxes may be unchanged since the last use, so no TextChanged fires here, and
        ' Import's enabled state is refreshed explicitly.
        SetBtImportState()
    End Sub

    Private Sub btPvkFileName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPvkFileName.Click
        ChoosePvkFile()
    End Sub

    Private Sub tbPvkFileName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbPvkFileName.TextChanged
        SetBtImportState()
    End Sub

    Private Sub tbPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbPassword.TextChanged
        SetBtImportState()
    End Sub

    Public Sub SetBtEnableImportState(ByVal [state] As Boolean)
        btEnableImport.Visible = [state]
        lbPvkFileName.Visible = Not [state]
        lbPassword.Visible = Not [state]
        tbPvkFileName.Visible = Not [state]
        tbPassword.Visible = Not [state]
        btPvkFileName.Visible = Not [state]
        btImport.Visible = Not [state]
        btReset.Visible = Not [state]

    End Sub

    Private Sub ChoosePvkFile()
        ofdImport.Title = "Titkos kulcsot tartalmazó fájl kiválasztása"
        ofdImport.DefaultExt = ".pem"
        ofdImport.Filter = "PEM fájlok (*.pem)|*.pem|Minden fájl|*.*"
        ' The path is copied only on OK. Setting it triggers TextChanged.
        If ofdImport.ShowDialog(Me) = DialogResult.OK Then tbPvkFileName.Text = ofdImport.FileName
    End Sub

    Private Sub SetBtImportState()
        ' Only the password is checked. With an empty file name, File.OpenRead throws, and
        ' btImport_Click reports the failure.
        btImport.Enabled = Not (tbPassword.Text = "")
    End Sub

    Private Function ImportPrivateKey(ByVal pvkFileName As String) As Byte()
        Dim iPrvFile As System.IO.FileStream
        Dim iBinReader As System.IO.BinaryReader
        Dim iFileLength As Integer
        Dim bPrivatekey() As Byte

        iPrvFile = System.IO.File.OpenRead(pvkFileName)
        iBinReader = New System.IO.BinaryReader(iPrvFile)
        ' CInt throws for files longer than Integer.MaxValue bytes. An empty file gives ReDim with
        ' a bound of -1, which produces an empty array.
        iFileLength = CInt(iPrvFile.Length)
        ' VB array bounds are inclusive, so the upper bound iFileLength - 1 gives the file's
        ' length.
        ReDim bPrivatekey(iFileLength - 1)
        iBinReader.Read(bPrivatekey, 0, iFileLength)
        iBinReader.Close()
        iPrvFile.Close()

        Return bPrivatekey

    End Function
End Class
