' Passes a navigator button and a Cancel flag to print or export handlers. The button is
' read-only, while PreviousExportFile starts as Nothing and can be set so an ExportFileInfo
' travels with the event.
Namespace EventArgs
Public Class PrintEventArg : Inherits System.EventArgs

    ' Az bizonyos fájlok, riportok dinamikus exportálásához szükséges objektum

    Public Cancel As Boolean
    Private _NavigatorBTN As Enums.NavigatorButtons
    Private _exportfile As ExportFileInfo = Nothing

    Public ReadOnly Property NavigatorBTN() As Enums.NavigatorButtons
        Get
            Return _NavigatorBTN
        End Get
    End Property

    Public Property PreviousExportFile() As ExportFileInfo
        Get
            Return _exportfile
        End Get
        Set(ByVal Value As ExportFileInfo)
            _exportfile = Value
        End Set
    End Property

    Public Sub New(ByVal Cancel As Boolean, ByVal NavigatorBTN As Enums.NavigatorButtons)
        Me.Cancel = Cancel
        Me._NavigatorBTN = NavigatorBTN
        Me.PreviousExportFile = Nothing
    End Sub

End Class
End Namespace
