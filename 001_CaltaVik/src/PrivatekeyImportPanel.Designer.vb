Partial Class PrivatekeyImportPanel
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tbPvkFileName As System.Windows.Forms.TextBox
    Friend WithEvents tbPassword As System.Windows.Forms.TextBox
    Friend WithEvents btImport As System.Windows.Forms.Button
    Friend WithEvents btReset As System.Windows.Forms.Button
    Friend WithEvents lbPvkFileName As System.Windows.Forms.Label
    Friend WithEvents lbPassword As System.Windows.Forms.Label
    Friend WithEvents btEnableImport As System.Windows.Forms.Button
    Friend WithEvents btPvkFileName As System.Windows.Forms.Button
    Friend WithEvents ofdImport As System.Windows.Forms.OpenFileDialog

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.tbPvkFileName = New System.Windows.Forms.TextBox
        Me.tbPassword = New System.Windows.Forms.TextBox
        Me.btImport = New System.Windows.Forms.Button
        Me.btReset = New System.Windows.Forms.Button
        Me.lbPvkFileName = New System.Windows.Forms.Label
        Me.lbPassword = New System.Windows.Forms.Label
        Me.btEnableImport = New System.Windows.Forms.Button
        Me.btPvkFileName = New System.Windows.Forms.Button
        Me.ofdImport = New System.Windows.Forms.OpenFileDialog
        Me.SuspendLayout()
        '
        'tbPvkFileName
        '
        Me.tbPvkFileName.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(225, Byte))
        Me.tbPvkFileName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.tbPvkFileName.Location = New System.Drawing.Point(96, 16)
        Me.tbPvkFileName.Name = "tbPvkFileName"
        Me.tbPvkFileName.Size = New System.Drawing.Size(288, 20)
        Me.tbPvkFileName.TabIndex = 1
        Me.tbPvkFileName.Text = ""
        Me.tbPvkFileName.Visible = False
        '
        'tbPassword
        '
        Me.tbPassword.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(225, Byte))
        Me.tbPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.tbPassword.Location = New System.Drawing.Point(96, 48)
        Me.tbPassword.MaxLength = 50
        Me.tbPassword.Name = "tbPassword"
        Me.tbPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.tbPassword.Size = New System.Drawing.Size(288, 20)
        Me.tbPassword.TabIndex = 2
        Me.tbPassword.Text = ""
        Me.tbPassword.Visible = False
        '
        'btImport
        '
        Me.btImport.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btImport.Location = New System.Drawing.Point(144, 80)
        Me.btImport.Name = "btImport"
        Me.btImport.Size = New System.Drawing.Size(64, 24)
        Me.btImport.TabIndex = 3
        Me.btImport.Text = "Importál"
        Me.btImport.Visible = False
        '
        'btReset
        '
        Me.btReset.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btReset.Location = New System.Drawing.Point(232, 80)
        Me.btReset.Name = "btReset"
        Me.btReset.Size = New System.Drawing.Size(64, 24)
        Me.btReset.TabIndex = 4
        Me.btReset.Text = "Töröl"
        Me.btReset.Visible = False
        '
        'lbPvkFileName
        '
        Me.lbPvkFileName.Location = New System.Drawing.Point(8, 16)
        Me.lbPvkFileName.Name = "lbPvkFileName"
        Me.lbPvkFileName.Size = New System.Drawing.Size(88, 16)
        Me.lbPvkFileName.TabIndex = 6
        Me.lbPvkFileName.Text = "Privát kulcs fájl:"
        Me.lbPvkFileName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbPvkFileName.Visible = False
        '
        'lbPassword
        '
        Me.lbPassword.Location = New System.Drawing.Point(8, 48)
        Me.lbPassword.Name = "lbPassword"
        Me.lbPassword.Size = New System.Drawing.Size(88, 16)
        Me.lbPassword.TabIndex = 7
        Me.lbPassword.Text = "Jelszó:"
        Me.lbPassword.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbPassword.Visible = False
        '
        'btEnableImport
        '
        Me.btEnableImport.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btEnableImport.Location = New System.Drawing.Point(160, 40)
        Me.btEnableImport.Name = "btEnableImport"
        Me.btEnableImport.Size = New System.Drawing.Size(136, 24)
        Me.btEnableImport.TabIndex = 8
        Me.btEnableImport.Tag = "INPUT"
        Me.btEnableImport.Text = "Privát kulcs importálás"
        '
        'btPvkFileName
        '
        Me.btPvkFileName.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btPvkFileName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.btPvkFileName.Location = New System.Drawing.Point(400, 16)
        Me.btPvkFileName.Name = "btPvkFileName"
        Me.btPvkFileName.Size = New System.Drawing.Size(24, 24)
        Me.btPvkFileName.TabIndex = 10
        Me.btPvkFileName.Text = "..."
        Me.btPvkFileName.Visible = False
        '
        'PrivatekeyImportPanel
        '
        Me.Controls.Add(Me.btPvkFileName)
        Me.Controls.Add(Me.btEnableImport)
        Me.Controls.Add(Me.lbPassword)
        Me.Controls.Add(Me.lbPvkFileName)
        Me.Controls.Add(Me.btReset)
        Me.Controls.Add(Me.btImport)
        Me.Controls.Add(Me.tbPassword)
        Me.Controls.Add(Me.tbPvkFileName)
        Me.Name = "PrivatekeyImportPanel"
        Me.Size = New System.Drawing.Size(440, 120)
        Me.Tag = "CONTAINER"
        Me.ResumeLayout(False)

    End Sub
End Class
