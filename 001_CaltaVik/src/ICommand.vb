''' <summary>
''' Defines a command run with a sender and a Hashtable of arguments, plus Boolean before and after
''' hooks.
''' </summary>
Public Interface ICommand

    Function DoCommand(ByVal Sender As Object, ByVal Args As Hashtable) As Object
    Function BeforeDoCommand(ByVal Sender As Object, ByVal Args As Hashtable) As Boolean
    Function AfterDoCommand(ByVal Sender As Object, ByVal Args As Hashtable) As Boolean

End Interface
