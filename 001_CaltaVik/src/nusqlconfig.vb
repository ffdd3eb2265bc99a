Imports System.ComponentModel

''' <summary>
''' Konfigurációs adatok kezelése osztály. A konfigurációk tárolása az XML alapú DataSet.Tables("konfigT") táblában történik.
''' </summary>
Public Class NuSQLConfig
    Private ds As DataSet  ' konfigurációs adatok tárolásának táblája

    ''' <summary>
    ''' Groups the property under a category and gives it a description for a component that reads
    ''' System.ComponentModel attributes, such as a property grid; a null column comes back as an
    ''' empty string.
    ''' </summary>
    <CategoryAttribute("AutoLogin"), DescriptionAttribute("Felhasználónév automatikus belépéshez")> _
    Public Property autologin_Login() As String
        Get
            If IsDBNull(ds.Tables("konfigT").Rows(0).Item("autologin_login")) Then
                Return ""
            Else
                Return ds.Tables("konfigT").Rows(0).Item("autologin_login")
            End If
        End Get
        Set(ByVal Value As String)
            ds.Tables("konfigT").Rows(0).Item("autologin_login") = Value
            saved = False
        End Set
    End Property

    ''' <summary>
    ''' The getter never shows the stored password: it returns one asterisk per stored character.
    ''' GetAutologinPassword gives the real value, and the setter writes whatever it is given
    ''' straight to the column and marks the object unsaved.
    ''' </summary>
    <CategoryAttribute("AutoLogin"), DescriptionAttribute("Jelszó automatikus belépéshez")> _
    Public Property autologin_Password() As String
        Get
            Dim s As String = ""
            ' For example, a stored "abc" gives Length 3, so the loop runs three times and returns
            ' "***"; an empty or null password returns "".
            For i As Integer = 1 To GetAutologinPassword.Length
                s += "*"
            Next
            Return s
        End Get
        Set(ByVal Value As String)
            ds.Tables("konfigT").Rows(0).Item("autologin_password") = Value
            saved = False
        End Set
    End Property

    ''' <summary>
    ''' Returns the unmasked auto-login password, with "" for a null column.
    ''' </summary>
    Public Function GetAutologinPassword() As String
        If IsDBNull(ds.Tables("konfigT").Rows(0).Item("autologin_password")) Then
            Return ""
        Else
            Return ds.Tables("konfigT").Rows(0).Item("autologin_password")
        End If
    End Function
    ''' <summary>
    ''' Reads office_id without a DBNull check, so it needs the column to hold a value; the
    ''' constructor supplies one through CreateNew, which sets it to 0.
    ''' </summary>
    <CategoryAttribute("Általános"), DescriptionAttribute("Az iroda azonosítója")> _
    Public Property OfficeID() As Integer
        Get
            Return ds.Tables("konfigT").Rows(0).Item("office_id")
        End Get
        Set(ByVal Value As Integer)
            ds.Tables("konfigT").Rows(0).Item("office_id") = Value
            saved = False
        End Set
    End Property

    ''' <summary>
    ''' Returns Hungarian when the column is null, otherwise converts the stored value to
    ''' Enums.Langs.
    ''' </summary>
    <CategoryAttribute("Általános"), DescriptionAttribute("Nyelv")> _
    Public Property Language() As Enums.Langs
        Get
            If IsDBNull(ds.Tables("konfigT").Rows(0).Item("client_language")) Then
                Return Enums.Langs.Hungarian
            Else
                Return ds.Tables("konfigT").Rows(0).Item("client_language")
            End If
        End Get
        Set(ByVal Value As Enums.Langs)
            ds.Tables("konfigT").Rows(0).Item("client_language") = Value
            saved = False
        End Set
    End Property

    ''' <summary>
    ''' Returns 1 when the column is null.
    ''' </summary>
    <CategoryAttribute("Általános"), DescriptionAttribute("Egyidejűleg megnyitható Formok maximális száma")> _
    Public Property MultiForm() As Integer
        Get
            If IsDBNull(ds.Tables("konfigT").Rows(0).Item("nusql_multiform")) Then
                Return 1
            Else
                Return ds.Tables("konfigT").Rows(0).Item("nusql_multiform")
            End If
        End Get
        Set(ByVal Value As Integer)
            ds.Tables("konfigT").Rows(0).Item("nusql_multiform") = Value
            saved = False
        End Set
    End Property

    <CategoryAttribute("SQL"), DescriptionAttribute("Az SQL szerver címe")> _
    Public Property SQLHostname() As String
        Get
            Return ds.Tables("konfigT").Rows(0).Item("sql_hostname")
        End Get
        Set(ByVal Value As String)
            ds.Tables("konfigT").Rows(0).Item("sql_hostname") = Value
            saved = False
        End Set
    End Property

    ''' <summary>
    ''' Returns 1433 when the column is null.
    ''' </summary>
    <CategoryAttribute("SQL"), DescriptionAttribute("Az SQL szerver portja")> _
    Public Property SQLPort() As Integer
        Get
            If Not IsDBNull(ds.Tables("konfigT").Rows(0).Item("sql_port")) Then _
                Return ds.Tables("konfigT").Rows(0).Item("sql_port") _
                Else _
                Return 1433
        End Get
        Set(ByVal Value As Integer)
            ds.Tables("konfigT").Rows(0).Item("sql_port") = Value
            saved = False
        End Set
    End Property

    <CategoryAttribute("SQL"), DescriptionAttribute("Az SQL adatbázis neve")> _
    Public Property SQLDatabase() As String
        Get
            If Not IsDBNull(ds.Tables("konfigT").Rows(0).Item("sql_database")) Then _
                Return ds.Tables("konfigT").Rows(0).Item("sql_database") _
                Else _
                Return ""
        End Get
        Set(ByVal Value As String)
            ds.Tables("konfigT").Rows(0).Item("sql_database") = Value
            saved = False
        End Set
    End Property

    <CategoryAttribute("SQL"), DescriptionAttribute("Az SQL szerver belépési neve")> _
    Public Property SQLLogin() As String
        Get
            Return ds.Tables("konfigT").Rows(0).Item("sql_login")
        End Get
        Set(ByVal Value As String)
            ds.Tables("konfigT").Rows(0).Item("sql_login") = Value
            saved = False
        End Set
    End Property

    <CategoryAttribute("SQL"), DescriptionAttribute("Az SQL szerver jelszava")> _
    Public Property SQLPassword() As String
        Get
            Dim s As String = ""
            For i As Integer = 1 To GetSQLpassword.Length
                s += "*"
            Next
            Return s
        End Get
        Set(ByVal Value As String)
            ds.Tables("konfigT").Rows(0).Item("sql_password") = Value
            saved = False
        End Set
    End Property

    ''' <summary>
    ''' Returns True when the column is null, so encryption is on unless the setting is stored as
    ''' False.
    ''' </summary>
    <CategoryAttribute("SQL"), DescriptionAttribute("Titkosított kapcsolat az SQL szerverhez.")> _
    Public Property SQLEncryption() As Boolean
        Get
            If IsDBNull(ds.Tables("konfigT").Rows(0).Item("sql_encryption")) Then
                Return True
            Else
                Return ds.Tables("konfigT").Rows(0).Item("sql_encryption")
            End If
        End Get
        Set(ByVal Value As Boolean)
            ds.Tables("konfigT").Rows(0).Item("sql_encryption") = Value
            saved = False
        End Set
    End Property

    ''' <summary>
    ''' Returns 0 when the column is null; SQLTimeOut below uses the same 0 fallback.
    ''' </summary>
    <CategoryAttribute("SQL"), DescriptionAttribute("SQL kapcsolat csomagmérete.")> _
    Public Property SQLPacketSize() As Integer
        Get
            If IsDBNull(ds.Tables("konfigT").Rows(0).Item("sql_packetsize")) Then
                Return 0
            Else
                Return ds.Tables("konfigT").Rows(0).Item("sql_packetsize")
            End If
        End Get
        Set(ByVal Value As Integer)
            ds.Tables("konfigT").Rows(0).Item("sql_packetsize") = Value
            saved = False
        End Set
    End Property

    <CategoryAttribute("SQL"), DescriptionAttribute("Időkorlát mérete.")> _
    Public Property SQLTimeOut() As Integer
        Get
            If IsDBNull(ds.Tables("konfigT").Rows(0).Item("sql_timeout")) Then
                Return 0
            Else
                Return ds.Tables("konfigT").Rows(0).Item("sql_timeout")
            End If
        End Get
        Set(ByVal Value As Integer)
            ds.Tables("konfigT").Rows(0).Item("sql_timeout") = Value
            saved = False
        End Set
    End Property

    ''' <summary>
    ''' Returns 60 when the column is null, unlike SQLTimeOut, which falls back to 0.
    ''' </summary>
    <CategoryAttribute("SQL"), DescriptionAttribute("DataAdapter időkorlát mérete.")> _
    Public Property DATimeOut() As Integer
        Get
            If IsDBNull(ds.Tables("konfigT").Rows(0).Item("da_timeout")) Then
                Return 60
            Else
                Return ds.Tables("konfigT").Rows(0).Item("da_timeout")
            End If
        End Get
        Set(ByVal Value As Integer)
            ds.Tables("konfigT").Rows(0).Item("da_timeout") = Value
            saved = False
        End Set
    End Property
    ''' <summary>
    ''' Reads the raw SQL password without a DBNull check; the constructor and CreateNew write ""
    ''' into this column so the read has a value.
    ''' </summary>
    Function GetSQLpassword() As String
        Return ds.Tables("konfigT").Rows(0).Item("sql_password")
    End Function

    <CategoryAttribute("Frissítés"), DescriptionAttribute("A frissítések eléréséhez szükséges URL.")> _
    Public Property iServer_UpdateURL() As String
        Get
            If Not IsDBNull(ds.Tables("konfigT").Rows(0).Item("iserver_UpdateURL")) Then _
                       Return ds.Tables("konfigT").Rows(0).Item("iserver_UpdateURL") _
            Else _
                Return ""
        End Get
        Set(ByVal Value As String)
            ds.Tables("konfigT").Rows(0).Item("iserver_UpdateURL") = Value
            saved = False
        End Set
    End Property

    ''' <summary>
    ''' Returns True when the column is null.
    ''' </summary>
    <CategoryAttribute("Frissítés"), DescriptionAttribute("A kliens időbeállításainak ellenőrzése internetes (NIST, 13/tcp) daytime szerverek segítségével.")> _
    Public Property Internet_Time() As Boolean
        Get
            If Not IsDBNull(ds.Tables("konfigT").Rows(0).Item("nist_time")) Then
                Return ds.Tables("konfigT").Rows(0).Item("nist_time")
            Else
                Return True
            End If
        End Get
        Set(ByVal Value As Boolean)
            ds.Tables("konfigT").Rows(0).Item("nist_time") = Value
            saved = False
        End Set
    End Property

    ''' <summary>
    ''' Every property setter sets this to False; in this class only CreateNew sets it back to True.
    ''' </summary>
    Public saved As Boolean = False
    ''' <summary>
    ''' Konfigurációs osztály létrehozása.
    ''' </summary>
    ''' <param name="newds">Inicializálási adatok (XML)</param>
    Sub New(ByRef newds As DataSet)
        MyBase.New()

        ' Keeps a reference to the caller's DataSet rather than a copy, so the caller sees every
        ' change made through the properties.
        ds = newds

        ' Adds a row with empty login and password strings to konfigT. Every property reads and
        ' writes Rows(0), so the table must hold a row before any of them is used.
        Dim r As DataRow = ds.Tables("konfigT").NewRow
        r.Item("sql_login") = ""
        r.Item("sql_password") = ""
        r.Item("autologin_login") = ""
        r.Item("autologin_password") = ""
        ds.Tables("konfigT").Rows.Add(r)

        ' Runs the setters to fill in defaults; CreateNew then resets saved to True after the
        ' setters have set it to False.
        CreateNew()
    End Sub

    ''' <summary>
    ''' Returns the DataSet as plain XML, without the encoding that ToString applies.
    ''' </summary>
    Function ToXml() As String
        Return ds.GetXml
    End Function

    ''' <summary>
    ''' Encodes the whole DataSet XML as "NUSQL" followed by two characters per XML character: the
    ''' character XORed with a random key, then the key itself. FromString reverses this.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim kod As String = "NUSQL"

        ' - xmlezés és kódolás -
        Randomize()
        Dim s As String = ds.GetXml

        For Each c As Char In s
            Dim karszam As Integer = Asc(c)
            ' Rnd gives a value in [0,1), so the key is an integer from 1 to 100.
            Dim kulcs As Integer = Int((100 * Rnd()) + 1)
            Dim titkos As Integer = karszam Xor kulcs
            ' For example, 'A' (65) with key 7 gives 65 Xor 7 = 70, so "F" is written and then
            ' Chr(7).
            kod += Chr(titkos)
            kod += Chr(kulcs)
        Next

        Return kod
    End Function

    ''' <summary>
    ''' Replaces the configuration with the data decoded from a string made by ToString. A string
    ''' without the "NUSQL" prefix raises ConfigfileFormatException.
    ''' </summary>
    Sub FromString(ByVal str As String)
        If Not str.StartsWith("NUSQL") Then Throw New ConfigfileFormatException("Wrong init string")

        ' - adatok visszafejtése -
        Dim titkara As Boolean = True
        Dim kulcs As Integer
        Dim konf As String
        ' Walks the characters after the five-character prefix in pairs. An unpaired last
        ' character is only read as a key and adds nothing to the output.
        For Each c As Char In str.Substring(5)
            Dim karszam As Integer = Asc(c)

            ' The first character of each pair is the encoded character, not the key. Because Xor
            ' is commutative, using it as the key still works: for the pair "F", Chr(7), 7 Xor 70
            ' gives 65, which is 'A'.
            If titkara Then
                kulcs = karszam
                titkara = False
            Else
                konf += Chr(karszam Xor kulcs)
                titkara = True
            End If
        Next

        ' konf has no initial value, but VB string concatenation treats Nothing as empty, so it
        ' builds up normally from the first decoded character.
        Dim sw As New System.IO.StringReader(konf)

        ' Clears the existing rows first so the row loaded by ReadXml becomes Rows(0), the row the
        ' properties use, and is not appended after the old one.
        ds.Tables("konfigT").Rows.Clear()
        ds.ReadXml(sw)
    End Sub

    ''' <summary>
    ''' Resets the connection and login settings through their setters, which also write "" into
    ''' both password columns.
    ''' </summary>
    Sub CreateNew()
        autologin_Login = ""
        autologin_Password = ""
        OfficeID = 0
        SQLHostname = ""
        SQLLogin = ""
        SQLPassword = ""

        ' Set last because each setter call above cleared the flag; a freshly reset configuration
        ' counts as saved.
        saved = True
    End Sub

    ''' <summary>
    ''' The exception FromString throws when the input lacks the "NUSQL" prefix.
    ''' </summary>
    Public Class ConfigfileFormatException
        Inherits ApplicationException
        Sub New(ByVal msg As String)
            MyBase.New(msg)
        End Sub
    End Class
End Class
