' Exception with no message or data, carrying only its type.
Namespace Exceptions
Public Class ContinueForException
    Inherits System.ApplicationException

    Public Sub New()
    End Sub

End Class
End Namespace
