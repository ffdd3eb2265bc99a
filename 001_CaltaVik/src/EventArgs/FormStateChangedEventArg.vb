Namespace EventArgs
'Formállapot változással kapcsolatos EventArgs
Public Class FormStateChangedEventArg : Inherits System.EventArgs

    Public FormState As Enums.FormStates 'Az új formállapot

    ''' <summary>
    ''' Carries the new state only; the previous state is not included.
    ''' </summary>
    Public Sub New(ByVal FormState As Enums.FormStates)
        Me.FormState = FormState
    End Sub

End Class
End Namespace
