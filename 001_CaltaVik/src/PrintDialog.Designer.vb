Partial Class PrintDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents OKBTN As System.Windows.Forms.Button
    Friend WithEvents CancelBTN As System.Windows.Forms.Button
    Friend WithEvents sadf As System.Windows.Forms.GroupBox
    Friend WithEvents PrintersCB As System.Windows.Forms.ComboBox
    Friend WithEvents SourcesCB As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ThisPages As System.Windows.Forms.RadioButton
    Friend WithEvents AllPages As System.Windows.Forms.RadioButton
    Friend WithEvents PageTo As System.Windows.Forms.TextBox
    Friend WithEvents PageFrom As System.Windows.Forms.TextBox
    Friend WithEvents Issues As System.Windows.Forms.NumericUpDown
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.sadf = New System.Windows.Forms.GroupBox
        Me.SourcesCB = New System.Windows.Forms.ComboBox
        Me.PrintersCB = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.PageTo = New System.Windows.Forms.TextBox
        Me.PageFrom = New System.Windows.Forms.TextBox
        Me.ThisPages = New System.Windows.Forms.RadioButton
        Me.AllPages = New System.Windows.Forms.RadioButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Issues = New System.Windows.Forms.NumericUpDown
        Me.Label6 = New System.Windows.Forms.Label
        Me.OKBTN = New System.Windows.Forms.Button
        Me.CancelBTN = New System.Windows.Forms.Button
        Me.sadf.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.Issues, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'sadf
        '
        Me.sadf.Controls.Add(Me.SourcesCB)
        Me.sadf.Controls.Add(Me.PrintersCB)
        Me.sadf.Controls.Add(Me.Label2)
        Me.sadf.Controls.Add(Me.Label1)
        Me.sadf.Location = New System.Drawing.Point(8, 8)
        Me.sadf.Name = "sadf"
        Me.sadf.Size = New System.Drawing.Size(400, 80)
        Me.sadf.TabIndex = 0
        Me.sadf.TabStop = False
        Me.sadf.Text = "Nyomtató"
        '
        'SourcesCB
        '
        Me.SourcesCB.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SourcesCB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SourcesCB.ItemHeight = 13
        Me.SourcesCB.Location = New System.Drawing.Point(48, 48)
        Me.SourcesCB.Name = "SourcesCB"
        Me.SourcesCB.Size = New System.Drawing.Size(208, 21)
        Me.SourcesCB.Sorted = True
        Me.SourcesCB.TabIndex = 3
        '
        'PrintersCB
        '
        Me.PrintersCB.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.PrintersCB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PrintersCB.ItemHeight = 13
        Me.PrintersCB.Location = New System.Drawing.Point(48, 24)
        Me.PrintersCB.Name = "PrintersCB"
        Me.PrintersCB.Size = New System.Drawing.Size(344, 21)
        Me.PrintersCB.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(8, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Tálca:"
        '
        'Label1
        '
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(8, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Név:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.PageTo)
        Me.GroupBox2.Controls.Add(Me.PageFrom)
        Me.GroupBox2.Controls.Add(Me.ThisPages)
        Me.GroupBox2.Controls.Add(Me.AllPages)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 104)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(200, 80)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Nyomtatási tartomány"
        '
        'PageTo
        '
        Me.PageTo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.PageTo.Enabled = False
        Me.PageTo.Location = New System.Drawing.Point(144, 48)
        Me.PageTo.MaxLength = 3
        Me.PageTo.Name = "PageTo"
        Me.PageTo.Size = New System.Drawing.Size(48, 20)
        Me.PageTo.TabIndex = 3
        Me.PageTo.Text = ""
        '
        'PageFrom
        '
        Me.PageFrom.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.PageFrom.Enabled = False
        Me.PageFrom.Location = New System.Drawing.Point(72, 48)
        Me.PageFrom.MaxLength = 3
        Me.PageFrom.Name = "PageFrom"
        Me.PageFrom.Size = New System.Drawing.Size(48, 20)
        Me.PageFrom.TabIndex = 2
        Me.PageFrom.Text = ""
        '
        'ThisPages
        '
        Me.ThisPages.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ThisPages.Location = New System.Drawing.Point(8, 48)
        Me.ThisPages.Name = "ThisPages"
        Me.ThisPages.Size = New System.Drawing.Size(64, 24)
        Me.ThisPages.TabIndex = 1
        Me.ThisPages.Text = "Oldalak:"
        '
        'AllPages
        '
        Me.AllPages.Checked = True
        Me.AllPages.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.AllPages.Location = New System.Drawing.Point(8, 24)
        Me.AllPages.Name = "AllPages"
        Me.AllPages.TabIndex = 0
        Me.AllPages.TabStop = True
        Me.AllPages.Text = "Minden oldal"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(104, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 16)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "-"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Issues)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Location = New System.Drawing.Point(216, 104)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(192, 80)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Nyomatok"
        '
        'Issues
        '
        Me.Issues.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.Issues.Location = New System.Drawing.Point(80, 32)
        Me.Issues.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.Issues.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Issues.Name = "Issues"
        Me.Issues.Size = New System.Drawing.Size(104, 20)
        Me.Issues.TabIndex = 1
        Me.Issues.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Issues.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label6
        '
        Me.Label6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label6.Location = New System.Drawing.Point(8, 32)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 16)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Példányszám:"
        '
        'OKBTN
        '
        Me.OKBTN.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.OKBTN.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.OKBTN.Location = New System.Drawing.Point(256, 192)
        Me.OKBTN.Name = "OKBTN"
        Me.OKBTN.TabIndex = 3
        Me.OKBTN.Text = "OK"
        '
        'CancelBTN
        '
        Me.CancelBTN.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBTN.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CancelBTN.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CancelBTN.Location = New System.Drawing.Point(336, 192)
        Me.CancelBTN.Name = "CancelBTN"
        Me.CancelBTN.TabIndex = 4
        Me.CancelBTN.Text = "Mégse"
        '
        'PrintDialog
        '
        Me.AcceptButton = Me.OKBTN
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.CancelBTN
        Me.ClientSize = New System.Drawing.Size(418, 223)
        Me.Controls.Add(Me.CancelBTN)
        Me.Controls.Add(Me.OKBTN)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.sadf)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PrintDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Nyomtatás"
        Me.sadf.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.Issues, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
