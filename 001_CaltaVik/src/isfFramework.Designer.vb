<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class isfFramework
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LinkPartnerOldal As System.Windows.Forms.LinkLabel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BezarBTN As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents VersionsRTB As System.Windows.Forms.RichTextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.LinkPartnerOldal = New System.Windows.Forms.LinkLabel
        Me.Label1 = New System.Windows.Forms.Label
        Me.BezarBTN = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.VersionsRTB = New System.Windows.Forms.RichTextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.LinkPartnerOldal)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Location = New System.Drawing.Point(13, 8)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(430, 145)
        Me.Panel2.TabIndex = 33
        Me.Panel2.Visible = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 104)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(405, 27)
        Me.Label2.TabIndex = 38
        Me.Label2.Text = "A bejelentkezést követően a partneroldalon megtalálható a frissítés feltöltését be" & _
            "mutató kisfilm."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkPartnerOldal
        '
        Me.LinkPartnerOldal.Location = New System.Drawing.Point(8, 80)
        Me.LinkPartnerOldal.Name = "LinkPartnerOldal"
        Me.LinkPartnerOldal.Size = New System.Drawing.Size(232, 23)
        Me.LinkPartnerOldal.TabIndex = 37
        Me.LinkPartnerOldal.TabStop = True
        Me.LinkPartnerOldal.Text = "http://www.vendor.example/partneroldal/"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(408, 30)
        Me.Label1.TabIndex = 36
        Me.Label1.Text = "Október 1-ig végre kell hajtani a .NET program frissítését! Kattintson a következő" & _
            " linkre:  "
        '
        'BezarBTN
        '
        Me.BezarBTN.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BezarBTN.Location = New System.Drawing.Point(334, 176)
        Me.BezarBTN.Name = "BezarBTN"
        Me.BezarBTN.Size = New System.Drawing.Size(104, 23)
        Me.BezarBTN.TabIndex = 37
        Me.BezarBTN.Text = "Bezár"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.LinkLabel1)
        Me.Panel1.Controls.Add(Me.VersionsRTB)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Location = New System.Drawing.Point(13, 8)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(430, 204)
        Me.Panel1.TabIndex = 38
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Location = New System.Drawing.Point(13, 168)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(381, 17)
        Me.LinkLabel1.TabIndex = 34
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "A .Net 2.0 telepítő készlet letölthető innen"
        '
        'VersionsRTB
        '
        Me.VersionsRTB.BackColor = System.Drawing.SystemColors.Control
        Me.VersionsRTB.Location = New System.Drawing.Point(136, 11)
        Me.VersionsRTB.Name = "VersionsRTB"
        Me.VersionsRTB.ReadOnly = True
        Me.VersionsRTB.Size = New System.Drawing.Size(288, 133)
        Me.VersionsRTB.TabIndex = 33
        Me.VersionsRTB.Text = ""
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(13, 9)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(120, 23)
        Me.Label9.TabIndex = 32
        Me.Label9.Text = "Telepített .Net verziók:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label3.Location = New System.Drawing.Point(167, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(95, 25)
        Me.Label3.TabIndex = 39
        Me.Label3.Text = "Figyelem!"
        '
        'isfFramework
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(455, 205)
        Me.Controls.Add(Me.BezarBTN)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(461, 230)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(461, 230)
        Me.Name = "isfFramework"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ".Net Framework ellenőrzés"
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
