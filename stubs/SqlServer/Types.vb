' Stand-in for Microsoft SQL Server, for running the project here: the SQL Server data types, the
' conversions between them, and the errors that carry an SQL Server error number.
' Values are kept as SQLite stores them: Long, Double, String (dates as 'yyyy-MM-dd HH:mm:ss.fff'),
' Byte() or Nothing for NULL.

Public Class TsqlError
    Inherits Exception
    Public Number As Integer
    Public Severity As Integer = 16
    Public State As Integer = 1
    Public Sub New(number As Integer, message As String, Optional severity As Integer = 16, Optional state As Integer = 1)
        MyBase.New(message)
        Me.Number = number : Me.Severity = severity : Me.State = state
    End Sub
End Class

Public Class SqlType
    Public Name As String
    Public Len As Integer     ' characters or bytes, -1 for (max)
    Public Prec As Integer
    Public Scale As Integer

    Public Sub New(name As String, Optional len As Integer = 0, Optional prec As Integer = 0, Optional scale As Integer = 0)
        Me.Name = name : Me.Len = len : Me.Prec = prec : Me.Scale = scale
    End Sub

    Public Shared Function Parse(text As String, Optional defLen As Integer = 1) As SqlType
        If String.IsNullOrWhiteSpace(text) Then Return Nothing
        Dim t = text.Trim().ToLowerInvariant().Replace("[", "").Replace("]", "")
        Dim args As String() = {}
        Dim p = t.IndexOf("("c)
        If p >= 0 Then
            Dim q = t.LastIndexOf(")"c)
            args = t.Substring(p + 1, If(q > p, q - p - 1, t.Length - p - 1)).Split(","c)
            t = t.Substring(0, p).Trim()
        End If
        If t.StartsWith("dbo.") Then t = t.Substring(4)
        Dim a0 = -2, a1 = 0
        If args.Length > 0 Then a0 = If(args(0).Trim() = "max", -1, CInt(Val(args(0))))
        If args.Length > 1 Then a1 = CInt(Val(args(1)))
        Select Case t
            Case "int", "integer" : Return New SqlType("int")
            Case "bigint", "smallint", "tinyint", "bit", "money", "smallmoney", "datetime", "smalldatetime", "date",
                 "datetime2", "datetimeoffset", "time", "uniqueidentifier", "real"
                Return New SqlType(t)
            Case "float", "double precision" : Return New SqlType(If(a0 > 0 AndAlso a0 <= 24, "real", "float"))
            Case "decimal", "numeric", "dec" : Return New SqlType("decimal", 0, If(a0 > 0, a0, 18), a1)
            Case "nvarchar", "varchar", "nchar", "char", "varbinary", "binary" : Return New SqlType(t, If(a0 = -2, defLen, a0))
            Case "sysname" : Return New SqlType("nvarchar", 128)
            ' text, ntext, xml and image become nvarchar(max) or varbinary(max) in this stub,
            ' whereas SQL Server keeps each of them as a separate type.
            Case "ntext", "text", "xml" : Return New SqlType("nvarchar", -1)
            Case "image" : Return New SqlType("varbinary", -1)
            Case "timestamp", "rowversion" : Return New SqlType("binary", 8)
            Case "sql_variant" : Return New SqlType("nvarchar", 4000)
        End Select
        Return Nothing
    End Function

    ' The text kept as the column's declared type in SQLite (and given to tsql('convert', ...)).
    Public Function Text() As String
        If Name = "decimal" Then Return "decimal(" & Prec & "," & Scale & ")"
        If IsString OrElse IsBinary Then Return Name & "(" & Len & ")"
        Return Name
    End Function

    Public ReadOnly Property IsString As Boolean
        Get
            Return Name = "nvarchar" OrElse Name = "varchar" OrElse Name = "nchar" OrElse Name = "char"
        End Get
    End Property
    Public ReadOnly Property IsBinary As Boolean
        Get
            Return Name = "varbinary" OrElse Name = "binary"
        End Get
    End Property
    Public ReadOnly Property IsDate As Boolean
        Get
            Return Name.StartsWith("date") OrElse Name = "smalldatetime" OrElse Name = "time"
        End Get
    End Property
    Public ReadOnly Property IsInt As Boolean
        Get
            Return Name = "int" OrElse Name = "bigint" OrElse Name = "smallint" OrElse Name = "tinyint" OrElse Name = "bit"
        End Get
    End Property
    Public ReadOnly Property IsNum As Boolean
        Get
            Return IsInt OrElse Name = "decimal" OrElse Name = "money" OrElse Name = "smallmoney" OrElse Name = "float" OrElse Name = "real"
        End Get
    End Property
    ' Numeric precedence for arithmetic (higher wins).
    Public ReadOnly Property Rank As Integer
        Get
            Select Case Name
                Case "bit" : Return 1
                Case "tinyint" : Return 2
                Case "smallint" : Return 3
                Case "int" : Return 4
                Case "bigint" : Return 5
                ' Unlike SQL Server's data type precedence, where decimal outranks both money and
                ' smallmoney, decimal ranks below both of them here.
                Case "decimal" : Return 6
                Case "smallmoney" : Return 7
                Case "money" : Return 8
                Case "real" : Return 9
                Case "float" : Return 10
            End Select
            Return 0
        End Get
    End Property

    ' Converts a value to how a variable or column of this type stores it.
    Public Function Coerce(v As Object) As Object
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return Nothing
        ' Every date and time type is stored as full datetime text rounded to 1/300 second,
        ' whereas SQL Server drops the time for date, drops the date for time, and keeps finer
        ' steps for datetime2.
        If IsDate Then Return DateUtil.ToIso(v)
        Select Case Name
            Case "bit" : Return If(Conv.ToDbl(v, Me) <> 0, 1L, 0L)
            ' There is no overflow check here, unlike SQL Server, and the string '2.7' gives 2,
            ' where SQL Server fails to convert it to an integer type.
            Case "int", "bigint", "smallint", "tinyint" : Return Conv.ToLng(v, Me)
            ' The value is kept as a Double with no precision check, unlike SQL Server's exact
            ' decimal, which raises an overflow error when the digits do not fit.
            Case "decimal" : Return Math.Round(Conv.ToDbl(v, Me), Scale, MidpointRounding.AwayFromZero)
            Case "money", "smallmoney" : Return Math.Round(Conv.ToDbl(v, Me), 4, MidpointRounding.AwayFromZero)
            Case "float", "real" : Return Conv.ToDbl(v, Me)
            Case "uniqueidentifier"
                If TypeOf v Is Byte() Then Return New Guid(CType(v, Byte())).ToString().ToUpperInvariant()
                ' Any text is accepted here, while SQL Server fails the conversion when the text
                ' is not a valid GUID.
                Return v.ToString().ToUpperInvariant()
        End Select
        If IsString Then
            Dim s = Conv.ToStr(v)
            ' Text is cut silently even when it is stored to a column, where SQL Server raises a
            ' truncation error by default, and char and nchar are not padded with spaces as SQL
            ' Server pads them.
            If Len > 0 AndAlso s.Length > Len Then s = s.Substring(0, Len)
            Return s
        End If
        If IsBinary Then
            Dim b As Byte()
            If TypeOf v Is Byte() Then
                b = CType(v, Byte())
            ElseIf TypeOf v Is String Then
                b = Encoding.Unicode.GetBytes(CStr(v))
            Else
                ' A number always becomes 8 bytes here, where SQL Server uses the size of the
                ' number's own type (for example 4 bytes for int), and binary(n) is not
                ' zero-padded to n bytes either.
                b = BitConverter.GetBytes(Conv.ToLng(v, New SqlType("bigint"))) : Array.Reverse(b)
            End If
            If Len > 0 AndAlso b.Length > Len Then ReDim Preserve b(Len - 1)
            Return b
        End If
        Return v
    End Function
End Class

Public Module Conv
    Public ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

    Private Function Fail(v As Object, t As SqlType) As Exception
        Dim s = If(TypeOf v Is String, "nvarchar value '" & CStr(v) & "'", v.GetType().Name & " value")
        Return New TsqlError(245, "Conversion failed when converting the " & s & " to data type " & t.Name & ".")
    End Function

    Public Function ToDbl(v As Object, Optional t As SqlType = Nothing) As Double
        Select Case True
            Case TypeOf v Is Double : Return CDbl(v)
            Case TypeOf v Is Long, TypeOf v Is Integer, TypeOf v Is Short, TypeOf v Is Byte, TypeOf v Is Decimal, TypeOf v Is Single
                Return Convert.ToDouble(v, Inv)
            Case TypeOf v Is Boolean : Return If(CBool(v), 1.0, 0.0)
            Case TypeOf v Is DateTime : Return (CDate(v) - DateUtil.Base).TotalDays
            Case TypeOf v Is String
                Dim s = CStr(v).Trim()
                Dim d As Double
                If s = "" Then Return 0
                If Double.TryParse(s, NumberStyles.Float, Inv, d) Then Return d
                If t IsNot Nothing AndAlso t.Name = "bit" Then
                    If s.Equals("true", StringComparison.OrdinalIgnoreCase) Then Return 1
                    If s.Equals("false", StringComparison.OrdinalIgnoreCase) Then Return 0
                End If
                Dim dt As DateTime
                If t Is Nothing AndAlso DateUtil.TryParse(s, dt) Then Return (dt - DateUtil.Base).TotalDays
        End Select
        Throw Fail(v, If(t, New SqlType("float")))
    End Function

    Public Function ToLng(v As Object, Optional t As SqlType = Nothing) As Long
        If TypeOf v Is Long Then Return CLng(v)
        If TypeOf v Is Integer OrElse TypeOf v Is Short OrElse TypeOf v Is Byte Then Return Convert.ToInt64(v)
        Return CLng(Math.Truncate(ToDbl(v, If(t, New SqlType("int")))))
    End Function

    Public Function ToStr(v As Object) As String
        Select Case True
            Case v Is Nothing OrElse TypeOf v Is DBNull : Return Nothing
            Case TypeOf v Is String : Return CStr(v)
            Case TypeOf v Is Double : Return CDbl(v).ToString("R", Inv)
            Case TypeOf v Is Boolean : Return If(CBool(v), "1", "0")
            Case TypeOf v Is DateTime : Return DateUtil.ToIso(v)
            Case TypeOf v Is Byte() : Return Encoding.Unicode.GetString(CType(v, Byte()))
            Case TypeOf v Is Guid : Return v.ToString().ToUpperInvariant()
        End Select
        Return Convert.ToString(v, Inv)
    End Function

    ' A value read from SQLite or from the client, in the storage form.
    Public Function ToStore(v As Object) As Object
        Select Case True
            Case v Is Nothing OrElse TypeOf v Is DBNull : Return Nothing
            Case TypeOf v Is Long, TypeOf v Is Double, TypeOf v Is String, TypeOf v Is Byte() : Return v
            Case TypeOf v Is Integer, TypeOf v Is Short, TypeOf v Is Byte : Return Convert.ToInt64(v)
            Case TypeOf v Is Boolean : Return If(CBool(v), 1L, 0L)
            Case TypeOf v Is Decimal, TypeOf v Is Single : Return Convert.ToDouble(v)
            Case TypeOf v Is DateTime : Return DateUtil.ToIso(v)
            Case TypeOf v Is Guid : Return v.ToString().ToUpperInvariant()
        End Select
        Return v.ToString()
    End Function

    ' The SQL Server type a stored value has when nothing else tells it.
    Public Function TypeOfValue(v As Object) As SqlType
        Select Case True
            Case TypeOf v Is Long : Return New SqlType(If(CLng(v) > Integer.MaxValue OrElse CLng(v) < Integer.MinValue, "bigint", "int"))
            Case TypeOf v Is Integer : Return New SqlType("int")
            Case TypeOf v Is Short : Return New SqlType("smallint")
            Case TypeOf v Is Byte : Return New SqlType("tinyint")
            Case TypeOf v Is Boolean : Return New SqlType("bit")
            Case TypeOf v Is Double, TypeOf v Is Single : Return New SqlType("float")
            Case TypeOf v Is Decimal : Return New SqlType("decimal", 0, 38, 4)
            Case TypeOf v Is DateTime : Return New SqlType("datetime")
            Case TypeOf v Is Guid : Return New SqlType("uniqueidentifier")
            Case TypeOf v Is Byte() : Return New SqlType("varbinary", If(CType(v, Byte()).Length > 8000, -1, 8000))
            Case TypeOf v Is String : Return New SqlType("nvarchar", If(CStr(v).Length > 4000, -1, 4000))
        End Select
        Return Nothing
    End Function
End Module

Public Module DateUtil
    Public ReadOnly Base As New DateTime(1900, 1, 1)
    Private ReadOnly ReIso As New Regex("^\s*(\d{4})-(\d{1,2})-(\d{1,2})(?:[ T]+(\d{1,2}):(\d{1,2})(?::(\d{1,2})(?:\.(\d{1,7}))?)?)?\s*$")
    Private ReadOnly ReDot As New Regex("^\s*(\d{4})\.(\d{1,2})\.(\d{1,2})\.?(?:\s+(\d{1,2}):(\d{1,2})(?::(\d{1,2})(?:\.(\d{1,7}))?)?)?\s*$")
    Private ReadOnly ReYmd As New Regex("^\s*(\d{4})(\d{2})(\d{2})(?:\s+(\d{1,2}):(\d{1,2})(?::(\d{1,2})(?:\.(\d{1,7}))?)?)?\s*$")
    Private ReadOnly ReMdy As New Regex("^\s*(\d{1,2})[/.-](\d{1,2})[/.-](\d{4})(?:\s+(\d{1,2}):(\d{1,2})(?::(\d{1,2})(?:[.:](\d{1,7}))?)?\s*([AaPp][Mm])?)?\s*$")

    Public Function TryParse(s As String, ByRef d As DateTime) As Boolean
        If s Is Nothing Then Return False
        Dim m = ReIso.Match(s)
        Dim y = 1, mo = 2, da = 3
        If Not m.Success Then m = ReDot.Match(s)
        If Not m.Success Then m = ReYmd.Match(s)
        If Not m.Success Then
            m = ReMdy.Match(s) : y = 3 : mo = 1 : da = 2
            If Not m.Success Then Return False
        End If
        Try
            Dim h = If(m.Groups(4).Success, CInt(m.Groups(4).Value), 0)
            If m.Groups.Count > 8 AndAlso m.Groups(8).Success Then
                Dim pm = m.Groups(8).Value.ToUpperInvariant() = "PM"
                If pm AndAlso h < 12 Then h += 12
                If Not pm AndAlso h = 12 Then h = 0
            End If
            d = New DateTime(CInt(m.Groups(y).Value), CInt(m.Groups(mo).Value), CInt(m.Groups(da).Value), h,
                             If(m.Groups(5).Success, CInt(m.Groups(5).Value), 0), If(m.Groups(6).Success, CInt(m.Groups(6).Value), 0))
            If m.Groups(7).Success Then d = d.AddTicks(CLng(Double.Parse("0." & m.Groups(7).Value, Inv) * TimeSpan.TicksPerSecond))
            Return True
        Catch ex As ArgumentOutOfRangeException
            Return False
        End Try
    End Function

    ' Rounds to SQL Server's datetime precision (1/300 second), so what is stored is what the client reads back.
    Public Function Round(d As DateTime) As DateTime
        Dim day = d.Date
        Dim t = Math.Floor((d - day).TotalMilliseconds * 0.3 + 0.5)
        Return day.AddMilliseconds(Math.Floor(t / 0.3 + 0.5))
    End Function

    Public Function ToDate(v As Object) As DateTime
        Select Case True
            Case TypeOf v Is DateTime : Return CDate(v)
            Case TypeOf v Is String
                Dim d As DateTime
                If TryParse(CStr(v), d) Then Return d
                Throw New TsqlError(241, "Conversion failed when converting date and/or time from character string.")
            Case TypeOf v Is Long, TypeOf v Is Double, TypeOf v Is Integer, TypeOf v Is Decimal
                Return Base.AddDays(Convert.ToDouble(v))
        End Select
        Throw New TsqlError(241, "Conversion failed when converting date and/or time from character string.")
    End Function

    Public Function ToIso(v As Object) As String
        Return Round(ToDate(v)).ToString("yyyy-MM-dd HH:mm:ss.fff", Inv)
    End Function

    Public Function LooksLikeDate(s As String) As Boolean
        Dim d As DateTime
        Return s IsNot Nothing AndAlso s.Length >= 8 AndAlso (s.Contains("/") OrElse s.Contains("-") OrElse s.Contains(".")) AndAlso TryParse(s, d)
    End Function
End Module
