Option Strict On 
Option Explicit On 

Partial Public Class ViewLog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' LogText fills the window and is read-only, so log text is display-only.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

End Class
