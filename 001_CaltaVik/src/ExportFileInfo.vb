''' <summary>
''' Describes a planned export file as settable directory, file name and extension parts plus a
''' count of exports. The empty constructor sets nothing, so the strings start as Nothing and the
''' count at 0 until a caller fills them. Nothing here joins the parts into a path or updates the
''' count itself, and PrintEventArg can carry an instance as PreviousExportFile.
''' </summary>
Public Class ExportFileInfo

    '
    ' Responsibility:
    '	- a tervezett PDF export file jellemzése
    '
    ' Return: Nothing
    '

    Private _directoryname As String
    Private _filename As String
    Private _extension As String
    Private _exportedcount As Integer

    Public Sub New()


    End Sub


    Public Property DirectoryName() As String
        Get
            Return _directoryname
        End Get
        Set(ByVal Value As String)
            _directoryname = Value
        End Set
    End Property


    Public Property FileName() As String
        Get
            Return _filename
        End Get
        Set(ByVal Value As String)
            _filename = Value
        End Set
    End Property


    Public Property Extension() As String
        Get
            Return _extension
        End Get
        Set(ByVal Value As String)
            _extension = Value
        End Set
    End Property

    Public Property ExportedCount() As Integer
        Get
            Return _exportedcount
        End Get
        Set(ByVal Value As Integer)
            _exportedcount = Value
        End Set
    End Property

End Class
