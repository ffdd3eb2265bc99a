''' <summary>
''' Holds one service's name, log and source as three strings that are set once by the constructor
''' and then only read. ToString joins them with ", ", so ("Svc", "Application", "Src") gives "Svc,
''' Application, Src". A Nothing value shows as an empty piece in that text.
''' </summary>
Public Class ServiceSettings

#Region " Members "

    Private m_ServiceName As String
    Private m_Log As String
    Private m_Source As String

#End Region

#Region " Public Properties "

    Public ReadOnly Property ServiceName() As String
        Get
            Return m_ServiceName
        End Get
    End Property

    Public ReadOnly Property Log() As String
        Get
            Return m_Log
        End Get
    End Property

    Public ReadOnly Property Source() As String
        Get
            Return m_Source
        End Get
    End Property

#End Region

#Region " Public Constructors "

    Public Sub New(ByVal serviceName As String, ByVal log As String, ByVal source As String)
        m_ServiceName = serviceName
        m_Log = log
        m_Source = source
    End Sub

#End Region

    Public Overrides Function ToString() As String
        Return ServiceName & ", " & Log & ", " & Source
    End Function
End Class
