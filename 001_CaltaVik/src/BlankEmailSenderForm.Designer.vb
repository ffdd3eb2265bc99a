<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class BlankEmailSenderForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lbFrom As System.Windows.Forms.Label
    Friend WithEvents lbTo As System.Windows.Forms.Label
    Friend WithEvents tbFrom As System.Windows.Forms.TextBox
    Friend WithEvents tbTo As System.Windows.Forms.TextBox
    Friend WithEvents lbSubject As System.Windows.Forms.Label
    Friend WithEvents tbSubject As System.Windows.Forms.TextBox
    Friend WithEvents btSend As System.Windows.Forms.Button
    Friend WithEvents btExit As System.Windows.Forms.Button
    Friend WithEvents tbText As System.Windows.Forms.TextBox
    Friend WithEvents lbText As System.Windows.Forms.Label
    Friend WithEvents lbAttachment As System.Windows.Forms.Label
    Friend WithEvents lbBcc As System.Windows.Forms.Label
    Friend WithEvents tbBcc As System.Windows.Forms.TextBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lbFrom = New System.Windows.Forms.Label
        Me.tbFrom = New System.Windows.Forms.TextBox
        Me.lbTo = New System.Windows.Forms.Label
        Me.tbTo = New System.Windows.Forms.TextBox
        Me.lbSubject = New System.Windows.Forms.Label
        Me.tbSubject = New System.Windows.Forms.TextBox
        Me.lbText = New System.Windows.Forms.Label
        Me.tbText = New System.Windows.Forms.TextBox
        Me.btSend = New System.Windows.Forms.Button
        Me.btExit = New System.Windows.Forms.Button
        Me.lbAttachment = New System.Windows.Forms.Label
        Me.tbBcc = New System.Windows.Forms.TextBox
        Me.lbBcc = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lbFrom
        '
        Me.lbFrom.Location = New System.Drawing.Point(8, 12)
        Me.lbFrom.Name = "lbFrom"
        Me.lbFrom.Size = New System.Drawing.Size(80, 16)
        Me.lbFrom.TabIndex = 0
        Me.lbFrom.Text = "Küldő:"
        '
        'tbFrom
        '
        Me.tbFrom.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.tbFrom.Enabled = False
        Me.tbFrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tbFrom.Location = New System.Drawing.Point(96, 8)
        Me.tbFrom.MaxLength = 1000
        Me.tbFrom.Name = "tbFrom"
        Me.tbFrom.Size = New System.Drawing.Size(616, 20)
        Me.tbFrom.TabIndex = 19
        Me.tbFrom.Tag = ""
        Me.tbFrom.Text = ""
        '
        'lbTo
        '
        Me.lbTo.Location = New System.Drawing.Point(8, 34)
        Me.lbTo.Name = "lbTo"
        Me.lbTo.Size = New System.Drawing.Size(96, 16)
        Me.lbTo.TabIndex = 20
        Me.lbTo.Text = "Címzett(ek):"
        '
        'tbTo
        '
        Me.tbTo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.tbTo.Enabled = False
        Me.tbTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tbTo.Location = New System.Drawing.Point(96, 32)
        Me.tbTo.MaxLength = 1000
        Me.tbTo.Name = "tbTo"
        Me.tbTo.Size = New System.Drawing.Size(616, 20)
        Me.tbTo.TabIndex = 21
        Me.tbTo.Tag = ""
        Me.tbTo.Text = ""
        '
        'lbSubject
        '
        Me.lbSubject.Location = New System.Drawing.Point(8, 80)
        Me.lbSubject.Name = "lbSubject"
        Me.lbSubject.Size = New System.Drawing.Size(72, 16)
        Me.lbSubject.TabIndex = 22
        Me.lbSubject.Text = "Tárgy:"
        '
        'tbSubject
        '
        Me.tbSubject.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.tbSubject.Enabled = True
        Me.tbSubject.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tbSubject.Location = New System.Drawing.Point(96, 80)
        Me.tbSubject.MaxLength = 1000
        Me.tbSubject.Name = "tbSubject"
        Me.tbSubject.Size = New System.Drawing.Size(616, 20)
        Me.tbSubject.TabIndex = 23
        Me.tbSubject.Tag = ""
        Me.tbSubject.Text = ""
        '
        'lbText
        '
        Me.lbText.Location = New System.Drawing.Point(8, 104)
        Me.lbText.Name = "lbText"
        Me.lbText.Size = New System.Drawing.Size(96, 16)
        Me.lbText.TabIndex = 24
        Me.lbText.Text = "Email szövege:"
        '
        'tbText
        '
        Me.tbText.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.tbText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tbText.Location = New System.Drawing.Point(96, 104)
        Me.tbText.MaxLength = 50000
        Me.tbText.Multiline = True
        Me.tbText.Name = "tbText"
        Me.tbText.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.tbText.Size = New System.Drawing.Size(616, 320)
        Me.tbText.TabIndex = 25
        Me.tbText.Tag = ""
        Me.tbText.Text = ""
        '
        'btSend
        '
        Me.btSend.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btSend.ImeMode = System.Windows.Forms.ImeMode.Inherit
        Me.btSend.Location = New System.Drawing.Point(728, 8)
        Me.btSend.Name = "btSend"
        Me.btSend.TabIndex = 26
        Me.btSend.Text = "Küldés"
        '
        'btExit
        '
        Me.btExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btExit.ImeMode = System.Windows.Forms.ImeMode.Inherit
        Me.btExit.Location = New System.Drawing.Point(728, 40)
        Me.btExit.Name = "btExit"
        Me.btExit.TabIndex = 27
        Me.btExit.Text = "Mégsem"
        '
        'lbAttachment
        '
        Me.lbAttachment.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lbAttachment.Location = New System.Drawing.Point(96, 432)
        Me.lbAttachment.Name = "lbAttachment"
        Me.lbAttachment.Size = New System.Drawing.Size(616, 16)
        Me.lbAttachment.TabIndex = 28
        Me.lbAttachment.Text = "A nyomtatvány az emailben csatolmányként fog szerepelni."
        '
        'tbBcc
        '
        Me.tbBcc.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.tbBcc.Enabled = False
        Me.tbBcc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tbBcc.Location = New System.Drawing.Point(96, 56)
        Me.tbBcc.MaxLength = 1000
        Me.tbBcc.Name = "tbBcc"
        Me.tbBcc.Size = New System.Drawing.Size(616, 20)
        Me.tbBcc.TabIndex = 29
        Me.tbBcc.Tag = ""
        Me.tbBcc.Text = ""
        '
        'lbBcc
        '
        Me.lbBcc.Location = New System.Drawing.Point(8, 56)
        Me.lbBcc.Name = "lbBcc"
        Me.lbBcc.Size = New System.Drawing.Size(88, 12)
        Me.lbBcc.TabIndex = 30
        Me.lbBcc.Text = "Rejtett másolat:"
        '
        'BlankEmailSenderForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(810, 463)
        Me.ControlBox = False
        Me.Controls.Add(Me.tbBcc)
        Me.Controls.Add(Me.lbAttachment)
        Me.Controls.Add(Me.btExit)
        Me.Controls.Add(Me.btSend)
        Me.Controls.Add(Me.tbText)
        Me.Controls.Add(Me.tbSubject)
        Me.Controls.Add(Me.tbTo)
        Me.Controls.Add(Me.tbFrom)
        Me.Controls.Add(Me.lbText)
        Me.Controls.Add(Me.lbSubject)
        Me.Controls.Add(Me.lbTo)
        Me.Controls.Add(Me.lbFrom)
        Me.Controls.Add(Me.lbBcc)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BlankEmailSenderForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Email küldés"
        Me.ResumeLayout(False)

    End Sub

End Class
