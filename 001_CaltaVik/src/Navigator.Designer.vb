Partial Public NotInheritable Class Navigator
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

    Friend WithEvents TopBTN As System.Windows.Forms.Button
    Friend WithEvents UpBTN As System.Windows.Forms.Button
    Friend WithEvents BottomBTN As System.Windows.Forms.Button
    Friend WithEvents ModifyBTN As System.Windows.Forms.Button
    Friend WithEvents DeleteBTN As System.Windows.Forms.Button
    Friend WithEvents SaveBTN As System.Windows.Forms.Button
    Friend WithEvents PrintBTN As System.Windows.Forms.Button
    Friend WithEvents DownBTN As System.Windows.Forms.Button
    Friend WithEvents EditPNL As System.Windows.Forms.Panel
    Friend WithEvents SavePNL As System.Windows.Forms.Panel
    Friend WithEvents PrintPNL As System.Windows.Forms.Panel
    Friend WithEvents StepPNL As System.Windows.Forms.Panel
    Friend WithEvents PrintViewBTN As System.Windows.Forms.MenuItem
    Friend WithEvents SearchPNL As System.Windows.Forms.Panel
    Friend WithEvents SaveToFileBTN As System.Windows.Forms.MenuItem
    Friend WithEvents CancelSearchBTN As System.Windows.Forms.Button
    Friend WithEvents CloseBTN As System.Windows.Forms.Button
    Friend WithEvents ClosePNL As System.Windows.Forms.Panel
    Friend WithEvents InsertBTN As System.Windows.Forms.Button
    Friend WithEvents EscapeBTN As System.Windows.Forms.Button
    Friend WithEvents SeekBTN As System.Windows.Forms.Button
    Friend WithEvents CancelSaveBTN As System.Windows.Forms.Button
    Friend WithEvents PrintMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents PrintToPrinterBTN As System.Windows.Forms.MenuItem
    Friend WithEvents AddNewBTN As System.Windows.Forms.Button
    Friend WithEvents SearchBTN As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.TopBTN = New System.Windows.Forms.Button
        Me.UpBTN = New System.Windows.Forms.Button
        Me.DownBTN = New System.Windows.Forms.Button
        Me.BottomBTN = New System.Windows.Forms.Button
        Me.AddNewBTN = New System.Windows.Forms.Button
        Me.ModifyBTN = New System.Windows.Forms.Button
        Me.DeleteBTN = New System.Windows.Forms.Button
        Me.SaveBTN = New System.Windows.Forms.Button
        Me.CancelSaveBTN = New System.Windows.Forms.Button
        Me.StepPNL = New System.Windows.Forms.Panel
        Me.EditPNL = New System.Windows.Forms.Panel
        Me.SavePNL = New System.Windows.Forms.Panel
        Me.PrintPNL = New System.Windows.Forms.Panel
        Me.PrintBTN = New System.Windows.Forms.Button
        Me.SearchPNL = New System.Windows.Forms.Panel
        Me.SearchBTN = New System.Windows.Forms.Button
        Me.SeekBTN = New System.Windows.Forms.Button
        Me.CancelSearchBTN = New System.Windows.Forms.Button
        Me.ClosePNL = New System.Windows.Forms.Panel
        Me.CloseBTN = New System.Windows.Forms.Button
        Me.EscapeBTN = New System.Windows.Forms.Button
        Me.InsertBTN = New System.Windows.Forms.Button
        Me.PrintMenu = New System.Windows.Forms.ContextMenu
        Me.PrintViewBTN = New System.Windows.Forms.MenuItem
        Me.PrintToPrinterBTN = New System.Windows.Forms.MenuItem
        Me.SaveToFileBTN = New System.Windows.Forms.MenuItem
        Me.StepPNL.SuspendLayout()
        Me.EditPNL.SuspendLayout()
        Me.SavePNL.SuspendLayout()
        Me.PrintPNL.SuspendLayout()
        Me.SearchPNL.SuspendLayout()
        Me.ClosePNL.SuspendLayout()
        Me.SuspendLayout()
        '
        'TopBTN
        '
        Me.TopBTN.Location = New System.Drawing.Point(0, 0)
        Me.TopBTN.Name = "TopBTN"
        Me.TopBTN.Size = New System.Drawing.Size(96, 24)
        Me.TopBTN.TabIndex = 0
        Me.TopBTN.Text = "//\\"
        '
        'UpBTN
        '
        Me.UpBTN.Location = New System.Drawing.Point(0, 24)
        Me.UpBTN.Name = "UpBTN"
        Me.UpBTN.Size = New System.Drawing.Size(96, 24)
        Me.UpBTN.TabIndex = 1
        Me.UpBTN.Text = "/\"
        '
        'DownBTN
        '
        Me.DownBTN.Location = New System.Drawing.Point(0, 48)
        Me.DownBTN.Name = "DownBTN"
        Me.DownBTN.Size = New System.Drawing.Size(96, 24)
        Me.DownBTN.TabIndex = 2
        Me.DownBTN.Text = "\/"
        '
        'BottomBTN
        '
        Me.BottomBTN.Location = New System.Drawing.Point(0, 72)
        Me.BottomBTN.Name = "BottomBTN"
        Me.BottomBTN.Size = New System.Drawing.Size(96, 24)
        Me.BottomBTN.TabIndex = 3
        Me.BottomBTN.Text = "\\//"
        '
        'AddNewBTN
        '
        Me.AddNewBTN.Location = New System.Drawing.Point(0, 0)
        Me.AddNewBTN.Name = "AddNewBTN"
        Me.AddNewBTN.Size = New System.Drawing.Size(96, 24)
        Me.AddNewBTN.TabIndex = 4
        Me.AddNewBTN.Text = "&Felvitel"
        '
        'ModifyBTN
        '
        Me.ModifyBTN.Location = New System.Drawing.Point(0, 24)
        Me.ModifyBTN.Name = "ModifyBTN"
        Me.ModifyBTN.Size = New System.Drawing.Size(96, 24)
        Me.ModifyBTN.TabIndex = 5
        Me.ModifyBTN.Text = "&Módosítás"
        '
        'DeleteBTN
        '
        Me.DeleteBTN.Location = New System.Drawing.Point(0, 48)
        Me.DeleteBTN.Name = "DeleteBTN"
        Me.DeleteBTN.Size = New System.Drawing.Size(96, 24)
        Me.DeleteBTN.TabIndex = 6
        Me.DeleteBTN.Text = "&Törlés"
        '
        'SaveBTN
        '
        Me.SaveBTN.Location = New System.Drawing.Point(0, 0)
        Me.SaveBTN.Name = "SaveBTN"
        Me.SaveBTN.Size = New System.Drawing.Size(96, 24)
        Me.SaveBTN.TabIndex = 7
        Me.SaveBTN.Text = "Men&tés"
        '
        'CancelSaveBTN
        '
        Me.CancelSaveBTN.Location = New System.Drawing.Point(0, 24)
        Me.CancelSaveBTN.Name = "CancelSaveBTN"
        Me.CancelSaveBTN.Size = New System.Drawing.Size(96, 24)
        Me.CancelSaveBTN.TabIndex = 8
        Me.CancelSaveBTN.Text = "Még&se"
        '
        'StepPNL
        '
        Me.StepPNL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.StepPNL.Controls.Add(Me.DownBTN)
        Me.StepPNL.Controls.Add(Me.BottomBTN)
        Me.StepPNL.Controls.Add(Me.TopBTN)
        Me.StepPNL.Controls.Add(Me.UpBTN)
        Me.StepPNL.Location = New System.Drawing.Point(11, 16)
        Me.StepPNL.Name = "StepPNL"
        Me.StepPNL.Size = New System.Drawing.Size(100, 100)
        Me.StepPNL.TabIndex = 9
        '
        'EditPNL
        '
        Me.EditPNL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.EditPNL.Controls.Add(Me.AddNewBTN)
        Me.EditPNL.Controls.Add(Me.ModifyBTN)
        Me.EditPNL.Controls.Add(Me.DeleteBTN)
        Me.EditPNL.Location = New System.Drawing.Point(11, 128)
        Me.EditPNL.Name = "EditPNL"
        Me.EditPNL.Size = New System.Drawing.Size(100, 76)
        Me.EditPNL.TabIndex = 10
        '
        'SavePNL
        '
        Me.SavePNL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SavePNL.Controls.Add(Me.CancelSaveBTN)
        Me.SavePNL.Controls.Add(Me.SaveBTN)
        Me.SavePNL.Location = New System.Drawing.Point(11, 140)
        Me.SavePNL.Name = "SavePNL"
        Me.SavePNL.Size = New System.Drawing.Size(100, 52)
        Me.SavePNL.TabIndex = 11
        Me.SavePNL.Visible = False
        '
        'PrintPNL
        '
        Me.PrintPNL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PrintPNL.Controls.Add(Me.PrintBTN)
        Me.PrintPNL.Location = New System.Drawing.Point(11, 248)
        Me.PrintPNL.Name = "PrintPNL"
        Me.PrintPNL.Size = New System.Drawing.Size(100, 28)
        Me.PrintPNL.TabIndex = 14
        '
        'PrintBTN
        '
        Me.PrintBTN.Location = New System.Drawing.Point(0, 0)
        Me.PrintBTN.Name = "PrintBTN"
        Me.PrintBTN.Size = New System.Drawing.Size(96, 24)
        Me.PrintBTN.TabIndex = 8
        Me.PrintBTN.Text = "&Nyomtatás"
        '
        'SearchPNL
        '
        Me.SearchPNL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SearchPNL.Controls.Add(Me.SearchBTN)
        Me.SearchPNL.Controls.Add(Me.SeekBTN)
        Me.SearchPNL.Controls.Add(Me.CancelSearchBTN)
        Me.SearchPNL.Location = New System.Drawing.Point(11, 216)
        Me.SearchPNL.Name = "SearchPNL"
        Me.SearchPNL.Size = New System.Drawing.Size(100, 28)
        Me.SearchPNL.TabIndex = 15
        '
        'SearchBTN
        '
        Me.SearchBTN.Location = New System.Drawing.Point(0, 0)
        Me.SearchBTN.Name = "SearchBTN"
        Me.SearchBTN.Size = New System.Drawing.Size(96, 24)
        Me.SearchBTN.TabIndex = 7
        Me.SearchBTN.Text = "&Keresés"
        '
        'SeekBTN
        '
        Me.SeekBTN.Location = New System.Drawing.Point(0, 0)
        Me.SeekBTN.Name = "SeekBTN"
        Me.SeekBTN.Size = New System.Drawing.Size(48, 24)
        Me.SeekBTN.TabIndex = 8
        Me.SeekBTN.Text = "&OK"
        Me.SeekBTN.Visible = False
        '
        'CancelSearchBTN
        '
        Me.CancelSearchBTN.Location = New System.Drawing.Point(48, 0)
        Me.CancelSearchBTN.Name = "CancelSearchBTN"
        Me.CancelSearchBTN.Size = New System.Drawing.Size(48, 24)
        Me.CancelSearchBTN.TabIndex = 9
        Me.CancelSearchBTN.Text = "Még&se"
        Me.CancelSearchBTN.Visible = False
        '
        'ClosePNL
        '
        Me.ClosePNL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ClosePNL.Controls.Add(Me.CloseBTN)
        Me.ClosePNL.Controls.Add(Me.EscapeBTN)
        Me.ClosePNL.Controls.Add(Me.InsertBTN)
        Me.ClosePNL.Location = New System.Drawing.Point(11, 280)
        Me.ClosePNL.Name = "ClosePNL"
        Me.ClosePNL.Size = New System.Drawing.Size(100, 28)
        Me.ClosePNL.TabIndex = 17
        '
        'CloseBTN
        '
        Me.CloseBTN.Location = New System.Drawing.Point(0, 0)
        Me.CloseBTN.Name = "CloseBTN"
        Me.CloseBTN.Size = New System.Drawing.Size(96, 24)
        Me.CloseBTN.TabIndex = 7
        Me.CloseBTN.Text = "&Bezár"
        '
        'EscapeBTN
        '
        Me.EscapeBTN.Location = New System.Drawing.Point(48, 0)
        Me.EscapeBTN.Name = "EscapeBTN"
        Me.EscapeBTN.Size = New System.Drawing.Size(48, 24)
        Me.EscapeBTN.TabIndex = 9
        Me.EscapeBTN.Text = "Mégs&e"
        Me.EscapeBTN.Visible = False
        '
        'InsertBTN
        '
        Me.InsertBTN.Location = New System.Drawing.Point(0, 0)
        Me.InsertBTN.Name = "InsertBTN"
        Me.InsertBTN.Size = New System.Drawing.Size(48, 24)
        Me.InsertBTN.TabIndex = 8
        Me.InsertBTN.Text = "O&K"
        Me.InsertBTN.Visible = False
        '
        'PrintMenu
        '
        Me.PrintMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.PrintViewBTN, Me.PrintToPrinterBTN, Me.SaveToFileBTN})
        '
        'PrintViewBTN
        '
        Me.PrintViewBTN.Index = 0
        Me.PrintViewBTN.Text = "Nyomtatási kép"
        '
        'PrintToPrinterBTN
        '
        Me.PrintToPrinterBTN.Index = 1
        Me.PrintToPrinterBTN.Text = "Nyomtatás"
        '
        'SaveToFileBTN
        '
        Me.SaveToFileBTN.Index = 2
        Me.SaveToFileBTN.Text = "Mentés"
        '
        'Navigator
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(120, 320)
        Me.ControlBox = False
        Me.Controls.Add(Me.ClosePNL)
        Me.Controls.Add(Me.SearchPNL)
        Me.Controls.Add(Me.PrintPNL)
        Me.Controls.Add(Me.StepPNL)
        Me.Controls.Add(Me.EditPNL)
        Me.Controls.Add(Me.SavePNL)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(884, 3)
        Me.MaximumSize = New System.Drawing.Size(126, 352)
        Me.Name = "Navigator"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = " Navigátor"
        Me.StepPNL.ResumeLayout(False)
        Me.EditPNL.ResumeLayout(False)
        Me.SavePNL.ResumeLayout(False)
        Me.PrintPNL.ResumeLayout(False)
        Me.SearchPNL.ResumeLayout(False)
        Me.ClosePNL.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
