<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class SearchResultForm
    Inherits CaltaVik.DataForm

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents SearchResultGrid As System.Windows.Forms.DataGrid
    Friend WithEvents ParentName As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBar As System.Windows.Forms.StatusBar
    Private components As System.ComponentModel.IContainer
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.   
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(SearchResultForm))
        Me.StatusBar = New System.Windows.Forms.StatusBar
        Me.ParentName = New System.Windows.Forms.StatusBarPanel
        Me.SearchResultGrid = New System.Windows.Forms.DataGrid
        CType(Me.ParentView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SearchResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ParentName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SearchResultGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageList
        '
        Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'StatusBar
        '
        Me.StatusBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.StatusBar.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.StatusBar.Location = New System.Drawing.Point(0, 400)
        Me.StatusBar.Name = "StatusBar"
        Me.StatusBar.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.ParentName})
        Me.StatusBar.ShowPanels = True
        Me.StatusBar.Size = New System.Drawing.Size(656, 22)
        Me.StatusBar.TabIndex = 1
        Me.StatusBar.Text = "StatusBar1"
        '
        'ParentName
        '
        Me.ParentName.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.ParentName.Width = 10
        '
        'SearchResultGrid
        '
        Me.SearchResultGrid.AllowSorting = False
        Me.SearchResultGrid.CaptionBackColor = System.Drawing.SystemColors.Highlight
        Me.SearchResultGrid.CaptionFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.SearchResultGrid.CaptionForeColor = System.Drawing.SystemColors.Info
        Me.SearchResultGrid.CaptionVisible = False
        Me.SearchResultGrid.DataMember = ""
        Me.SearchResultGrid.DataSource = Me.ParentView
        Me.SearchResultGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SearchResultGrid.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.SearchResultGrid.Location = New System.Drawing.Point(0, 0)
        Me.SearchResultGrid.Name = "SearchResultGrid"
        Me.SearchResultGrid.ReadOnly = True
        Me.SearchResultGrid.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.SearchResultGrid.Size = New System.Drawing.Size(656, 400)
        Me.SearchResultGrid.TabIndex = 130
        '
        'SearchResultForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(656, 422)
        Me.Controls.Add(Me.SearchResultGrid)
        Me.Controls.Add(Me.StatusBar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SearchResultForm"
        Me.Text = "Keresés eredménye"
        Me.Controls.SetChildIndex(Me.StatusBar, 0)
        Me.Controls.SetChildIndex(Me.SearchResultGrid, 0)
        CType(Me.ParentView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SearchResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ParentName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SearchResultGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
