Imports System.ComponentModel

''' <summary>
''' User control that scrolls text upward in Panel, one Label per line, moving each label one pixel
''' per timer tick.
''' </summary>
Public Class ScrollText

    Private _Text As String
    Private _AutoSize As Boolean

    Private TextToScroll(1) As Lines

    Private Structure Lines
        Public Label As Label
        Public PosInArray As Byte
    End Structure
    ''' <summary>
    ''' Evaluated at field initialisation, before InitializeComponent sets the size, and Resize
    ''' recomputes it. A height of 208 gives 208/15+2 = 15.87, rounded to 16. Heights above about
    ''' 3800 overflow Byte.
    ''' </summary>
    Private MaxLines As Byte = CByte((Me.Height / 15) + 2)
    Private _Delay As Integer = 20

    'declare property defaults:
    Private _BorderStyle As System.Windows.Forms.BorderStyle = BorderStyle.None
    Private _TextAlign As System.Drawing.ContentAlignment = ContentAlignment.MiddleCenter
    Private _OffSet As Integer = 5


    Private Enum Pos
        X
        Y
    End Enum

    Dim FontSize As Integer = 15

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Protected Sub ScrollingText_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Panel.Dock = DockStyle.Fill
        ' Uses the default credits only when no text was set through SetText before the control loads.
        If String.IsNullOrEmpty(_Text) Then
        _Text = "Közreműködtek:" & vbCr & vbCr & _
                "Minta Péter" & vbCr & _
                "Példa Katalin" & vbCr & _
                "Teszt Gábor" & vbCr & _
                "Próba Éva" & vbCr & _
                "Alfa Bence" & vbCr & _
                "Béta Judit" & vbCr & _
                "Gamma Csaba" & vbCr & _
                "Delta Nóra" & vbCr & _
                "Epszilon Tamás" & vbCr & _
                "Zéta Réka" & vbCr & _
                "Éta Dániel"
        End If

        Loadtext()
        tmrScroll.Interval = _Delay
        tmrScroll.Enabled = True
    End Sub

    Private Sub Loadtext()
        Dim LineCount As Byte
        Dim Labels As Label
        Dim i As Byte
        ' UBound is the line count minus one, and the loop runs 0 To LineCount, so LineCount+1
        ' labels are made. The credits split into 13 lines with UBound 12, which gives 13 labels.
        If MaxLines > UBound(_Text.Split(vbCr)) Then
            LineCount = UBound(_Text.Split(vbCr)) 'If the text to scroll has fewer lines than MaxLines then use the number of lines.
        Else
            LineCount = MaxLines
        End If

        ReDim TextToScroll(LineCount)
        For i = 0 To LineCount
            Labels = New Label 'Label holding a line of the Scrolling Text
            'Specify the default proerties of the Labels that are used to scroll
            Labels.Location = New Point(0, Me.Panel.Height + (i * 15))
            Labels.Size = New Size(Me.Panel.Width, 15)
            Labels.TextAlign = ContentAlignment.MiddleCenter
            Labels.ForeColor = System.Drawing.Color.Black
            Labels.Tag = i
            Labels.TextAlign = _TextAlign

            'Add mouse events so that when they pass over the scollings text the text stops
            AddHandler Labels.MouseEnter, AddressOf Panel_MouseEnter
            AddHandler Labels.MouseLeave, AddressOf Panel_MouseLeave

            Me.Panel.Controls.Add(Labels)

            TextToScroll(i) = New Lines 'Create a new Structure to hold the properties of the Labels
            TextToScroll(i).Label = Labels 'Add the Labels into the structure
            TextToScroll(i).PosInArray = i
        Next
        FixFontSize()
    End Sub

    Private Sub ScrollText_FontChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.FontChanged
        FixFontSize()
    End Sub

    Private Sub FixFontSize()
        ' Both branches give 1, so label height is always Font.Height.
        Dim Multiplier As Byte = 0
        Select Case Me.Font.Size
            Case 12 To 15
                Multiplier = 1
            Case Else
                Multiplier = 1
        End Select
        Dim i As Byte
        ' FontChanged can fire before Loadtext, while the two initial entries hold no Label. The
        ' Catch absorbs that NullReferenceException.
        For i = 0 To UBound(TextToScroll)
            Try
                TextToScroll(i).Label.Height = Me.Font.Height * Multiplier 'Height must be equal or greater than the font height
                TextToScroll(i).Label.Top = Me.Panel.Height + (i * (Me.Font.Height * Multiplier))
            Catch ex As Exception

            End Try
        Next
    End Sub

    <Description("Gets/Sets the text to be Scrolled Up, split lines with VbCrLf")> _
    Public Property SetText() As String
        Get
            Return _Text
        End Get
        Set(ByVal Value As String)
            _Text = Value
        End Set
    End Property

    <Description("Gets/Sets the speed of the scrolling text")> _
    Public Property SetDelay() As String
        Get
            Return _Delay
        End Get
        Set(ByVal Value As String)
            ' CInt throws on non-numeric text. The timer is re-enabled even if the mouse had
            ' paused it.
            tmrScroll.Enabled = False
            _Delay = CInt(Value)
            tmrScroll.Enabled = True
        End Set
    End Property

    <Description("Gets/Sets the Outside border of the control")> _
    Public Property BorderStyle() As BorderStyle
        Get
            Return _BorderStyle
        End Get
        Set(ByVal Value As BorderStyle)
            _BorderStyle = Value
            Me.Panel.BorderStyle = Value
        End Set
    End Property

    <Description("Determines the position of the Text within the Label")> _
    Public Property TextAlign() As System.Drawing.ContentAlignment
        Get
            Return _TextAlign
        End Get
        Set(ByVal Value As System.Drawing.ContentAlignment)
            _TextAlign = Value
        End Set
    End Property

    <Description("Determines the position of the Text within the Label")> _
    Public Property OffSet() As Integer
        Get
            Return _OffSet
        End Get
        Set(ByVal Value As Integer)
            _OffSet = Value
        End Set
    End Property

    Public Property AutosizeLabels() As Boolean
        Get
            Return _AutoSize
        End Get
        Set(ByVal Value As Boolean)
            _AutoSize = Value
        End Set
    End Property

    Public Sub scroll()
        For Each Item As Lines In TextToScroll
            If Item.Label IsNot Nothing Then
                Me.Panel.Controls.Remove(Item.Label)
                Item.Label.Dispose()
            End If
        Next
        Me.Loadtext()
        FixFontSize() 'Fix the font size incase the user changed the size of the font property while the program is running
        tmrScroll.Interval = _Delay
        tmrScroll.Enabled = True
    End Sub

    Private Sub tmrScroll_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrScroll.Tick
        Dim Count As Byte = 0
        ' Items is a copy of the structure, but Label is a reference, so the changes reach the
        ' real control.
        For Each Items As Lines In TextToScroll
            Application.DoEvents()
            ' The text is split again on every tick, so a new SetText value shows without
            ' reloading; with fewer lines than labels, the lines repeat.
            If Count > UBound(_Text.Split(vbCr)) Then
                Count = 0
            End If
            Items.Label.Text = _Text.Split(vbCr)(Count).ToString.Trim 'Get a line from the text to be scrolled
            Count += 1

            'Move the label up slightly
            If Items.Label.Top > (Items.Label.Height - 35) Then
                Items.Label.Top = Items.Label.Top - 1
            Else
                Items.Label.Top = Me.Panel.Height
            End If
            Application.DoEvents()

            Items.Label.TextAlign = _TextAlign
            Items.Label.AutoSize = _AutoSize
            Items.Label.BackColor = Me.BackColor
            Items.Label.Left = _OffSet

            'Now Enhance the colors of the Label.
            'If I scroll the text with a BackColor of black, then using this code looks like 3D
            Select Case Items.Label.Top
                Case -15 To -7
                    Items.Label.ForeColor = System.Drawing.Color.Gainsboro
                Case -6 To -3
                    Items.Label.ForeColor = System.Drawing.Color.LightGray
                Case -2 To 0
                    Items.Label.ForeColor = System.Drawing.Color.Silver
                Case 1 To 3
                    Items.Label.ForeColor = System.Drawing.Color.DarkGray
                Case 4 To 7
                    Items.Label.ForeColor = System.Drawing.Color.Gray
                Case 8 To 11
                    Items.Label.ForeColor = System.Drawing.Color.DimGray
                Case (Me.Panel.Height - 31) To Me.Panel.Height - 28
                    Items.Label.ForeColor = System.Drawing.Color.DimGray
                Case (Me.Panel.Height - 27) To Me.Panel.Height - 24
                    Items.Label.ForeColor = System.Drawing.Color.Gray
                Case (Me.Panel.Height - 23) To Me.Panel.Height - 20
                    Items.Label.ForeColor = System.Drawing.Color.DarkGray
                Case (Me.Panel.Height - 19) To Me.Panel.Height - 17
                    Items.Label.ForeColor = System.Drawing.Color.Silver
                Case (Me.Panel.Height - 16) To Me.Panel.Height - 13
                    Items.Label.ForeColor = System.Drawing.Color.LightGray
                Case (Me.Panel.Height - 12) To Me.Panel.Height
                    Items.Label.ForeColor = System.Drawing.Color.Gainsboro
                Case Else
                    Items.Label.ForeColor = Me.ForeColor
            End Select
        Next
        tmrScroll.Interval = _Delay
    End Sub

    Private Sub ScrollText_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Dim WasEnabled As Boolean = tmrScroll.Enabled
        tmrScroll.Enabled = False
        ' This only affects how many labels the next Loadtext creates; existing labels are not
        ' rebuilt.
        MaxLines = CByte((Me.Height / 15) + 2)
        tmrScroll.Enabled = WasEnabled
    End Sub

    Private Sub Panel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel.Paint

    End Sub

    Private Sub Panel_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel.MouseEnter
        tmrScroll.Enabled = False
    End Sub

    Private Sub Panel_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel.MouseLeave
        tmrScroll.Enabled = True
    End Sub
End Class
