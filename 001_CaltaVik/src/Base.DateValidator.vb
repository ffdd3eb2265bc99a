''' <summary>
''' Checks an optional date against SQLDATETIME_MINVALUE and SQLDATETIME_MAXVALUE, both parsed on
''' each call and both inclusive; DBNull always passes. When an ErrorProvider is given, a failing
''' date shows MSG_INVALID_DATE on the control and a passing one clears the error. The two-argument
''' overload only returns the result.
''' </summary>
Public Class DateValidator

#Region "Const."
    Private Const MSG_INVALID_DATE As String = "Érvénytelen dátum!"
    Private Const SQLDATETIME_MINVALUE As String = "1753/01/02"
    Private Const SQLDATETIME_MAXVALUE As String = "9999/12/31"
#End Region

#Region "Validate."
    Public Shared Function IsDateValid(ByVal _control As System.Windows.Forms.Control, ByVal _date As Object, ByVal _errorprovider As System.Windows.Forms.ErrorProvider) As Boolean
        Dim _result As Boolean = True
        If Not IsDBNull(_date) AndAlso _
           (_date < DateTime.Parse(SQLDATETIME_MINVALUE) Or _
               _date > DateTime.Parse(SQLDATETIME_MAXVALUE)) Then
            If _errorprovider IsNot Nothing Then
                _errorprovider.SetError(_control, MSG_INVALID_DATE)
            End If
            _result = False
        Else
            If _errorprovider IsNot Nothing Then
                _errorprovider.SetError(_control, String.Empty)
            End If
        End If
        Return _result
    End Function

    Public Shared Function IsDateValid(ByVal _control As System.Windows.Forms.Control, ByVal _date As Object) As Boolean
        Return IsDateValid(_control, _date, Nothing)
    End Function
#End Region

End Class
