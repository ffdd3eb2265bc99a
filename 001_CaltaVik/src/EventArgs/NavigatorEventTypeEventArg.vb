' Pairs a navigator event type with the button that raised it; the constructor takes the event
' type first and the button second.
Namespace EventArgs
Public Class NavigatorEventTypeEventArg : Inherits System.EventArgs
    Public NavigatorButton As Enums.NavigatorButtons
    Public NavigatorEventType As Enums.NavigatorEventTypes

    Public Sub New(ByVal NavigatorEventType As Enums.NavigatorEventTypes, ByVal NavigatorButton As Enums.NavigatorButtons)
        Me.NavigatorButton = NavigatorButton
        Me.NavigatorEventType = NavigatorEventType
    End Sub
End Class
End Namespace
