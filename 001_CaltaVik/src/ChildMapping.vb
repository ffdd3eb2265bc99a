''' <summary>
''' Külső kulcs mapping a szülő és a gyerek üzletági objektumok között
''' </summary>
Public Class ChildMapping
    ''' <summary>
    ''' Holds only the two column names as passed; nothing here checks that they exist or are set,
    ''' so Nothing or empty strings are kept as they are.
    ''' </summary>
    Private _idName As String
    Private _foreignKeyName As String

    ''' <summary>
    ''' Szülő üzletág objektum szűrési értékét tartalmazó oszlop neve
    ''' </summary>
    Public Property IdName() As String
        Get
            Return _idName
        End Get
        Set(ByVal value As String)
            _idName = value
        End Set
    End Property

    ''' <summary>
    ''' Gyerek üzletág objektum szűrési értékét tartalmazó oszlop neve
    ''' </summary>
    Public Property ForeignKeyName() As String
        Get
            Return _foreignKeyName
        End Get
        Set(ByVal value As String)
            _foreignKeyName = value
        End Set
    End Property

    ''' <summary>
    ''' ChildMapping konstruktor
    ''' </summary>
    ''' <param name="idName">Szülő üzletág objektum szűrési értékét tartalmazó oszlop neve</param>
    ''' <param name="foreignKeyName">Gyerek üzletág objektum szűrési értékét tartalmazó oszlop neve</param>
    Public Sub New(ByVal idName As String, ByVal foreignKeyName As String)
        _idName = idName
        _foreignKeyName = foreignKeyName
    End Sub
End Class
