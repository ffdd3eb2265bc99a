''' <summary>
''' Base for models built around one reservation, holding its id, its DataSet and a language id for
''' derived classes. Text and data initialisation is handed to an IDataInitializer, active languages
''' can be loaded into a caller's table, and template text is fetched over the shared connection.
''' The shorter constructor uses language 1.
''' </summary>
Public MustInherit Class BlankModel
    Inherits AbstractModel

    Private Const SQL_LANGUAGE_SELECT As String _
    = "SELECT lang_UniId, lang_Name FROM istLanguage" _
        + " WHERE lang_SysActive=1"

    ''' <summary>
    ''' Must be assigned before InitTextAndData runs, because that method calls it without a null
    ''' check.
    ''' </summary>
    Private _dataInitializer As IDataInitializer
    Public Property DataInitializer() As IDataInitializer
        Get
            Return _dataInitializer
        End Get
        Set(ByVal Value As IDataInitializer)
            _dataInitializer = Value
        End Set
    End Property

    Private _res_TechId As Integer
    Public Property Res_TechId() As Integer
        Get
            Return _res_TechId
        End Get
        Set(ByVal Value As Integer)
            _res_TechId = Value
        End Set
    End Property

    Private _reservationDS As DataSet
    Public Property ReservationDS() As DataSet
        Get
            Return _reservationDS
        End Get
        Set(ByVal Value As DataSet)
            _reservationDS = Value
        End Set
    End Property

    'Nyelv
    Private _lang_UniId As Integer
    Public ReadOnly Property Lang_UniId() As Integer
        Get
            Return _lang_UniId
        End Get
    End Property

    Public Sub New(ByVal connection As SqlClient.SqlConnection, _
        ByVal res_TechId As Integer, _
        ByVal reservationDS As DataSet, _
        ByVal lang_UniId As Integer)

        MyBase.New(connection)
        _res_TechId = res_TechId
        _reservationDS = reservationDS
        _lang_UniId = lang_UniId
    End Sub

    Public Sub New(ByVal connection As SqlClient.SqlConnection, _
        ByVal res_TechId As Integer, _
        ByVal reservationDS As DataSet)

        ' Chains to the full constructor with language id 1.
        Me.New(connection, res_TechId, reservationDS, 1)

    End Sub

    Protected Overridable Sub InitTextAndData()
        DataInitializer.InitTextAndData()
    End Sub

    Protected Overridable Sub InitLanguageTable(ByVal languageTable As DataTable)
        ' Fill opens and closes the connection itself if it is closed, and it appends rows to the
        ' caller's table without clearing it first.
        Dim da As New SqlClient.SqlDataAdapter(SQL_LANGUAGE_SELECT, _
            Connection)

        da.Fill(languageTable)
    End Sub

    Public Overridable Function GetTemplateText(ByVal uniid As Integer) As String

        ' Passes the model's own connection, so the lookup runs against the same database as the
        ' rest of the model.
        Return TemplateTextFiller.GetTemplateText(uniid, Connection)

    End Function

End Class
