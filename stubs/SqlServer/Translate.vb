' Stand-in for Microsoft SQL Server, for running the project here: turns T-SQL statements into SQLite
' SQL. Names keep their case-insensitive meaning, TOP becomes LIMIT, + on strings becomes ||, dates are
' compared as 'yyyy-MM-dd HH:mm:ss.fff' text, and the built-in and user functions run in tsql(...)
' (see Engine.vb). It also works out the SQL Server type of every result column.

Public Class ColInfo
    Public Name As String
    Public Type As SqlType
    Public NotNull As Boolean
    Public IsKey As Boolean
    Public IsIdentity As Boolean
End Class

' One column of a result set.
Public Class OutCol
    Public Name As String
    Public Type As SqlType
    Public BaseTable As String
    Public BaseColumn As String
    Public Nullable As Boolean = True
    Public IsIdentity As Boolean
    Public IsKey As Boolean
    Public Hidden As Boolean
End Class

Public Class Translated
    Public Sql As String
    Public Vars As New HashSet(Of String)
    Public Cols As List(Of OutCol)
    Public AssignVars As List(Of String)
    Public IdentityTable As String
End Class

Public Class Translator
    Private ReadOnly Db As Database
    Private ReadOnly VarType As Func(Of String, SqlType)
    Private ReadOnly Browse As Boolean
    Private Vars As New HashSet(Of String)

    Private Class Src
        Public Ref As String
        Public Table As String
        Public IsBase As Boolean
        Public Cols As List(Of ColInfo)
    End Class
    Private ReadOnly Scopes As New List(Of List(Of Src))

    Public Sub New(db As Database, varType As Func(Of String, SqlType), Optional browse As Boolean = False)
        Me.Db = db : Me.VarType = varType : Me.Browse = browse
    End Sub

    ' Backquotes: SQLite reads an unknown "name" as a string, but an unknown `name` as an error.
    Public Shared Function Q(name As String) As String
        Return "`" & name.Replace("`", "``") & "`"
    End Function

    Public Shared Function Lit(s As String) As String
        Return "'" & s.Replace("'", "''") & "'"
    End Function

    Public Shared Function VarKey(name As String) As String
        Return Regex.Replace(name.TrimStart("@"c).ToLowerInvariant(), "[^a-z0-9_]", "_")
    End Function

    Private Function Done(sql As String) As Translated
        Dim r As New Translated With {.Sql = sql, .Vars = Vars}
        Vars = New HashSet(Of String)
        Return r
    End Function

    ' ---------------------------------------------------------------- scopes and columns
    Private Function MakeScope(froms As List(Of FromItem)) As List(Of Src)
        Dim scope As New List(Of Src)
        For Each f In froms
            Dim s As New Src With {.Ref = f.Ref}
            If f.SubSel IsNot Nothing Then
                s.Cols = SelectColumns(f.SubSel)
            Else
                s.Table = f.Table
                s.Cols = Db.Columns(f.Table)
                s.IsBase = Db.IsTable(f.Table)
                If s.Cols Is Nothing Then Throw New TsqlError(208, "Invalid object name '" & f.Table & "'.")
            End If
            scope.Add(s)
        Next
        Return scope
    End Function

    ' The columns (names and types) a SELECT returns; used for views and derived tables.
    Public Function SelectColumns(s As SelectStmt) As List(Of ColInfo)
        Dim list As New List(Of ColInfo)
        Scopes.Add(MakeScope(s.FromList))
        Try
            For Each it In s.Items
                If it.E.K = EK.Star Then
                    For Each sc In StarSources(it.E)
                        For Each c In sc.Cols
                            list.Add(New ColInfo With {.Name = c.Name, .Type = c.Type})
                        Next
                    Next
                Else
                    Dim name = If(it.AliasName, If(it.E.K = EK.Col, it.E.Name, ""))
                    list.Add(New ColInfo With {.Name = name, .Type = TypeOfE(it.E)})
                End If
            Next
        Finally
            Scopes.RemoveAt(Scopes.Count - 1)
        End Try
        Return list
    End Function

    Private Function StarSources(e As Expr) As List(Of Src)
        Dim scope = Scopes(Scopes.Count - 1)
        If e.Parts.Length = 0 Then Return scope
        Dim q = e.Parts(e.Parts.Length - 1)
        For Each s In scope
            If String.Equals(s.Ref, q, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(s.Table, q, StringComparison.OrdinalIgnoreCase) Then
                Return New List(Of Src) From {s}
            End If
        Next
        Throw New TsqlError(4104, "The multi-part identifier """ & q & """ could not be bound.")
    End Function

    ' Finds the source and column a column reference names (innermost scope first).
    Private Function Resolve(e As Expr, ByRef src As Src) As ColInfo
        Dim name = e.Name
        Dim q = If(e.Parts.Length > 1, e.Parts(e.Parts.Length - 2), Nothing)
        For i = Scopes.Count - 1 To 0 Step -1
            For Each s In Scopes(i)
                If q IsNot Nothing AndAlso Not String.Equals(s.Ref, q, StringComparison.OrdinalIgnoreCase) AndAlso
                   Not String.Equals(s.Table, q, StringComparison.OrdinalIgnoreCase) Then Continue For
                For Each c In s.Cols
                    If String.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase) Then src = s : Return c
                Next
            Next
        Next
        src = Nothing
        Return Nothing
    End Function

    ' ---------------------------------------------------------------- types
    Public Function TypeOfE(e As Expr) As SqlType
        If e Is Nothing Then Return Nothing
        Select Case e.K
            Case EK.Num
                If e.Op.Contains("e") OrElse e.Op.Contains("E") Then Return New SqlType("float")
                If e.Op.Contains(".") Then
                    Dim digits = e.Op.TrimStart("-"c).Split("."c)
                    Return New SqlType("decimal", 0, Math.Max(1, digits(0).Length + digits(1).Length), digits(1).Length)
                End If
                Dim l As Long
                ' An integer literal outside the int range is typed bigint in this stub, unlike
                ' SQL Server, which types such a constant as decimal (numeric).
                If Long.TryParse(e.Op, l) Then Return New SqlType(If(l > Integer.MaxValue OrElse l < Integer.MinValue, "bigint", "int"))
                Return New SqlType("decimal", 0, 38, 0)
            ' Every string literal is typed nvarchar here, unlike SQL Server, where a literal
            ' without the N prefix is varchar.
            Case EK.Str : Return New SqlType("nvarchar", Math.Max(1, e.Val.Length))
            Case EK.Bin : Return New SqlType("varbinary", Math.Max(1, e.Val.Length \ 2))
            Case EK.Var
                If e.Op.StartsWith("@@") Then
                    Select Case e.Op.ToLowerInvariant()
                        Case "@@identity" : Return New SqlType("decimal", 0, 38, 0)
                        Case "@@version", "@@servername", "@@language" : Return New SqlType("nvarchar", 128)
                    End Select
                    Return New SqlType("int")
                End If
                Return VarType(VarKey(e.Op))
            Case EK.Col
                Dim s As Src = Nothing
                Dim c = Resolve(e, s)
                If c IsNot Nothing Then Return c.Type
                Return Db.GlobalColumnType(e.Name)
            Case EK.Func : Return FuncType(e)
            Case EK.Unary
                If e.Op = "NOT" Then Return New SqlType("bit")
                Return TypeOfE(e.Args(0))
            Case EK.Binary
                Select Case e.Op
                    Case "+", "-"
                        Dim a = TypeOfE(e.Args(0)), b = TypeOfE(e.Args(1))
                        If e.Op = "+" AndAlso ((a IsNot Nothing AndAlso a.IsString) OrElse (b IsNot Nothing AndAlso b.IsString)) Then
                            ' String concatenation is always typed nvarchar(4000) in this stub,
                            ' unlike SQL Server, which derives the result length from both
                            ' operands.
                            Return New SqlType("nvarchar", 4000)
                        End If
                        ' Subtracting two dates is typed int here, unlike SQL Server, where
                        ' datetime minus datetime gives a datetime.
                        If a IsNot Nothing AndAlso a.IsDate Then Return If(b IsNot Nothing AndAlso b.IsDate, New SqlType("int"), a)
                        If b IsNot Nothing AndAlso b.IsDate AndAlso e.Op = "+" Then Return b
                        Return NumResult(a, b, e.Op)
                    Case "*", "/", "%", "&", "|", "^"
                        Return NumResult(TypeOfE(e.Args(0)), TypeOfE(e.Args(1)), e.Op)
                End Select
                Return New SqlType("bit")
            Case EK.CaseE
                For i = 2 To e.Args.Count - 1 Step 2
                    Dim t = TypeOfE(e.Args(i))
                    If t IsNot Nothing Then Return t
                Next
                Return TypeOfE(e.Args(e.Args.Count - 1))
            Case EK.Subq
                Dim cols = SelectColumnsNested(e.Sel)
                Return If(cols.Count > 0, cols(0).Type, Nothing)
            Case EK.Cast : Return e.TypeArg
            Case EK.Exists, EK.InList, EK.InSel, EK.Between, EK.IsNull : Return New SqlType("bit")
        End Select
        Return Nothing
    End Function

    Private Function SelectColumnsNested(s As SelectStmt) As List(Of ColInfo)
        Try
            Return SelectColumns(s)
        Catch ex As TsqlError
            Return New List(Of ColInfo)
        End Try
    End Function

    Private Shared Function NumResult(a As SqlType, b As SqlType, op As String) As SqlType
        If a Is Nothing OrElse Not a.IsNum Then Return b
        If b Is Nothing OrElse Not b.IsNum Then Return a
        Dim r = If(a.Rank >= b.Rank, a, b)
        If r.Name = "bit" Then Return New SqlType("int")
        If r.Name = "decimal" Then
            Dim sc = Math.Max(If(a.Name = "decimal", a.Scale, 0), If(b.Name = "decimal", b.Scale, 0))
            If op = "*" Then sc = If(a.Name = "decimal", a.Scale, 0) + If(b.Name = "decimal", b.Scale, 0)
            If op = "/" Then sc = Math.Max(6, sc)
            ' Decimal results always get precision 38 and a scale capped at 18 in this stub,
            ' unlike SQL Server, which derives both precision and scale from the operands'
            ' precisions and scales.
            Return New SqlType("decimal", 0, 38, Math.Min(sc, 18))
        End If
        Return r
    End Function

    Private Function FuncType(e As Expr) As SqlType
        Dim a0 = If(e.Args.Count > 0 AndAlso e.Args(0) IsNot Nothing AndAlso e.Args(0).K <> EK.Star, TypeOfE(e.Args(0)), Nothing)
        If e.Parts.Length > 1 OrElse Db.Routine(e.Op, True) IsNot Nothing Then
            Dim r = Db.Routine(e.Op, True)
            Return If(r IsNot Nothing, r.ReturnType, Nothing)
        End If
        Select Case e.Op
            ' DATEADD and SYSDATETIME are always typed datetime here, unlike SQL Server, where
            ' DATEADD keeps the type of its date argument and SYSDATETIME returns datetime2.
            Case "getdate", "getutcdate", "sysdatetime", "dateadd" : Return New SqlType("datetime")
            Case "isnull", "coalesce"
                For Each a In e.Args
                    Dim t = TypeOfE(a)
                    If t IsNot Nothing Then Return t
                Next
                Return Nothing
            Case "iif" : Return TypeOfE(e.Args(1))
            Case "len", "datalength", "charindex", "patindex", "datediff", "datepart", "year", "month", "day", "count",
                 "ascii", "unicode", "isnumeric", "isdate", "object_id"
                Return New SqlType("int")
            Case "count_big" : Return New SqlType("bigint")
            Case "upper", "lower", "ltrim", "rtrim", "left", "right", "substring", "replace", "reverse"
                If a0 IsNot Nothing AndAlso a0.IsString Then Return a0
                Return New SqlType("nvarchar", 4000)
            ' Both are typed nvarchar(1) here, unlike SQL Server, where CHAR returns char(1) and
            ' NCHAR returns nchar(1).
            Case "char", "nchar" : Return New SqlType("nvarchar", 1)
            Case "space", "replicate", "str", "db_name", "quotename", "stuff", "concat", "datename", "user_name", "host_name", "suser_sname"
                Return New SqlType("nvarchar", 4000)
            Case "newid" : Return New SqlType("uniqueidentifier")
            Case "sum"
                If a0 Is Nothing Then Return New SqlType("int")
                If a0.Name = "decimal" Then Return New SqlType("decimal", 0, 38, a0.Scale)
                ' SUM over bit is typed int here, unlike SQL Server, which rejects bit as an
                ' operand of SUM.
                If a0.Name = "bit" OrElse a0.Name = "tinyint" OrElse a0.Name = "smallint" Then Return New SqlType("int")
                If a0.Name = "real" Then Return New SqlType("float")
                Return a0
            Case "avg"
                If a0 Is Nothing Then Return New SqlType("int")
                If a0.Name = "decimal" Then Return New SqlType("decimal", 0, 38, Math.Max(6, a0.Scale))
                If a0.Name = "bit" OrElse a0.Name = "tinyint" OrElse a0.Name = "smallint" Then Return New SqlType("int")
                Return a0
            Case "min", "max", "abs", "round", "floor", "ceiling", "sign", "power" : Return a0
            Case "sqrt", "exp", "log", "log10", "pi", "rand", "sin", "cos" : Return New SqlType("float")
            Case "scope_identity", "ident_current" : Return New SqlType("decimal", 0, 38, 0)
        End Select
        Return Nothing
    End Function

    ' ---------------------------------------------------------------- expressions
    Public Function TrExpr(e As Expr) As Translated
        Return Done("SELECT " & Ex(e))
    End Function

    Public Function Ex(e As Expr) As String
        Select Case e.K
            ' A DEFAULT keyword that reaches this point becomes NULL in this stub, unlike SQL
            ' Server, which uses the column's default value.
            Case EK.Null, EK.DefaultV : Return "NULL"
            Case EK.Num : Return If(e.Op.StartsWith("."), "0" & e.Op, If(e.Op.StartsWith("-."), "-0" & e.Op.Substring(1), e.Op))
            Case EK.Str : Return Lit(e.Val)
            Case EK.Bin : Return "X'" & If(e.Val.Length Mod 2 = 1, "0", "") & e.Val & "'"
            Case EK.Var : Return VarRef(e.Op)
            Case EK.Col
                Dim n = e.Parts.Length
                If n = 1 Then Return Q(e.Parts(0))
                Return Q(e.Parts(n - 2)) & "." & Q(e.Parts(n - 1))
            Case EK.Star : Return If(e.Parts.Length = 0, "*", Q(e.Parts(e.Parts.Length - 1)) & ".*")
            Case EK.Func : Return Fn(e)
            Case EK.Unary
                If e.Op = "NOT" Then Return "(NOT " & Ex(e.Args(0)) & ")"
                Return "(" & e.Op & Ex(e.Args(0)) & ")"
            Case EK.Binary : Return BinEx(e)
            Case EK.CaseE
                Dim sb As New StringBuilder("CASE")
                If e.Args(0) IsNot Nothing Then sb.Append(" " & Ex(e.Args(0)))
                Dim otherT = If(e.Args(0) IsNot Nothing, TypeOfE(e.Args(0)), Nothing)
                For i = 1 To e.Args.Count - 2 Step 2
                    sb.Append(" WHEN " & If(e.Args(0) IsNot Nothing, Operand(e.Args(i), otherT), Ex(e.Args(i))) & " THEN " & Ex(e.Args(i + 1)))
                Next
                If e.Args(e.Args.Count - 1) IsNot Nothing Then sb.Append(" ELSE " & Ex(e.Args(e.Args.Count - 1)))
                sb.Append(" END")
                Return sb.ToString()
            Case EK.Subq : Return "(" & Sel(e.Sel, False, Nothing) & ")"
            Case EK.Exists : Return "EXISTS (" & Sel(e.Sel, False, Nothing) & ")"
            Case EK.InList
                Dim t = TypeOfE(e.Args(0))
                Dim items As New List(Of String)
                For i = 1 To e.Args.Count - 1 : items.Add(Operand(e.Args(i), t)) : Next
                Return "(" & Ex(e.Args(0)) & If(e.NotFlag, " NOT", "") & " IN (" & String.Join(", ", items) & "))"
            Case EK.InSel : Return "(" & Ex(e.Args(0)) & If(e.NotFlag, " NOT", "") & " IN (" & Sel(e.Sel, False, Nothing) & "))"
            Case EK.Between
                Dim t = TypeOfE(e.Args(0))
                Return "(" & Ex(e.Args(0)) & If(e.NotFlag, " NOT", "") & " BETWEEN " & Operand(e.Args(1), t) & " AND " & Operand(e.Args(2), t) & ")"
            Case EK.IsNull : Return "(" & Ex(e.Args(0)) & If(e.NotFlag, " IS NOT NULL)", " IS NULL)")
            Case EK.Cast
                Dim src = TypeOfE(e.Args(0))
                Return "tsql('convert', " & Lit(e.TypeArg.Text()) & ", " & Ex(e.Args(0)) & ", " & If(e.Args.Count > 1, Ex(e.Args(1)), "NULL") &
                       ", " & If(src IsNot Nothing, Lit(src.Text()), "NULL") & ")"
        End Select
        Throw New TsqlError(102, "Unsupported expression.")
    End Function

    Private Function VarRef(name As String) As String
        If name.StartsWith("@@") Then
            Select Case name.ToLowerInvariant()
                Case "@@identity" : Return "tsql('identity')"
                Case "@@rowcount" : Return "tsql('rowcount')"
                Case "@@error" : Return "tsql('error')"
                Case "@@trancount" : Return "tsql('trancount')"
                Case "@@spid" : Return "tsql('spid')"
                ' @@VERSION gives a fixed text here, unlike SQL Server, which reports the running
                ' server's version and build.
                Case "@@version" : Return Lit("Microsoft SQL Server 2012 (stand-in over SQLite " & Db.SqliteVersion & ")")
                ' @@SERVERNAME is always 'LOCALHOST' and @@LANGUAGE always 'us_english' in this
                ' stub, unlike SQL Server, which reports the instance name and the session
                ' language.
                Case "@@servername" : Return "'LOCALHOST'"
                Case "@@language" : Return "'us_english'"
                ' Always 7 here, unlike SQL Server, where @@DATEFIRST follows SET DATEFIRST and
                ' the session language.
                Case "@@datefirst" : Return "7"
                Case "@@max_precision" : Return "38"
                Case "@@textsize" : Return "2147483647"
                ' Always 0 here, unlike SQL Server, where @@FETCH_STATUS reflects the last cursor
                ' fetch, @@OPTIONS the session SET options and @@NESTLEVEL the procedure nesting
                ' depth.
                Case "@@fetch_status", "@@options", "@@nestlevel" : Return "0"
            End Select
            Return "NULL"
        End If
        Dim k = VarKey(name)
        Vars.Add(k)
        Return "@" & k
    End Function

    ' A value compared with something of type other: date and number strings are turned into what they mean.
    Private Function Operand(e As Expr, other As SqlType) As String
        If e.K = EK.Str AndAlso other IsNot Nothing Then
            Dim d As DateTime
            If other.IsDate AndAlso DateUtil.TryParse(e.Val, d) Then Return Lit(DateUtil.ToIso(d))
            Dim x As Double
            If other.IsNum AndAlso Double.TryParse(e.Val.Trim(), NumberStyles.Float, Inv, x) Then Return x.ToString("R", Inv)
        ElseIf e.K = EK.Str AndAlso other Is Nothing AndAlso DateUtil.LooksLikeDate(e.Val) Then
            Return Lit(DateUtil.ToIso(e.Val))
        End If
        If other IsNot Nothing AndAlso e.K <> EK.Col AndAlso e.K <> EK.Str Then
            Dim t = TypeOfE(e)
            If t IsNot Nothing AndAlso t.IsString Then
                If other.IsDate Then Return "tsql('dt', " & Ex(e) & ")"
                If other.IsNum Then Return "CAST(" & Ex(e) & " AS NUMERIC)"
            End If
        End If
        Return Ex(e)
    End Function

    Private Function BinEx(e As Expr) As String
        Dim a = e.Args(0), b = e.Args(1)
        Select Case e.Op
            Case "AND", "OR" : Return "(" & Ex(a) & " " & e.Op & " " & Ex(b) & ")"
            Case "=", "<>", "<", ">", "<=", ">="
                Dim ta = TypeOfE(a), tb = TypeOfE(b)
                Dim s = "(" & Operand(a, tb) & " " & e.Op & " " & Operand(b, ta)
                Dim numeric = (ta IsNot Nothing AndAlso (ta.IsNum OrElse ta.IsDate)) OrElse (tb IsNot Nothing AndAlso (tb.IsNum OrElse tb.IsDate))
                If a.K <> EK.Col AndAlso b.K <> EK.Col AndAlso Not numeric Then s &= " COLLATE NOCASE"
                Return s & ")"
            Case "LIKE"
                Dim s = "(" & Ex(a) & If(e.NotFlag, " NOT", "") & " LIKE " & Ex(b)
                If e.Args.Count > 2 Then s &= " ESCAPE " & Ex(e.Args(2))
                Return s & ")"
            Case "+", "-"
                Dim ta = TypeOfE(a), tb = TypeOfE(b)
                Dim sa = (ta IsNot Nothing AndAlso ta.IsString), sb = (tb IsNot Nothing AndAlso tb.IsString)
                Dim na = (ta IsNot Nothing AndAlso ta.IsNum), nb = (tb IsNot Nothing AndAlso tb.IsNum)
                Dim da = (ta IsNot Nothing AndAlso ta.IsDate), db = (tb IsNot Nothing AndAlso tb.IsDate)
                If e.Op = "+" AndAlso (sa OrElse sb) AndAlso Not (da OrElse db) Then Return "(" & Ex(a) & " || " & Ex(b) & ")"
                If da AndAlso nb Then Return "tsql('dateadd', 'day', " & If(e.Op = "-", "-", "") & "(" & Ex(b) & "), " & Ex(a) & ")"
                If db AndAlso na AndAlso e.Op = "+" Then Return "tsql('dateadd', 'day', " & Ex(a) & ", " & Ex(b) & ")"
                If na AndAlso nb Then Return "(" & Ex(a) & " " & e.Op & " " & Ex(b) & ")"
                Return "tsql('" & If(e.Op = "+", "add", "sub") & "', " & Ex(a) & ", " & Ex(b) & ")"
            Case "/"
                Dim ta = TypeOfE(a), tb = TypeOfE(b)
                Dim ints = ta IsNot Nothing AndAlso tb IsNot Nothing AndAlso ta.IsInt AndAlso tb.IsInt
                If Not ints AndAlso ((ta IsNot Nothing AndAlso ta.IsNum) OrElse (tb IsNot Nothing AndAlso tb.IsNum)) Then Return "tsql('div', CAST(" & Ex(a) & " AS REAL), " & Ex(b) & ")"
                Return "tsql('div', " & Ex(a) & ", " & Ex(b) & ")"
            Case "^" : Return "((" & Ex(a) & " | " & Ex(b) & ") - (" & Ex(a) & " & " & Ex(b) & "))"
        End Select
        Return "(" & Ex(a) & " " & e.Op & " " & Ex(b) & ")"
    End Function

    Private Function Args(e As Expr, Optional from As Integer = 0) As String
        Dim list As New List(Of String)
        For i = from To e.Args.Count - 1 : list.Add(Ex(e.Args(i))) : Next
        Return String.Join(", ", list)
    End Function

    Private Function Fn(e As Expr) As String
        Dim n = e.Op
        If n = "__store" Then Return Store(e.Args(0), e.TypeArg)
        If e.Parts.Length > 1 OrElse Db.Routine(n, True) IsNot Nothing Then
            If Db.Routine(n, True) Is Nothing Then Throw New TsqlError(4121, "Cannot find either column """ & e.Parts(0) & """ or the user-defined function or aggregate """ & String.Join(".", e.Parts) & """, or the name is ambiguous.")
            Return "tsql('udf', " & Lit(n) & If(e.Args.Count > 0, ", " & Args(e), "") & ")"
        End If
        Dim a = Args(e)
        Select Case n
            Case "count", "count_big"
                If e.Args.Count = 1 AndAlso e.Args(0).K = EK.Star Then Return "count(*)"
                Return "count(" & If(e.Distinct, "DISTINCT ", "") & a & ")"
            Case "sum", "avg", "min", "max"
                If e.Args.Count = 1 Then Return n & "(" & If(e.Distinct, "DISTINCT ", "") & a & ")"
            Case "isnull" : Return "ifnull(" & a & ")"
            Case "coalesce", "abs", "replace", "ltrim", "rtrim", "char" : Return n & "(" & a & ")"
            Case "nchar" : Return "char(" & a & ")"
            Case "substring" : Return "substr(" & a & ")"
            Case "left" : Return "substr(" & Ex(e.Args(0)) & ", 1, " & Ex(e.Args(1)) & ")"
            Case "round" : Return "tsql('round', " & a & ")"
            Case "floor", "ceiling", "sqrt", "exp", "sign", "power", "log", "log10", "pi", "sin", "cos"
                Return If(n = "ceiling", "ceil", If(n = "log", "ln", If(n = "power", "pow", n))) & "(" & a & ")"
            Case "ascii", "unicode" : Return "unicode(" & a & ")"
            ' Any seed argument is ignored here, unlike SQL Server, where RAND(seed) starts a
            ' repeatable sequence.
            Case "rand" : Return "((random() & 2147483647) / 2147483648.0)"
            Case "iif" : Return "(CASE WHEN " & Ex(e.Args(0)) & " THEN " & Ex(e.Args(1)) & " ELSE " & Ex(e.Args(2)) & " END)"
            Case "db_name" : Return Lit(Db.Name)
            ' Always 'dbo', with any argument ignored, in this stub, unlike SQL Server, which
            ' returns the current or given user or login name.
            Case "user_name", "suser_sname", "suser_name", "current_user", "system_user" : Return "'dbo'"
            ' Always an empty string here, unlike SQL Server, which returns the client workstation
            ' and application names.
            Case "host_name", "app_name" : Return "''"
            Case "concat" : Return "(" & String.Join(" || ", e.Args.Select(Function(x) "ifnull(" & Ex(x) & ", '')")) & ")"
            Case "getdate", "getutcdate", "sysdatetime", "len", "datalength", "upper", "lower", "right", "charindex", "patindex",
                 "space", "replicate", "reverse", "str", "datediff", "dateadd", "datepart", "datename", "year", "month", "day",
                 "newid", "isnumeric", "isdate", "object_id", "scope_identity", "ident_current", "quotename", "stuff"
                Return "tsql(" & Lit(If(n = "sysdatetime", "getdate", n)) & If(a <> "", ", " & a, "") & ")"
        End Select
        Throw New TsqlError(195, "'" & n & "' is not a recognized built-in function name.")
    End Function

    ' A value stored into a column of type t.
    Private Function Store(e As Expr, t As SqlType) As String
        If t Is Nothing Then Return Ex(e)
        If t.IsDate Then
            Dim d As DateTime
            If e.K = EK.Str AndAlso DateUtil.TryParse(e.Val, d) Then Return Lit(DateUtil.ToIso(d))
            Dim et = TypeOfE(e)
            If e.K = EK.Null OrElse (et IsNot Nothing AndAlso et.IsDate) Then Return Ex(e)
            Return "tsql('dt', " & Ex(e) & ")"
        End If
        If t.Name = "bit" Then
            Dim et = TypeOfE(e)
            If e.K = EK.Null OrElse e.K = EK.Num OrElse (et IsNot Nothing AndAlso et.Name = "bit") Then Return Ex(e)
            Return "tsql('bit', " & Ex(e) & ")"
        End If
        If t.IsNum AndAlso e.K = EK.Str Then Return Operand(e, t)
        Return Ex(e)
    End Function

    ' ---------------------------------------------------------------- SELECT
    Public Function TrSelect(s As SelectStmt) As Translated
        Dim cols As New List(Of OutCol)
        Dim assign As New List(Of String)
        Dim sql = Sel(s, True, cols, assign)
        Dim r = Done(sql)
        If assign.Count > 0 Then r.AssignVars = assign Else r.Cols = cols
        Return r
    End Function

    ' cols is filled for a result-producing SELECT (stars expanded, every column named).
    Private Function Sel(s As SelectStmt, top As Boolean, cols As List(Of OutCol), Optional assign As List(Of String) = Nothing) As String
        Scopes.Add(MakeScope(s.FromList))
        Try
            Dim sb As New StringBuilder("SELECT ")
            If s.Distinct Then sb.Append("DISTINCT ")
            Dim items As New List(Of String)
            Dim n = 0
            For Each it In s.Items
                If it.AssignVar IsNot Nothing AndAlso assign IsNot Nothing Then
                    assign.Add(it.AssignVar)
                    items.Add(Ex(it.E))
                ElseIf it.E.K = EK.Star AndAlso cols IsNot Nothing Then
                    For Each sc In StarSources(it.E)
                        For Each c In sc.Cols
                            items.Add(Q(sc.Ref) & "." & Q(c.Name) & " AS " & Q(c.Name))
                            cols.Add(MakeOut(c.Name, c, sc))
                        Next
                    Next
                ElseIf cols IsNot Nothing Then
                    n += 1
                    Dim name As String = it.AliasName
                    Dim src As Src = Nothing
                    Dim ci As ColInfo = Nothing
                    If it.E.K = EK.Col Then
                        ci = Resolve(it.E, src)
                        If name Is Nothing Then name = If(ci IsNot Nothing, ci.Name, it.E.Name)
                    End If
                    items.Add(Ex(it.E) & " AS " & Q(If(name, "__e" & n)))
                    Dim oc As OutCol
                    If ci IsNot Nothing Then
                        oc = MakeOut(If(name, ""), ci, src)
                    Else
                        oc = New OutCol With {.Name = If(name, ""), .Type = TypeOfE(it.E)}
                    End If
                    cols.Add(oc)
                Else
                    items.Add(Ex(it.E) & If(it.AliasName IsNot Nothing, " AS " & Q(it.AliasName), ""))
                End If
            Next
            If top AndAlso Browse AndAlso cols IsNot Nothing AndAlso s.UnionSel Is Nothing Then AddHiddenKeys(items, cols)
            sb.Append(String.Join(", ", items))
            If s.FromList.Count > 0 Then sb.Append(" FROM " & FromSql(s.FromList))
            If s.WhereE IsNot Nothing Then sb.Append(" WHERE " & Ex(s.WhereE))
            If s.GroupBy.Count > 0 Then sb.Append(" GROUP BY " & String.Join(", ", s.GroupBy.Select(Function(x) Ex(x))))
            If s.Having IsNot Nothing Then sb.Append(" HAVING " & Ex(s.Having))
            If s.UnionSel IsNot Nothing Then
                sb.Append(" " & s.UnionOp & " " & Sel(s.UnionSel, False, Nothing))
            End If
            If s.OrderBy.Count > 0 Then
                Dim ob As New List(Of String)
                For i = 0 To s.OrderBy.Count - 1
                    ob.Add(Ex(s.OrderBy(i)) & If(s.OrderDesc(i), " DESC", ""))
                Next
                sb.Append(" ORDER BY " & String.Join(", ", ob))
            End If
            If s.Top IsNot Nothing Then sb.Append(" LIMIT " & Ex(s.Top))
            Return sb.ToString()
        Finally
            Scopes.RemoveAt(Scopes.Count - 1)
        End Try
    End Function

    Private Function MakeOut(name As String, c As ColInfo, s As Src) As OutCol
        Dim o As New OutCol With {.Name = name, .Type = c.Type}
        If s IsNot Nothing AndAlso s.IsBase Then
            o.BaseTable = s.Table : o.BaseColumn = c.Name
            o.Nullable = Not c.NotNull : o.IsKey = c.IsKey : o.IsIdentity = c.IsIdentity
        End If
        Return o
    End Function

    ' Browse mode (CommandBehavior.KeyInfo): the key columns of every table read are returned, hidden if not asked for.
    Private Sub AddHiddenKeys(items As List(Of String), cols As List(Of OutCol))
        For Each sc In Scopes(Scopes.Count - 1)
            If Not sc.IsBase Then Continue For
            For Each c In sc.Cols
                If Not c.IsKey Then Continue For
                Dim have = cols.Any(Function(x) String.Equals(x.BaseTable, sc.Table, StringComparison.OrdinalIgnoreCase) AndAlso
                                                String.Equals(x.BaseColumn, c.Name, StringComparison.OrdinalIgnoreCase))
                If have Then Continue For
                items.Add(Q(sc.Ref) & "." & Q(c.Name) & " AS " & Q(c.Name))
                Dim o = MakeOut(c.Name, c, sc)
                o.Hidden = True
                cols.Add(o)
            Next
        Next
    End Sub

    Private Function FromSql(froms As List(Of FromItem)) As String
        Dim sb As New StringBuilder
        For Each f In froms
            Select Case f.JoinType
                Case "" 
                Case "," : sb.Append(", ")
                Case Else : sb.Append(" " & f.JoinType & " JOIN ")
            End Select
            If f.SubSel IsNot Nothing Then
                sb.Append("(" & Sel(f.SubSel, False, Nothing) & ")")
            Else
                sb.Append(Q(f.Table))
            End If
            If f.AliasName IsNot Nothing Then sb.Append(" AS " & Q(f.AliasName))
            If f.OnE IsNot Nothing Then sb.Append(" ON " & Ex(f.OnE))
        Next
        Return sb.ToString()
    End Function

    Public Function TrView(s As SelectStmt) As String
        Return Sel(s, False, Nothing)
    End Function

    ' ---------------------------------------------------------------- INSERT / UPDATE / DELETE
    Private Function TableCols(table As String) As List(Of ColInfo)
        Dim cols = Db.Columns(table)
        If cols Is Nothing OrElse Not Db.IsTable(table) Then Throw New TsqlError(208, "Invalid object name '" & table & "'.")
        Return cols
    End Function

    Private Shared Function FindCol(cols As List(Of ColInfo), name As String, table As String) As ColInfo
        For Each c In cols
            If String.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase) Then Return c
        Next
        Throw New TsqlError(207, "Invalid column name '" & name & "'.")
    End Function

    Public Function TrInsert(st As Stmt) As Translated
        Dim cols = TableCols(st.Table)
        Dim target As New List(Of ColInfo)
        If st.Cols.Count > 0 Then
            For Each c In st.Cols : target.Add(FindCol(cols, c, st.Table)) : Next
        Else
            target.AddRange(cols.Where(Function(c) Not c.IsIdentity))
        End If
        Dim sb As New StringBuilder("INSERT INTO " & Q(st.Table))
        Scopes.Add(New List(Of Src) From {New Src With {.Ref = st.Table, .Table = st.Table, .IsBase = True, .Cols = cols}})
        Try
            If st.DefaultValues Then
                sb.Append(" DEFAULT VALUES")
            ElseIf st.Sel IsNot Nothing Then
                sb.Append(" (" & String.Join(", ", target.Select(Function(c) Q(c.Name))) & ") ")
                Dim s = st.Sel
                If s.UnionSel Is Nothing AndAlso s.Items.Count = target.Count AndAlso Not s.Items.Any(Function(i) i.E.K = EK.Star) Then
                    ' convert each value to its column's type
                    Dim copy As New SelectStmt With {.Distinct = s.Distinct, .Top = s.Top, .FromList = s.FromList, .WhereE = s.WhereE,
                        .GroupBy = s.GroupBy, .Having = s.Having, .OrderBy = s.OrderBy, .OrderDesc = s.OrderDesc}
                    For i = 0 To s.Items.Count - 1
                        Dim w As New Expr(EK.Func) With {.Op = "__store", .Parts = {"__store"}, .TypeArg = target(i).Type}
                        w.Args.Add(s.Items(i).E)
                        copy.Items.Add(New SelItem With {.E = w})
                    Next
                    s = copy
                End If
                sb.Append(Sel(s, False, Nothing))
            Else
                ' DEFAULT in a single VALUES row leaves the column out
                If st.Rows.Count = 1 Then
                    ' Only a single VALUES row drops its DEFAULT columns; in a multi-row insert
                    ' DEFAULT ends up as NULL, unlike SQL Server, which stores each column's
                    ' default.
                    For i = st.Rows(0).Count - 1 To 0 Step -1
                        If st.Rows(0)(i).K = EK.DefaultV AndAlso i < target.Count Then target.RemoveAt(i) : st.Rows(0).RemoveAt(i)
                    Next
                End If
                sb.Append(" (" & String.Join(", ", target.Select(Function(c) Q(c.Name))) & ") VALUES ")
                Dim rows As New List(Of String)
                For Each row In st.Rows
                    If row.Count <> target.Count Then Throw New TsqlError(110, "There are fewer columns in the INSERT statement than values specified in the VALUES clause.")
                    Dim vals As New List(Of String)
                    For i = 0 To row.Count - 1 : vals.Add(Store(row(i), target(i).Type)) : Next
                    rows.Add("(" & String.Join(", ", vals) & ")")
                Next
                sb.Append(String.Join(", ", rows))
            End If
        Finally
            Scopes.RemoveAt(Scopes.Count - 1)
        End Try
        Dim r = Done(sb.ToString())
        If cols.Any(Function(c) c.IsIdentity) Then r.IdentityTable = st.Table
        Return r
    End Function

    Public Function TrUpdate(st As Stmt) As Translated
        Dim cols As List(Of ColInfo) = Nothing
        Dim froms As New List(Of FromItem)(st.FromList)
        Dim whereE = st.WhereE
        Dim targetAlias As String = Nothing
        Dim table = st.Table
        ' UPDATE x SET ... FROM t x JOIN u ON ...: x is the target; the other sources stay in FROM
        For i = 0 To froms.Count - 1
            If froms(i).SubSel Is Nothing AndAlso (String.Equals(froms(i).Ref, st.Table, StringComparison.OrdinalIgnoreCase) OrElse
                                                  String.Equals(froms(i).Table, st.Table, StringComparison.OrdinalIgnoreCase)) Then
                table = froms(i).Table : targetAlias = froms(i).AliasName
                cols = TableCols(table)
                whereE = AndE(froms(i).OnE, whereE)
                froms.RemoveAt(i)
                If froms.Count > 0 AndAlso i = 0 Then
                    froms(0) = New FromItem With {.Table = froms(0).Table, .SubSel = froms(0).SubSel, .AliasName = froms(0).AliasName}
                    whereE = AndE(st.FromList(1).OnE, whereE)
                End If
                Exit For
            End If
        Next
        If cols Is Nothing Then cols = TableCols(table)
        Dim scope As New List(Of Src) From {New Src With {.Ref = If(targetAlias, table), .Table = table, .IsBase = True, .Cols = cols}}
        Scopes.Add(scope)
        Try
            If froms.Count > 0 Then scope.AddRange(MakeScope(froms))
            Dim sets As New List(Of String)
            For i = 0 To st.Cols.Count - 1
                Dim c = FindCol(cols, st.Cols(i), table)
                sets.Add(Q(c.Name) & " = " & Store(st.Exprs(i), c.Type))
            Next
            Dim sb As New StringBuilder("UPDATE " & Q(table))
            If targetAlias IsNot Nothing Then sb.Append(" AS " & Q(targetAlias))
            sb.Append(" SET " & String.Join(", ", sets))
            If froms.Count > 0 Then sb.Append(" FROM " & FromSql(froms))
            If whereE IsNot Nothing Then sb.Append(" WHERE " & Ex(whereE))
            If st.Cond IsNot Nothing Then sb.Append(" LIMIT " & Ex(st.Cond))
            Return Done(sb.ToString())
        Finally
            Scopes.RemoveAt(Scopes.Count - 1)
        End Try
    End Function

    Private Shared Function AndE(a As Expr, b As Expr) As Expr
        If a Is Nothing Then Return b
        If b Is Nothing Then Return a
        Dim e As New Expr(EK.Binary) With {.Op = "AND"}
        e.Args.Add(a) : e.Args.Add(b)
        Return e
    End Function

    Public Function TrDelete(st As Stmt) As Translated
        Dim refName = st.Table
        For Each f In st.FromList
            If f.Table IsNot Nothing AndAlso String.Equals(f.Ref, refName, StringComparison.OrdinalIgnoreCase) Then st.Table = f.Table
        Next
        Dim cols = TableCols(st.Table)
        If st.FromList.Count = 0 Then
            Scopes.Add(New List(Of Src) From {New Src With {.Ref = st.Table, .Table = st.Table, .IsBase = True, .Cols = cols}})
            Try
                Dim sql = "DELETE FROM " & Q(st.Table)
                If st.WhereE IsNot Nothing Then sql &= " WHERE " & Ex(st.WhereE)
                If st.Cond IsNot Nothing Then sql &= " LIMIT " & Ex(st.Cond)
                Return Done(sql)
            Finally
                Scopes.RemoveAt(Scopes.Count - 1)
            End Try
        End If
        ' DELETE t FROM t JOIN ...: the rows are picked by a SELECT of their rowids
        Dim pick As New SelectStmt With {.FromList = st.FromList, .WhereE = st.WhereE, .Top = st.Cond}
        pick.Items.Add(New SelItem With {.E = New Expr(EK.Col) With {.Parts = {refName, "rowid"}}})
        Dim inner = Sel(pick, False, Nothing)
        Return Done("DELETE FROM " & Q(st.Table) & " WHERE rowid IN (" & inner & ")")
    End Function

    ' ---------------------------------------------------------------- DDL
    Public Function ColumnDef(c As Stmt, forAlter As Boolean, ByRef identityCol As String, ByRef seed As Long) As String
        If c.Cond IsNot Nothing Then Return Q(c.Table) & " GENERATED ALWAYS AS (" & Ex(c.Cond) & ") VIRTUAL"
        Dim t = c.Types(0)
        If c.Words.Contains("IDENTITY") Then
            identityCol = c.Table
            Dim sw = c.Words.FirstOrDefault(Function(w) w.StartsWith("SEED="))
            If sw IsNot Nothing Then seed = CLng(Val(sw.Substring(5)))
            ' IDENTITY always becomes an integer primary key here and only the seed is read,
            ' unlike SQL Server, where an identity column keeps its declared type, honours its
            ' increment and is not a key by itself.
            Return Q(c.Table) & " INTEGER PRIMARY KEY AUTOINCREMENT"
        End If
        Dim sb As New StringBuilder(Q(c.Table) & " " & t.Text())
        If t.IsString Then sb.Append(" COLLATE NOCASE")
        If c.Words.Contains("NOT NULL") Then sb.Append(" NOT NULL")
        ' When a column is added, PRIMARY KEY and UNIQUE are left out here, unlike SQL Server,
        ' which accepts these constraints in ALTER TABLE ADD.
        If Not forAlter AndAlso c.Words.Contains("PRIMARY KEY") Then sb.Append(" PRIMARY KEY")
        If Not forAlter AndAlso c.Words.Contains("UNIQUE") Then sb.Append(" UNIQUE")
        If c.Exprs(0) IsNot Nothing Then
            Dim d = c.Exprs(0)
            ' When a column is added, a non-constant default is dropped here, unlike SQL Server,
            ' which applies it.
            If forAlter AndAlso d.K <> EK.Num AndAlso d.K <> EK.Str AndAlso d.K <> EK.Null Then
                ' SQLite adds columns only with constant defaults
            Else
                sb.Append(" DEFAULT (" & Store(d, t) & ")")
            End If
        End If
        Return sb.ToString()
    End Function

    Public Function TrCreateTable(st As Stmt, ByRef identityCol As String, ByRef seed As Long) As String
        Dim defs As New List(Of String)
        Dim pk As List(Of String) = Nothing
        Dim extra As New List(Of String)
        For Each c In st.Stmts
            If c.Table IsNot Nothing Then
                defs.Add(ColumnDef(c, False, identityCol, seed))
            ElseIf c.Words.Count > 0 Then
                Select Case c.Words(0)
                    Case "PRIMARY" : pk = c.Cols
                    Case "UNIQUE" : extra.Add("UNIQUE (" & String.Join(", ", c.Cols.Select(Function(x) Q(x))) & ")")
                End Select
            End If
        Next
        If pk IsNot Nothing Then
            If identityCol IsNot Nothing AndAlso pk.Count = 1 AndAlso String.Equals(pk(0), identityCol, StringComparison.OrdinalIgnoreCase) Then
                ' already the key
            Else
                ' With an identity column, a declared table PRIMARY KEY becomes only UNIQUE here,
                ' unlike SQL Server, where it stays the primary key.
                extra.Add(If(identityCol Is Nothing, "PRIMARY KEY", "UNIQUE") & " (" & String.Join(", ", pk.Select(Function(x) Q(x))) & ")")
            End If
        End If
        defs.AddRange(extra)
        Return "CREATE TABLE " & Q(st.Table) & " (" & String.Join(", ", defs) & ")"
    End Function
End Class
