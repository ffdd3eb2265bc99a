' Immutable holder for a postal address: the constructor takes all five values at once and each
' read-only property hands one back unchanged, so a new Address must be built to change any part.
' Fields start empty or zero, but the constructor always overwrites them, with Nothing too if
' Nothing is passed.
Namespace Avail
Public Class Address

    '
    ' Responsibility:
    '   - address kapcsolódó informácók letárolása
    '
    ' Return: Nothing
    '

    Private _PostCode As String = ""
    Private _City As String = ""
    Private _Address As String = ""
    Private _Country As Integer = 0
    Private _Contact As String = ""

    Public Sub New(ByVal PostCode As String, ByVal City As String, ByVal Address As String, ByVal Country As Integer, ByVal Contact As String)
        _PostCode = PostCode
        _City = City
        _Address = Address
        _Country = Country
        _Contact = Contact
    End Sub

    Public ReadOnly Property PostCode() As String
        Get
            Return _PostCode
        End Get
    End Property

    Public ReadOnly Property City() As String
        Get
            Return _City
        End Get
    End Property

    Public ReadOnly Property Address() As String
        Get
            Return _Address
        End Get
    End Property

    Public ReadOnly Property Country() As Integer
        Get
            Return _Country
        End Get
    End Property

    Public ReadOnly Property Contact() As String
        Get
            Return _Contact
        End Get
    End Property

End Class
End Namespace
