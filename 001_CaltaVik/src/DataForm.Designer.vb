Partial Class DataForm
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
    Public WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    Protected Friend WithEvents ParentView As System.Data.DataView
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Protected WithEvents ImageList As System.Windows.Forms.ImageList
    Friend WithEvents LostFocusTB As System.Windows.Forms.TextBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(DataForm))
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider
        Me.ParentView = New System.Data.DataView
        Me.ImageList = New System.Windows.Forms.ImageList(components)
        Me.LostFocusTB = New System.Windows.Forms.TextBox
        CType(Me.ParentView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ErrorProvider
        '
        Me.ErrorProvider.ContainerControl = Me
        Me.ErrorProvider.Icon = CType(resources.GetObject("ErrorProvider.Icon"), System.Drawing.Icon)
        '
        'ImageList
        '
        Me.ImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'LostFocusTB
        '
        Me.LostFocusTB.BackColor = System.Drawing.SystemColors.Control
        Me.LostFocusTB.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LostFocusTB.Enabled = False
        Me.LostFocusTB.ForeColor = System.Drawing.SystemColors.Control
        Me.LostFocusTB.Location = New System.Drawing.Point(0, 0)
        Me.LostFocusTB.Name = "LostFocusTB"
        Me.LostFocusTB.Size = New System.Drawing.Size(8, 13)
        Me.LostFocusTB.TabIndex = 0
        Me.LostFocusTB.Text = ""
        Me.LostFocusTB.Visible = False
        '
        'DataForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(314, 268)
        Me.Controls.Add(Me.LostFocusTB)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "DataForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "DataForm"
        CType(Me.ParentView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
