Partial Public Class DuplicationCheckForm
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

    Friend WithEvents ChooseBTN As System.Windows.Forms.Button
    Friend WithEvents SaveBTN As System.Windows.Forms.Button
    Friend WithEvents _ImageList As System.Windows.Forms.ImageList
    Friend WithEvents CurrentView As System.Data.DataView
    Friend WithEvents MatchesView As System.Data.DataView
    Friend WithEvents MatchesGrid As System.Windows.Forms.DataGrid
    Friend WithEvents CancelBTN As System.Windows.Forms.Button
    Friend WithEvents CurrentGrid As System.Windows.Forms.DataGrid
    Friend WithEvents Matches_Name As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents Matches_ID As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents Matches_City As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents MatshesStyle As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Matches_Address As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents CurrentStyle As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Current_ID As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents Current_PostCode As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents Current_City As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents Current_Address As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents Current_Name As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents Matches_PostCode As System.Windows.Forms.DataGridTextBoxColumn

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(DuplicationCheckForm))
        Me.MatchesGrid = New System.Windows.Forms.DataGrid
        Me.MatchesView = New System.Data.DataView
        Me.MatshesStyle = New System.Windows.Forms.DataGridTableStyle
        Me.Matches_ID = New System.Windows.Forms.DataGridTextBoxColumn
        Me.Matches_Name = New System.Windows.Forms.DataGridTextBoxColumn
        Me.Matches_PostCode = New System.Windows.Forms.DataGridTextBoxColumn
        Me.Matches_City = New System.Windows.Forms.DataGridTextBoxColumn
        Me.Matches_Address = New System.Windows.Forms.DataGridTextBoxColumn
        Me.CurrentView = New System.Data.DataView
        Me.ChooseBTN = New System.Windows.Forms.Button
        Me._ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.SaveBTN = New System.Windows.Forms.Button
        Me.CancelBTN = New System.Windows.Forms.Button
        Me.CurrentGrid = New System.Windows.Forms.DataGrid
        Me.CurrentStyle = New System.Windows.Forms.DataGridTableStyle
        Me.Current_ID = New System.Windows.Forms.DataGridTextBoxColumn
        Me.Current_Name = New System.Windows.Forms.DataGridTextBoxColumn
        Me.Current_PostCode = New System.Windows.Forms.DataGridTextBoxColumn
        Me.Current_City = New System.Windows.Forms.DataGridTextBoxColumn
        Me.Current_Address = New System.Windows.Forms.DataGridTextBoxColumn
        CType(Me.MatchesGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MatchesView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CurrentView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CurrentGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MatchesGrid
        '
        Me.MatchesGrid.AlternatingBackColor = System.Drawing.Color.White
        Me.MatchesGrid.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(225, Byte))
        Me.MatchesGrid.CaptionBackColor = System.Drawing.Color.FromArgb(CType(51, Byte), CType(94, Byte), CType(168, Byte))
        Me.MatchesGrid.CaptionFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MatchesGrid.CaptionForeColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(225, Byte))
        Me.MatchesGrid.CaptionText = "Talált elemek:"
        Me.MatchesGrid.DataMember = ""
        Me.MatchesGrid.DataSource = Me.MatchesView
        Me.MatchesGrid.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.MatchesGrid.Location = New System.Drawing.Point(8, 8)
        Me.MatchesGrid.Name = "MatchesGrid"
        Me.MatchesGrid.ReadOnly = True
        Me.MatchesGrid.SelectionBackColor = System.Drawing.Color.FromArgb(CType(51, Byte), CType(94, Byte), CType(168, Byte))
        Me.MatchesGrid.SelectionForeColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(225, Byte))
        Me.MatchesGrid.Size = New System.Drawing.Size(544, 128)
        Me.MatchesGrid.TabIndex = 0
        Me.MatchesGrid.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.MatshesStyle})
        '
        'MatshesStyle
        '
        Me.MatshesStyle.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(225, Byte))
        Me.MatshesStyle.DataGrid = Me.MatchesGrid
        Me.MatshesStyle.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.Matches_ID, Me.Matches_Name, Me.Matches_PostCode, Me.Matches_City, Me.Matches_Address})
        Me.MatshesStyle.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.MatshesStyle.MappingName = "DuplicationCheck"
        Me.MatshesStyle.RowHeaderWidth = 15
        Me.MatshesStyle.SelectionBackColor = System.Drawing.Color.FromArgb(CType(51, Byte), CType(94, Byte), CType(168, Byte))
        Me.MatshesStyle.SelectionForeColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(225, Byte))
        '
        'Matches_ID
        '
        Me.Matches_ID.Format = ""
        Me.Matches_ID.FormatInfo = Nothing
        Me.Matches_ID.HeaderText = "ID"
        Me.Matches_ID.MappingName = "ID"
        Me.Matches_ID.NullText = ""
        Me.Matches_ID.Width = 0
        '
        'Matches_Name
        '
        Me.Matches_Name.Format = ""
        Me.Matches_Name.FormatInfo = Nothing
        Me.Matches_Name.HeaderText = "Név"
        Me.Matches_Name.MappingName = "Name"
        Me.Matches_Name.NullText = ""
        Me.Matches_Name.Width = 135
        '
        'Matches_PostCode
        '
        Me.Matches_PostCode.Format = ""
        Me.Matches_PostCode.FormatInfo = Nothing
        Me.Matches_PostCode.HeaderText = "Irányítószám"
        Me.Matches_PostCode.MappingName = "PostCode"
        Me.Matches_PostCode.NullText = ""
        Me.Matches_PostCode.Width = 70
        '
        'Matches_City
        '
        Me.Matches_City.Format = ""
        Me.Matches_City.FormatInfo = Nothing
        Me.Matches_City.HeaderText = "Település"
        Me.Matches_City.MappingName = "City"
        Me.Matches_City.NullText = ""
        Me.Matches_City.Width = 120
        '
        'Matches_Address
        '
        Me.Matches_Address.Format = ""
        Me.Matches_Address.FormatInfo = Nothing
        Me.Matches_Address.HeaderText = "Cím"
        Me.Matches_Address.MappingName = "Address"
        Me.Matches_Address.NullText = ""
        Me.Matches_Address.Width = 200
        '
        'ChooseBTN
        '
        Me.ChooseBTN.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ChooseBTN.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ChooseBTN.ImageIndex = 2
        Me.ChooseBTN.ImageList = Me._ImageList
        Me.ChooseBTN.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ChooseBTN.Location = New System.Drawing.Point(8, 140)
        Me.ChooseBTN.Name = "ChooseBTN"
        Me.ChooseBTN.Size = New System.Drawing.Size(104, 24)
        Me.ChooseBTN.TabIndex = 1
        Me.ChooseBTN.Text = "        &Kiválasztás"
        Me.ChooseBTN.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_ImageList
        '
        Me._ImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me._ImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me._ImageList.ImageStream = CType(resources.GetObject("_ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me._ImageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'SaveBTN
        '
        Me.SaveBTN.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.SaveBTN.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SaveBTN.ImageIndex = 0
        Me.SaveBTN.ImageList = Me._ImageList
        Me.SaveBTN.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.SaveBTN.Location = New System.Drawing.Point(368, 232)
        Me.SaveBTN.Name = "SaveBTN"
        Me.SaveBTN.Size = New System.Drawing.Size(88, 24)
        Me.SaveBTN.TabIndex = 2
        Me.SaveBTN.Text = "        Men&tés"
        Me.SaveBTN.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CancelBTN
        '
        Me.CancelBTN.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CancelBTN.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CancelBTN.ImageIndex = 1
        Me.CancelBTN.ImageList = Me._ImageList
        Me.CancelBTN.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CancelBTN.Location = New System.Drawing.Point(464, 232)
        Me.CancelBTN.Name = "CancelBTN"
        Me.CancelBTN.Size = New System.Drawing.Size(88, 24)
        Me.CancelBTN.TabIndex = 3
        Me.CancelBTN.Text = "        Még&se"
        Me.CancelBTN.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CurrentGrid
        '
        Me.CurrentGrid.AlternatingBackColor = System.Drawing.Color.White
        Me.CurrentGrid.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(225, Byte))
        Me.CurrentGrid.CaptionBackColor = System.Drawing.Color.FromArgb(CType(51, Byte), CType(94, Byte), CType(168, Byte))
        Me.CurrentGrid.CaptionFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.CurrentGrid.CaptionForeColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(225, Byte))
        Me.CurrentGrid.CaptionText = "Rögzítendő elem:"
        Me.CurrentGrid.DataMember = ""
        Me.CurrentGrid.DataSource = Me.CurrentView
        Me.CurrentGrid.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.CurrentGrid.Location = New System.Drawing.Point(8, 168)
        Me.CurrentGrid.Name = "CurrentGrid"
        Me.CurrentGrid.ReadOnly = True
        Me.CurrentGrid.SelectionBackColor = System.Drawing.Color.FromArgb(CType(51, Byte), CType(94, Byte), CType(168, Byte))
        Me.CurrentGrid.SelectionForeColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(225, Byte))
        Me.CurrentGrid.Size = New System.Drawing.Size(544, 60)
        Me.CurrentGrid.TabIndex = 5
        Me.CurrentGrid.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.CurrentStyle})
        '
        'CurrentStyle
        '
        Me.CurrentStyle.AlternatingBackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(225, Byte))
        Me.CurrentStyle.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(225, Byte))
        Me.CurrentStyle.DataGrid = Me.CurrentGrid
        Me.CurrentStyle.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.Current_ID, Me.Current_Name, Me.Current_PostCode, Me.Current_City, Me.Current_Address})
        Me.CurrentStyle.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.CurrentStyle.MappingName = "DuplicationCheck"
        Me.CurrentStyle.RowHeaderWidth = 15
        Me.CurrentStyle.SelectionBackColor = System.Drawing.Color.FromArgb(CType(51, Byte), CType(94, Byte), CType(168, Byte))
        Me.CurrentStyle.SelectionForeColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(225, Byte))
        '
        'Current_ID
        '
        Me.Current_ID.Format = ""
        Me.Current_ID.FormatInfo = Nothing
        Me.Current_ID.HeaderText = "ID"
        Me.Current_ID.MappingName = "ID"
        Me.Current_ID.NullText = ""
        Me.Current_ID.Width = 0
        '
        'Current_Name
        '
        Me.Current_Name.Format = ""
        Me.Current_Name.FormatInfo = Nothing
        Me.Current_Name.HeaderText = "Név"
        Me.Current_Name.MappingName = "Name"
        Me.Current_Name.NullText = ""
        Me.Current_Name.Width = 135
        '
        'Current_PostCode
        '
        Me.Current_PostCode.Format = ""
        Me.Current_PostCode.FormatInfo = Nothing
        Me.Current_PostCode.HeaderText = "Irányítószám"
        Me.Current_PostCode.MappingName = "PostCode"
        Me.Current_PostCode.NullText = ""
        Me.Current_PostCode.Width = 70
        '
        'Current_City
        '
        Me.Current_City.Format = ""
        Me.Current_City.FormatInfo = Nothing
        Me.Current_City.HeaderText = "Település"
        Me.Current_City.MappingName = "City"
        Me.Current_City.NullText = ""
        Me.Current_City.Width = 120
        '
        'Current_Address
        '
        Me.Current_Address.Format = ""
        Me.Current_Address.FormatInfo = Nothing
        Me.Current_Address.HeaderText = "Cím"
        Me.Current_Address.MappingName = "Address"
        Me.Current_Address.NullText = ""
        Me.Current_Address.Width = 200
        '
        'DuplicationCheckForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(558, 263)
        Me.Controls.Add(Me.MatchesGrid)
        Me.Controls.Add(Me.CurrentGrid)
        Me.Controls.Add(Me.CancelBTN)
        Me.Controls.Add(Me.SaveBTN)
        Me.Controls.Add(Me.ChooseBTN)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DuplicationCheckForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Duplikáció ellenőrzése"
        CType(Me.MatchesGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MatchesView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CurrentView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CurrentGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
