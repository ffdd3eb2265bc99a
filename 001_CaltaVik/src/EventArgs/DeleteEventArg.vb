Namespace EventArgs
Public Class DeleteEventArg : Inherits System.EventArgs

    ' Responsibilities:
    '   - törlési műveleteknel információs, interaktív üzeneteket jelenít meg.
    '   - ZOOM, Törlés csak, ha üres, vagy első soron állok esetében 
    '   false a törlés delete mindegyik adatot törli

    'Cancel: A törlés kódját élet belépés előtt meg akarjuk szakítani?
    'ConfirmMessage:	 A megjelnítendő üzenet azonosítója
    ' kérdezzen-e rá, vagy valami üzleti szabály, adatintegritás miatt delete létre nem hozható

    Public Cancel As Boolean
    Public ConfirmMessage As String
    ''' <summary>
    ''' Defaults to Delete; only the three-argument constructor changes it.
    ''' </summary>
    Public Operation As Enums.OperationTypes = Enums.OperationTypes.Delete

    Public Sub New(ByVal Cancel As Boolean, ByVal ConfirmMessage As String)
        Me.Cancel = Cancel
        Me.ConfirmMessage = ConfirmMessage
    End Sub

    ''' <summary>
    ''' Same as the two-argument overload except that Operation is taken from the caller.
    ''' </summary>
    Public Sub New(ByVal Cancel As Boolean, ByVal ConfirmMessage As String, ByVal Operation As Enums.OperationTypes)
        Me.Cancel = Cancel
        Me.ConfirmMessage = ConfirmMessage
        Me.Operation = Operation
    End Sub

End Class
End Namespace
