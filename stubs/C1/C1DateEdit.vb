' Stand-in for the ComponentOne C1.Win.C1Input library, written from its callers in this repository:
' only C1DateEdit and FormatTypeEnum as they are used. C1DateEdit is a DateTimePicker whose Value
' may also be null (DBNull), shown empty; with EmptyAsNull the Delete key empties it.
Namespace C1.Win.C1Input

    Public Enum FormatTypeEnum
        DefaultFormat
        ShortDate
        LongDate
        LongTime
    End Enum

    Public Class C1DateEdit
        Inherits DateTimePicker

        Private _formatType As FormatTypeEnum
        Private _isNull As Boolean
        Private _settingNull As Boolean

        Public Property EmptyAsNull As Boolean

        Public Property FormatType() As FormatTypeEnum
            Get
                Return _formatType
            End Get
            Set(ByVal value As FormatTypeEnum)
                _formatType = value
                ApplyFormat()
            End Set
        End Property

        ''' <summary>A date, or DBNull.Value when empty. Setting Nothing or DBNull empties the editor.</summary>
        Public Shadows Property Value() As Object
            Get
                If _isNull Then Return DBNull.Value
                Return MyBase.Value
            End Get
            Set(ByVal value As Object)
                If value Is Nothing OrElse IsDBNull(value) Then
                    If _isNull Then Return
                    _isNull = True
                    ApplyFormat()
                    _settingNull = True
                    OnValueChanged(System.EventArgs.Empty)
                    _settingNull = False
                ElseIf _isNull OrElse MyBase.Value <> CDate(value) Then
                    _isNull = False
                    ApplyFormat()
                    If MyBase.Value = CDate(value) Then OnValueChanged(System.EventArgs.Empty) Else MyBase.Value = CDate(value)
                End If
            End Set
        End Property

        Protected Overrides Sub OnValueChanged(ByVal eventargs As System.EventArgs)
            ' A date picked by the user fills an empty editor.
            If _isNull AndAlso Not _settingNull Then
                _isNull = False
                ApplyFormat()
            End If
            MyBase.OnValueChanged(eventargs)
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            If EmptyAsNull AndAlso (e.KeyCode = Keys.Delete OrElse e.KeyCode = Keys.Back) Then
                Value = DBNull.Value
                e.Handled = True
            End If
            MyBase.OnKeyDown(e)
        End Sub

        Private Sub ApplyFormat()
            If _isNull Then
                Format = DateTimePickerFormat.Custom
                CustomFormat = " "
                Return
            End If
            Select Case _formatType
                Case FormatTypeEnum.LongDate : Format = DateTimePickerFormat.Long
                Case FormatTypeEnum.LongTime : Format = DateTimePickerFormat.Time
                Case Else : Format = DateTimePickerFormat.Short
            End Select
        End Sub
    End Class

End Namespace
