Partial Public NotInheritable Class Navigator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' SavePNL starts hidden inside EditPNL's area, so showing both overlaps their buttons.
    ''' </summary>
    Public Sub New(ByVal MdiParent As Object, ByVal MultiFormHandling As Boolean)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

End Class
