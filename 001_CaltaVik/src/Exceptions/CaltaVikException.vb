' Application exception with extra read-only slots for an original exception, a user message, an
' email and a form name, all returned as Object. The only constructor sets just the message, so
' these stay Nothing unless a derived class fills the protected fields.
Namespace Exceptions
Public Class CaltaVikException : Inherits ApplicationException
    Protected _myex As Exception
    Protected _usermsg As String
    Protected _email As String
    Protected _form As String

    Public ReadOnly Property OrigEx() As Object
        Get
            Return _myex
        End Get
    End Property

    Public ReadOnly Property UserMessage() As Object
        Get
            Return _usermsg
        End Get
    End Property

    Public ReadOnly Property Email() As Object
        Get
            Return _email
        End Get
    End Property

    Public ReadOnly Property AffectedForm() As Object
        Get
            Return _form
        End Get
    End Property


    Public Sub New(ByVal msg As String)
        MyBase.New(msg)
    End Sub
End Class
End Namespace
