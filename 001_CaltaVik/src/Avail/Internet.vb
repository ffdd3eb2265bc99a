' Wraps a single internet contact string given to the constructor; the Address property only
' returns it and nothing can change it later.
Namespace Avail
Public Class Internet

    '
    ' Responsibility:
    '   - internet kontaktelemek tárolása
    '
    ' Return: Nothing
    '

    Private _Address As String = ""

    Public Sub New(ByVal Address As String)
        _Address = Address
    End Sub

    Public ReadOnly Property Address() As String
        Get
            Return _Address
        End Get
    End Property

End Class
End Namespace
