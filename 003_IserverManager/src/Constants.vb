''' <summary>
''' Constantes da Aplicação.
''' </summary>
Public Class Constants

    Public Const SN_SERVICESETTINGS = "serviceSettings"
    Public Const SN_SERVICESETTINGSSECTION = "serviceSettingsSection"

    ''' <summary>
    ''' Private constructor keeps this constants-only class from being instantiated.
    ''' </summary>
    Private Sub New()

    End Sub


End Class
