<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ClientDialog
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
    Friend WithEvents CancelBTN As System.Windows.Forms.Button
    Friend WithEvents OKBTN As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ClientLB As System.Windows.Forms.ListBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ClientLB = New System.Windows.Forms.ListBox()
        Me.CancelBTN = New System.Windows.Forms.Button()
        Me.OKBTN = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ClientLB
        '
        Me.ClientLB.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.ClientLB.Location = New System.Drawing.Point(8, 16)
        Me.ClientLB.Name = "ClientLB"
        Me.ClientLB.Size = New System.Drawing.Size(296, 316)
        Me.ClientLB.TabIndex = 0
        '
        'CancelBTN
        '
        Me.CancelBTN.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBTN.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CancelBTN.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CancelBTN.Location = New System.Drawing.Point(244, 352)
        Me.CancelBTN.Name = "CancelBTN"
        Me.CancelBTN.TabIndex = 6
        Me.CancelBTN.Text = "Mégse"
        '
        'OKBTN
        '
        Me.OKBTN.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.OKBTN.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.OKBTN.Location = New System.Drawing.Point(168, 352)
        Me.OKBTN.Name = "OKBTN"
        Me.OKBTN.TabIndex = 5
        Me.OKBTN.Text = "OK"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ClientLB)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(312, 344)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        '
        'ClientDialog
        '
        Me.AcceptButton = Me.OKBTN
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.CancelBTN
        Me.ClientSize = New System.Drawing.Size(330, 383)
        Me.Controls.Add(Me.CancelBTN)
        Me.Controls.Add(Me.OKBTN)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ClientDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Szállítók"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
