Imports System.Data.SqlClient

Namespace EventArgs
Public Class SaveEventArg : Inherits System.EventArgs

    'Cancel: Mentés előtt belép; tulajdonság, hogy megszakítsa-e a mentést.
    Public Cancel As Boolean

    'Transaction: Mentést végző tranzaciós objektumot adja át.
    ' - pl.: egy formon egy alrácson egyedi mentést lehessen végezni.
    Public Transaction As SqlTransaction

    ''' <summary>
    ''' Cancel starts at the caller's value, so the event can be raised already cancelled.
    ''' </summary>
    Public Sub New(ByVal Cancel As Boolean, ByVal Transaction As SqlTransaction)
        Me.Cancel = Cancel
        Me.Transaction = Transaction
    End Sub

End Class
End Namespace
