Public Class SenderInvocationException
    Inherits Exception

    Public Sub New(ByVal msg As String)
        MyBase.New(msg)
    End Sub

End Class

''' <summary>
''' The message names the empty center columns.
''' </summary>
Public Class EmptyDataException
    Inherits Exception

    Private Const MSG_EMPTY_DATA As String = "Insurance sending data in center is empty: @data"

    Public Sub New(ByVal data As String)
        MyBase.New(MSG_EMPTY_DATA.Replace("@data", data))
    End Sub

End Class

''' <summary>
''' Thrown when Load runs again on a day that already has a run.
''' </summary>
Public Class DeliveryDeniedException
    Inherits Exception

    Public Sub New(ByVal msg As String)
        MyBase.New(msg)
    End Sub

End Class
