' Keeps a phone or fax number as two separate strings, prefix and number, set once by the
' constructor and exposed read-only; they are never joined or checked here.
Namespace Avail
Public Class Phone

    '
    ' Responsibility:
    '   - telefon/fax kapcsolódó informácók letárolása
    '
    ' Return: Nothing
    '

    Private _PreFix As String = ""
    Private _Number As String = ""

    Public Sub New(ByVal PreFix As String, ByVal Number As String)
        _PreFix = PreFix
        _Number = Number
    End Sub

    Public ReadOnly Property Prefix() As String
        Get
            Return _PreFix
        End Get
    End Property

    Public ReadOnly Property Number() As String
        Get
            Return _Number
        End Get
    End Property

End Class
End Namespace
