' Carries a pending insert to event handlers: the selected DataRowView and AvailGrid, plus Cancel
' and Close flags that handlers may change. UserData starts as Nothing, and the constructor does
' not set it.
Namespace EventArgs
Public Class InsertEventArg : Inherits System.EventArgs

    'DataRowView: A kiválasztott DataRowView
    'Cancel: Az insert műveletet életbelépés előtt megszakítja-e
    Public DataRowView As DataRowView
    Public Avail As AvailGrid
    Public Cancel As Boolean
    Public Close As Boolean
    Public UserData As Object = Nothing

    Public Sub New(ByVal Cancel As Boolean, ByVal DataRowView As DataRowView, ByVal Avail As AvailGrid, ByVal Close As Boolean)
        Me.DataRowView = DataRowView
        Me.Avail = Avail
        Me.Cancel = Cancel
        Me.Close = Close
    End Sub

End Class
End Namespace
