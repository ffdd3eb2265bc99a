Imports System
Imports System.Data
Imports System.IO

''' <summary>
''' Holds one row of agent settings inside a caller-supplied DataSet, exposes its columns as typed,
''' categorized properties, and turns the whole DataSet into a reversible "NUSQL"-prefixed string
''' and back. Every property reads and writes row 0 of table "konfigT", so that table must exist
''' before construction, and FromString must load data holding at least one row. Each setter clears
''' the public saved flag; only CreateNew sets it back. HexaConverter changes between byte arrays
''' and plain hex text. ComboBoxItem pairs a name with a value for display.
''' </summary>
Public Class iAgentConfig
#Region "Member variables"
	Private ds As System.Data.DataSet
	''' <summary>
	''' Starts False. Each property setter resets it to False, and CreateNew sets it to True, so it
	''' is True only until the next property change.
	''' </summary>
	Public saved As Boolean = False
#End Region

#Region "Properties"

	<System.ComponentModel.Description("Az SQL szerver címe"), System.ComponentModel.Category("SQL")> _
	Public Property SQLHostname() As String
		Get
			Return ds.Tables("konfigT").Rows(0)("sql_hostname")
		End Get
		Set(ByVal Value As String)
			ds.Tables("konfigT").Rows(0)("sql_hostname") = Value
			saved = False
		End Set
	End Property

	<System.ComponentModel.Description("Az SQL adatbázis neve"), System.ComponentModel.Category("SQL")> _
	Public Property SQLDatabase() As String
		Get
			' Unlike hostname and login, this getter turns a DBNull column into an empty string.
			If Not IsDBNull(ds.Tables("konfigT").Rows(0)("sql_database")) Then
				Return ds.Tables("konfigT").Rows(0)("sql_database")
			Else
				Return ""
			End If
		End Get
		Set(ByVal Value As String)
			ds.Tables("konfigT").Rows(0)("sql_database") = Value
			saved = False
		End Set
	End Property

	<System.ComponentModel.Description("Az SQL szerver belépési neve"), System.ComponentModel.Category("SQL")> _
	Public Property SQLLogin() As String
		Get
			Return ds.Tables("konfigT").Rows(0)("sql_login")
		End Get
		Set(ByVal Value As String)
			ds.Tables("konfigT").Rows(0)("sql_login") = Value
			saved = False
		End Set
	End Property

	<System.ComponentModel.Description("Az SQL szerver jelszava"), System.ComponentModel.Category("SQL")> _
	Public Property SQLPassword() As String
		Get
			' Returns one asterisk per character of the stored password, so a property grid never
			' shows the real text; callers that need the real value use GetSQLpassword.
			Dim ret As String = ""
			For n As Integer = 1 To GetSQLpassword.Length
				ret += "*"
			Next
			Return ret
		End Get
		Set(ByVal Value As String)
			ds.Tables("konfigT").Rows(0)("sql_password") = Value
			saved = False
		End Set
	End Property

	<System.ComponentModel.Description("Titkosított kapcsolat az SQL szerverhez."), System.ComponentModel.Category("SQL")> _
	Public Property SQLEncryption() As Boolean
		Get
			' When the column is DBNull, the getters fall back to these values: encryption True,
			' packet size 8000, timeout 15, debug False, and an empty string for the path and
			' channel.
			If IsDBNull(ds.Tables("konfigT").Rows(0)("sql_encryption")) Then Return True
			Return (ds.Tables("konfigT").Rows(0)("sql_encryption"))
		End Get
		Set(ByVal Value As Boolean)
			ds.Tables("konfigT").Rows(0)("sql_encryption") = Value
			saved = False
		End Set
	End Property

	<System.ComponentModel.Description("SQL kapcsolat csomagmérete."), System.ComponentModel.Category("SQL")> _
	Public Property SQLPacketSize() As Integer
		Get
			If IsDBNull(ds.Tables("konfigT").Rows(0)("sql_packetsize")) Then Return 8000
			Return (ds.Tables("konfigT").Rows(0)("sql_packetsize"))
		End Get
		Set(ByVal Value As Integer)
			ds.Tables("konfigT").Rows(0)("sql_packetsize") = Value
			saved = False
		End Set
	End Property

	<System.ComponentModel.Description("Időkorlát mérete."), System.ComponentModel.Category("SQL")> _
	Public Property SQLTimeOut() As Integer
		Get
			If IsDBNull(ds.Tables("konfigT").Rows(0)("sql_timeout")) Then Return 15
			Return (ds.Tables("konfigT").Rows(0)("sql_timeout"))
		End Get
		Set(ByVal Value As Integer)
			ds.Tables("konfigT").Rows(0)("sql_timeout") = Value
			saved = False
		End Set
	End Property

	<System.ComponentModel.Description("Osql.Exe elérési útvonal. Ha nem jó a default: c:\Program Files\Microsoft SQL Server\80\Tools\Binn\osql.exe"), System.ComponentModel.Category("SQL")> _
	 Public Property OsqlURL() As String
		Get
			If IsDBNull(ds.Tables("konfigT").Rows(0)("osql_url")) Then Return ""
			Return (ds.Tables("konfigT").Rows(0)("osql_url"))
		End Get
		Set(ByVal Value As String)
			ds.Tables("konfigT").Rows(0)("osql_url") = Value
			saved = False
		End Set
	End Property

	<System.ComponentModel.Description("Debug mód."), System.ComponentModel.Category("Debug")> _
	Public Property DebugMode() As Boolean
		Get
			If IsDBNull(ds.Tables("konfigT").Rows(0)("debug")) Then Return False
			Return (ds.Tables("konfigT").Rows(0)("debug"))
		End Get
		Set(ByVal Value As Boolean)
			ds.Tables("konfigT").Rows(0)("debug") = Value
			saved = False
		End Set
	End Property

	<System.ComponentModel.Description("Mitenia kontrol csatorna elérése."), System.ComponentModel.Category("Mitenia")> _
	Public Property ControlChannel() As String
		Get
			If IsDBNull(ds.Tables("konfigT").Rows(0)("control_channel")) Then Return ""
			Return (ds.Tables("konfigT").Rows(0)("control_channel"))
		End Get
		Set(ByVal Value As String)
			ds.Tables("konfigT").Rows(0)("control_channel") = Value
			saved = False
		End Set
	End Property
#End Region

#Region "Modifying methods"
	''' <summary>
	''' Returns the unmasked stored password, which the SQLPassword getter hides.
	''' </summary>
	Public Function GetSQLpassword() As String
		Return ds.Tables("konfigT").Rows(0)("sql_password")
	End Function

#End Region

#Region "Serialization"
	Public Sub New(ByRef newds As DataSet)
		ds = newds
		' Adds the single row that every property accessor reads through Rows(0), then CreateNew
		' clears hostname, login and password and marks the state as saved.
		Dim r As Data.DataRow = ds.Tables("konfigT").NewRow()
		ds.Tables("konfigT").Rows.Add(r)
		Me.CreateNew()
	End Sub

	Public Function ToXml() As String
		Return ds.GetXml
	End Function

	''' <summary>
	''' Pairs each character of the DataSet XML with a random key from 1 to 100. For example, 'A'
	''' (65) with key 3 becomes Chr(66) followed by Chr(3). Because Randomize reseeds the generator,
	''' the same settings give a different string on each call.
	''' </summary>
	Public Overrides Function ToString() As String
		Dim ret As String = "NUSQL"
		Randomize()
		Dim s As String = ds.GetXml()
		Dim i As Integer
		Dim c1 As Char
		Dim x As Integer
		Dim c2 As Integer

		For Each c1 In s
			c2 = Int(100 * Rnd() + 1)
			i = Asc(c1)
			x = i Xor c2
			ret += Chr(x) + Chr(c2)
		Next
		Return ret
	End Function

	Public Sub FromString(ByVal str As String)
		' Reads the text after the five-character prefix as pairs made of a key and an encoded
		' character, and XORs them back into XML. For example, Chr(66) with key 3 gives back 'A'.
		If Not str.StartsWith("NUSQL") Then Throw New ConfigfileFormatException("Wrong init string")
		Dim c1 As Char
		Dim t As String
		Dim i As Integer
		Dim ph As Integer
		Dim f As Boolean = True

		For Each c1 In str.Substring(5)
			i = Asc(c1)
			If f Then
				ph = i
				f = False
			Else
				t += Chr(i Xor ph)
				f = True
			End If
		Next
		Dim reader As New IO.StringReader(t)
		' Clears the existing rows before ReadXml so the loaded row becomes row 0 instead of being
		' appended after the old one.
		ds.Tables("konfigT").Rows.Clear()
		ds.ReadXml(reader)
	End Sub

	''' <summary>
	''' Sets the password through its setter, so the column holds an empty string.
	''' </summary>
	Public Sub CreateNew()
		SQLHostname = ""
		SQLLogin = ""
		SQLPassword = ""
		saved = True
	End Sub

	Public Class ConfigfileFormatException
		Inherits ApplicationException
		Sub New(ByVal msg As String)
			MyBase.New(msg)
		End Sub
	End Class

#End Region

End Class

Public Class HexaConverter

  Public Sub New()
  End Sub

  Public Function ByteArrayToString(ByVal arr() As Byte) As String
     Dim temp As String
     ' BitConverter gives text such as "0A-FF", and removing the dashes leaves "0AFF".
     temp = System.BitConverter.ToString(arr)
     temp = temp.Replace("-", "")
     Return temp
  End Function

  Public Function StringToByteArray(ByVal hexstr As String) As Byte()
     Dim count As Integer = hexstr.Length
     Try
        ' The / operator divides as floating point, so for an odd length such as 5 the bound
        ' becomes 1.5 and rounds to 2. The last Substring(4, 2) then throws, the Catch handles it,
        ' and the method returns Nothing. That same Catch also covers characters that are not hex
        ' digits.
        Dim returnBytes((count / 2) - 1) As Byte
        For i As Integer = 0 To count - 1 Step 2
           returnBytes(i / 2) = Convert.ToByte(hexstr.Substring(i, 2), 16)
        Next
        Return returnBytes
     Catch ex As Exception
        Return Nothing
     End Try
  End Function

End Class

Public Class ComboBoxItem
	Private _name As String
	Private _value As String

	Public Sub New(ByVal n As String, ByVal v As String)
		_name = n
		_value = v
	End Sub

	Public ReadOnly Property Name() As String
		Get
			Return _name
		End Get
	End Property

	Public ReadOnly Property Value() As String
		Get
			Return _value
		End Get
	End Property

	''' <summary>
	''' Shows the text as "name = value", for example "Host = srv1".
	''' </summary>
	Public Overrides Function ToString() As String
		Return _name + " = " + _value
	End Function
End Class
