Public Class Constants
    ''' <summary>
    ''' Hungarian text shown to the user; keep the trailing English note in step with it.
    ''' </summary>
    Public Const ERROR_INVALID_EMAIL_FORMAT As String = "Az e-mail cím formátuma nem megfelelő!" '"The email has no valid format!"
End Class
