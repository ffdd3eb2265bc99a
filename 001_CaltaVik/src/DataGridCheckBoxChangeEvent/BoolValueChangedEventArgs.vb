' Event data that carries a grid cell position as row and column, together with a Boolean value;
' all three parts can still be changed after construction.
Namespace DataGridCheckBoxChangeEvent
    Public Class BoolValueChangedEventArgs

        Inherits System.EventArgs

        Private _column As Integer
        Private _row As Integer
        Private _value As Boolean

        ''' <summary>
        ''' Arguments come in the order row, column, value, so the column is the second argument
        ''' even though its field is declared first.
        ''' </summary>
        Public Sub New(ByVal row As Integer, ByVal col As Integer, ByVal val As Boolean)
            _row = row
            _column = col
            _value = val
        End Sub

        Public Property Column() As Integer
            Get
                Return _column
            End Get
            Set(ByVal Value As Integer)
                _column = Value
            End Set
        End Property
        Public Property Row() As Integer
            Get
                Return _row
            End Get
            Set(ByVal Value As Integer)
                _row = Value
            End Set
        End Property
        Public Property BoolValue() As Boolean
            Get
                Return _value
            End Get
            Set(ByVal Value As Boolean)
                _value = Value
            End Set
        End Property
    End Class

End Namespace
