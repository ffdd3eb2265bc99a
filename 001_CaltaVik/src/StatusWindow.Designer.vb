Partial Class StatusWindow
  Inherits CaltaVik.AbstractForm

  'Form overrides dispose to clean up the component list.
  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      If Not (components Is Nothing) Then
        components.Dispose()
      End If
    End If
    MyBase.Dispose(disposing)
  End Sub

  Public WithEvents lblMessage As System.Windows.Forms.Label
  Public WithEvents pbStatus As System.Windows.Forms.ProgressBar

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(StatusWindow))
    Me.lblMessage = New System.Windows.Forms.Label
    Me.pbStatus = New System.Windows.Forms.ProgressBar
    CType(Me.ParentView, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.SearchResult, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'ImageList
    '
    Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
    '
    'lblMessage
    '
    Me.lblMessage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lblMessage.Dock = System.Windows.Forms.DockStyle.Fill
    Me.lblMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
    Me.lblMessage.Location = New System.Drawing.Point(0, 0)
    Me.lblMessage.Name = "lblMessage"
    Me.lblMessage.Size = New System.Drawing.Size(472, 168)
    Me.lblMessage.TabIndex = 0
    Me.lblMessage.Text = "Label1"
    Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'pbStatus
    '
    Me.pbStatus.Location = New System.Drawing.Point(8, 136)
    Me.pbStatus.Name = "pbStatus"
    Me.pbStatus.Size = New System.Drawing.Size(456, 24)
    Me.pbStatus.Step = 1
    Me.pbStatus.TabIndex = 1
    '
    'StatusWindow
    '
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.ClientSize = New System.Drawing.Size(472, 168)
    Me.Controls.Add(Me.pbStatus)
    Me.Controls.Add(Me.lblMessage)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
    Me.FormType = CaltaVik.Enums.FormTypes.SimpleForm
    Me.Name = "StatusWindow"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "isfStatusWindow"
    Me.Controls.SetChildIndex(Me.lblMessage, 0)
    Me.Controls.SetChildIndex(Me.pbStatus, 0)
    CType(Me.ParentView, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.SearchResult, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub

End Class
