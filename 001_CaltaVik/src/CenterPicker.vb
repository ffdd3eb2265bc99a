''' <summary>
''' Wraps the designer-built CenterCLB; CheckOnClick toggles an item with one click.
''' </summary>
Public Class CenterPicker

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
