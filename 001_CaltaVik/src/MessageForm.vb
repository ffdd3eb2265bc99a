''' <summary>
''' Shows a message dialog whose label, detail text and close and detail button visibility are
''' passed straight through to its controls by the properties. The form starts collapsed at
''' MIN_SIZE, and each detail button click switches between the collapsed and expanded heights,
''' revealing or hiding the detail area.
''' </summary>
Public Class MessageForm

    ''' <summary>
    ''' The height is set after InitializeComponent so that it overrides the designer height and the
    ''' form always opens collapsed.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        Me.Height = MIN_SIZE
    End Sub

    ' MAX Méretre, nagyra növelve
    Private Const MAX_SIZE As Integer = 280

    ' MIN Méretre, lekicsinyítve
    Private Const MIN_SIZE As Integer = 135

    Public Property Message() As String
        Get
            Return Me.lblMessage.Text
        End Get
        Set(ByVal value As String)
            Me.lblMessage.Text = value
        End Set
    End Property

    Public Property CloseButtonVisible()
        Get
            Return Me.btnClose.Visible
        End Get
        Set(ByVal value)
            ' The property has no declared type, so the value is converted with CType; a value
            ' that cannot convert to Boolean throws.
            Me.btnClose.Visible = CType(value, Boolean)
        End Set
    End Property

    Public Property DetailButtonVisible() As Boolean
        Get
            Return Me.btnDetail.Visible
        End Get
        Set(ByVal Value As Boolean)
            Me.btnDetail.Visible = Value
        End Set
    End Property

    Public Property DetailText() As String
        Get
            Return Me.txtDetail.Text
        End Get
        Set(ByVal Value As String)
            Me.txtDetail.Text = Value
        End Set
    End Property

    Private Sub DetailButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDetail.Click

        ' Any height other than exactly MAX_SIZE expands, including one the user resized by hand;
        ' only a height of exactly 280 collapses back to 135.
        If Not Me.Height.Equals(MAX_SIZE) Then
            Me.Height = MAX_SIZE
            ' Image index 1 marks the expanded state and 0 marks the collapsed one.
            Me.btnDetail.ImageIndex = 1
        Else
            Me.Height = MIN_SIZE
            Me.btnDetail.ImageIndex = 0
        End If

    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
