''' <summary>
''' Holds the parts of a free-form email and, during Init, prefills its sender and BCC addresses
''' from the active office record and optionally the active user record. Init creates the Table,
''' runs the base initialisation, then calls InitOtherEmailRec, which reuses the inherited
''' DataAdapter and Table for up to two queries in turn. ActualUserToo is read only inside that
''' step, so it has to be set before Init is called. The other address, subject, text and attachment
''' properties are plain holders filled by the caller.
''' </summary>
Public Class BlankEmail
    Inherits AbstractModel

    ''' <summary>
    ''' ISNULL turns missing values into an empty string or 0, so the Convert calls below never see
    ''' DBNull; only an active office row with the given id can match.
    ''' </summary>
    Private Const SQL_SELECT_OFFICEMAIL As String _
        = "SELECT ISNULL(office_Email, '') AS office_Email," _
        + " ISNULL(office_BCCEmail, '') AS office_BCCEmail," _
        + " ISNULL(office_BCCEmailAsSender, 0) AS office_BCCEmailAsSender" _
        + " FROM istOffice" _
        + " WHERE office_SysActive = 1" _
        + " AND office_TechId = @office_TechId "

    Private Const SQL_SELECT_USERMAIL As String _
        = "SELECT ISNULL(user_EmailAddress, '') AS user_EmailAddress" _
        + " FROM istUser" _
        + " WHERE user_SysActive = 1" _
        + " AND user_TechId = @user_TechId "

    Private _emailfrom As String = ""
    Public Property BlankEmailFrom() As String
        Get
            Return _emailfrom
        End Get
        Set(ByVal Value As String)
            _emailfrom = Value
        End Set
    End Property

    Private _emailto As String = ""
    Public Property BlankEmailTo() As String
        Get
            Return _emailto
        End Get
        Set(ByVal Value As String)
            _emailto = Value
        End Set
    End Property

    Private _emailbcc As String = ""
    Public Property BlankEmailBCC() As String
        Get
            Return _emailbcc
        End Get
        Set(ByVal Value As String)
            _emailbcc = Value
        End Set
    End Property

    Private _emailsubject As String = ""
    Public Property BlankEmailSubject() As String
        Get
            Return _emailsubject
        End Get
        Set(ByVal Value As String)
            _emailsubject = Value
        End Set
    End Property

    Private _emailtext As String = ""
    Public Property BlankEmailText() As String
        Get
            Return _emailtext
        End Get
        Set(ByVal Value As String)
            _emailtext = Value
        End Set
    End Property

    Private _emailattachmentpath As String = ""
    Public Property BlankEmailAttachmentPath() As String
        Get
            Return _emailattachmentpath
        End Get
        Set(ByVal Value As String)
            _emailattachmentpath = Value
        End Set
    End Property

    Private _office_TechId As Integer = 0

    Private _user_TechId As Integer = 0

    Private _actualusertoo As Boolean = False
    Public Property ActualUserToo() As Boolean
        Get
            Return _actualusertoo
        End Get
        Set(ByVal Value As Boolean)
            _actualusertoo = Value
        End Set
    End Property

    Public Sub New(ByVal conn As SqlClient.SqlConnection, ByVal office_TechId As Integer, ByVal user_TechId As Integer)
        MyBase.New(conn, office_TechId, 0, user_TechId)
    End Sub

    Public Overrides Sub Init()
        ' Table must exist before InitOtherEmailRec clears and fills it.
        Table = New DataTable("OfficeUser")

        MyBase.Init()

        InitOtherEmailRec()

    End Sub

    Private Sub InitOtherEmailRec()

        ' The placeholder is replaced by the integer id as text, not bound as a parameter; for
        ' example OfficeTechId 12 gives "AND office_TechId = 12".
        DataAdapter.SelectCommand.CommandText = SQL_SELECT_OFFICEMAIL.Replace("@office_TechId", _
        Convert.ToString(OfficeTechId))

        ' Fill appends to existing rows, so clearing first keeps Rows(0) the row from this query.
        Table.Clear()
        DataAdapter.Fill(Table)

        Dim embccstring As String = ""

        ' With no matching office row both the sender and the BCC start out empty.
        If Table.Rows.Count > 0 Then
            ' The BCC starts as the office address and is replaced by the office BCC address when
            ' one is set; for example office_Email "a" and office_BCCEmail "b" give BCC "b", with
            ' sender "a", or sender "b" when office_BCCEmailAsSender is 1.
            embccstring = Convert.ToString(Table.Rows(0).Item("office_Email"))

            BlankEmailFrom = Convert.ToString(Table.Rows(0).Item("office_Email"))


            If Convert.ToString(Table.Rows(0).Item("office_BCCEmail")).Length > 0 Then
                embccstring = Convert.ToString(Table.Rows(0).Item("office_BCCEmail"))
                If Convert.ToBoolean(Table.Rows(0).Item("office_BCCEmailAsSender")) Then
                    BlankEmailFrom = Convert.ToString(Table.Rows(0).Item("office_BCCEmail"))
                End If
            End If
        End If

        If ActualUserToo Then

            DataAdapter.SelectCommand.CommandText = SQL_SELECT_USERMAIL.Replace("@user_TechId", _
        Convert.ToString(UserTechId))

            Table.Clear()
            DataAdapter.Fill(Table)

            If Table.Rows.Count > 0 Then

                ' The separator is added only after an existing address, so there is no leading
                ' semicolon; "b" plus user address "u" gives "b;u", while an empty user address
                ' leaves "b;".
                If embccstring.Length > 0 Then
                    embccstring += ";"
                End If

                embccstring += Convert.ToString(Table.Rows(0).Item("user_EmailAddress"))

            End If
        End If
        ' BlankEmailBCC is always overwritten here, even with an empty string.
        BlankEmailBCC = embccstring
    End Sub

End Class
