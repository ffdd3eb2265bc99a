''' <summary>
''' Holds one message in three languages, fixed at construction and read through the Hungarian,
''' German and English properties. As a Structure it also has an implicit parameterless form, which
''' leaves all three texts Nothing.
''' </summary>
Public Structure Message

    '
    ' Responsibility:
    '   - Hibák könyvtárkezelő metachasse - egy metacache elemét egy struktúra írja le
    '
    ' Return: Nothing
    '

    Private _MessageHUN, _MessageGER, _MessageENG As String

    Public Sub New(ByVal MessageHUN As String, ByVal MessageGER As String, ByVal MessageENG As String)
        _MessageHUN = MessageHUN
        _MessageGER = MessageGER
        _MessageENG = MessageENG
    End Sub

    Public ReadOnly Property Hungarian() As String
        Get
            Return _MessageHUN
        End Get
    End Property

    Public ReadOnly Property German() As String
        Get
            Return _MessageGER
        End Get
    End Property

    Public ReadOnly Property English() As String
        Get
            Return _MessageENG
        End Get
    End Property

End Structure
