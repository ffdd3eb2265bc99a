' Stand-in for Microsoft SQL Server, for running the project here: the databases (one SQLite file each,
' created from the .sql files of db/ when missing), the client sessions, and the per-session undo log.
' All requests run one at a time under Engine.Lock on one SQLite connection per database, with no SQLite
' transaction left open between requests: a session's transaction is kept as an undo log (temp triggers
' record the inverse of every row change it makes) that ROLLBACK replays, so other sessions never wait.

Public Module Engine
    Public ReadOnly Lock As New Object
    Public Current As Session
    Public PendingError As Exception
    Public DataDir As String
    Public DbDir As String
    Public BackupDir As String
    Private ReadOnly Dbs As New Dictionary(Of String, Database)(StringComparer.OrdinalIgnoreCase)

    Public Function GetDb(name As String) As Database
        If String.IsNullOrEmpty(name) Then name = "master"
        Dim db As Database = Nothing
        ' Any name opens a database, made on the spot as a new SQLite file (filled from db/ unless
        ' it is master), where SQL Server reports that a database which does not exist cannot be
        ' opened.
        If Not Dbs.TryGetValue(name, db) Then
            db = New Database(name)
            Dbs(name) = db
        End If
        Return db
    End Function

    ' A Windows path as the code gives it ("D:\Bak\x.bak") as a path here ("/Bak/x.bak").
    Public Function MapPath(p As String) As String
        If p Is Nothing Then Return Nothing
        p = p.Replace("\"c, "/"c)
        If p.Length >= 2 AndAlso p(1) = ":"c AndAlso Char.IsLetter(p(0)) Then p = p.Substring(2)
        If p = "" Then p = "/"
        Return p
    End Function

    Public Iterator Function SplitBatches(text As String) As IEnumerable(Of String)
        Dim sb As New StringBuilder
        For Each line In text.Replace(vbCrLf, vbLf).Split(ChrW(10))
            ' A count after GO is matched and dropped, so the batch before it runs once; the SQL
            ' Server tools run it that many times (GO 3 runs it three times).
            If Regex.IsMatch(line, "^\s*GO\s*(\d+\s*)?$", RegexOptions.IgnoreCase) Then
                If sb.ToString().Trim() <> "" Then Yield sb.ToString()
                sb.Clear()
            Else
                sb.Append(line).Append(ChrW(10))
            End If
        Next
        If sb.ToString().Trim() <> "" Then Yield sb.ToString()
    End Function
End Module

Public Class Database
    Public ReadOnly Name As String
    Public ReadOnly File As String
    Public ReadOnly Conn As SqliteConnection
    Public SchemaVer As Integer
    Public SqliteVersion As String
    Private Tables As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
    Private Views As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly ColCache As New Dictionary(Of String, List(Of ColInfo))(StringComparer.OrdinalIgnoreCase)
    Private GlobalTypes As Dictionary(Of String, SqlType)
    Private ReadOnly Objects As New Dictionary(Of String, String())(StringComparer.OrdinalIgnoreCase)   ' name -> {type, text}
    Private ReadOnly RoutineCache As New Dictionary(Of String, RoutineDef)(StringComparer.OrdinalIgnoreCase)

    Public Sub New(name As String)
        Me.Name = name
        File = Path.Combine(DataDir, name.ToLowerInvariant() & ".sqlite")
        Dim isNew = Not IO.File.Exists(File)
        Conn = New SqliteConnection("Data Source=" & File)
        Conn.Open()
        Exec("PRAGMA synchronous=OFF")
        Exec("CREATE TABLE IF NOT EXISTS __tsql_objects (name TEXT PRIMARY KEY COLLATE NOCASE, type TEXT, body TEXT)")
        Exec("CREATE TEMP TABLE __undo (id INTEGER PRIMARY KEY AUTOINCREMENT, sid INTEGER, sql TEXT)")
        SqliteVersion = CStr(Scalar("SELECT sqlite_version()"))
        LoadSchema()
        If isNew AndAlso Not name.Equals("master", StringComparison.OrdinalIgnoreCase) AndAlso DbDir IsNot Nothing AndAlso Directory.Exists(DbDir) Then
            CreateFromScripts()
        End If
    End Sub

    Public Function Exec(sql As String) As Integer
        Using cmd = Conn.CreateCommand()
            cmd.CommandText = sql
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    Public Function Scalar(sql As String, ParamArray args() As Object) As Object
        Using cmd = Conn.CreateCommand()
            cmd.CommandText = sql
            For i = 0 To args.Length - 1
                cmd.Parameters.Add(New SqliteParameter("@p" & i, If(args(i), DBNull.Value)))
            Next
            Dim r = cmd.ExecuteScalar()
            Return If(TypeOf r Is DBNull, Nothing, r)
        End Using
    End Function

    Private Sub CreateFromScripts()
        Console.WriteLine("Creating database " & Name & " from " & DbDir)
        Dim s As New Session(Me) With {.Id = 0}
        Dim saved = Current
        Dim files = Directory.GetFiles(DbDir, "*.sql", SearchOption.AllDirectories).OrderBy(Function(f) f.Substring(DbDir.Length), StringComparer.Ordinal)
        Exec("BEGIN")
        Try
            For Each f In files
                For Each batch In SplitBatches(IO.File.ReadAllText(f))
                    s.Out.Errors.Clear()
                    SyncLock Engine.Lock
                        Current = s
                        s.R.RunBatch(batch, New Frame)
                    End SyncLock
                    For Each e In s.Out.Errors
                        Console.WriteLine(Path.GetFileName(f) & ": " & e & vbLf & "  in batch: " & batch.Trim().Split(ChrW(10))(0))
                    Next
                Next
            Next
        Finally
            Exec("COMMIT")
            Current = saved
        End Try
    End Sub

    ' ---------------------------------------------------------------- schema
    Public Sub LoadSchema()
        SchemaVer += 1
        Tables.Clear() : Views.Clear() : ColCache.Clear() : RoutineCache.Clear() : Objects.Clear()
        GlobalTypes = Nothing
        Using cmd = Conn.CreateCommand()
            cmd.CommandText = "SELECT type, name FROM sqlite_master WHERE type IN ('table','view') AND name NOT LIKE 'sqlite%' AND name NOT LIKE '\_\_%' ESCAPE '\'"
            Using r = cmd.ExecuteReader()
                While r.Read()
                    If r.GetString(0) = "table" Then Tables.Add(r.GetString(1)) Else Views.Add(r.GetString(1))
                End While
            End Using
            cmd.CommandText = "SELECT name, type, body FROM __tsql_objects"
            Using r = cmd.ExecuteReader()
                While r.Read()
                    Objects(r.GetString(0)) = {r.GetString(1), r.GetString(2)}
                End While
            End Using
        End Using
        For Each t In Tables : MakeUndoTriggers(t) : Next
    End Sub

    Public Function IsTable(name As String) As Boolean
        Return name IsNot Nothing AndAlso Tables.Contains(name)
    End Function

    Public Function ObjectExists(name As String) As Boolean
        Return Tables.Contains(name) OrElse Views.Contains(name) OrElse Objects.ContainsKey(name)
    End Function

    Public Function ObjectType(name As String) As String
        If Tables.Contains(name) Then Return "TABLE"
        Dim o As String() = Nothing
        If Objects.TryGetValue(name, o) Then Return o(0)
        If Views.Contains(name) Then Return "VIEW"
        Return Nothing
    End Function

    ' The columns of a table or view (Nothing when there is none of that name).
    Public Function Columns(name As String) As List(Of ColInfo)
        Dim list As List(Of ColInfo) = Nothing
        If ColCache.TryGetValue(name, list) Then Return list
        If Tables.Contains(name) Then
            list = New List(Of ColInfo)
            Dim sql = CStr(Scalar("SELECT sql FROM sqlite_master WHERE name = @p0 COLLATE NOCASE", name))
            Dim auto = sql IsNot Nothing AndAlso sql.ToUpperInvariant().Contains("AUTOINCREMENT")
            Using cmd = Conn.CreateCommand()
                cmd.CommandText = "PRAGMA table_info(" & Translator.Q(name) & ")"
                Using r = cmd.ExecuteReader()
                    While r.Read()
                        Dim decl = If(r.IsDBNull(2), "", r.GetString(2))
                        Dim c As New ColInfo With {.Name = r.GetString(1), .NotNull = r.GetInt64(3) <> 0, .IsKey = r.GetInt64(5) <> 0}
                        c.IsIdentity = c.IsKey AndAlso auto AndAlso decl.Equals("INTEGER", StringComparison.OrdinalIgnoreCase)
                        c.Type = If(SqlType.Parse(decl), New SqlType("nvarchar", 4000))
                        If c.IsIdentity Then c.NotNull = True
                        list.Add(c)
                    End While
                End Using
            End Using
        ElseIf Views.Contains(name) Then
            ColCache(name) = New List(Of ColInfo)      ' guards against a view reading itself
            Dim o As String() = Nothing
            If Objects.TryGetValue(name, o) Then
                Dim vn As String = Nothing
                list = New Translator(Me, Function(k) Nothing).SelectColumns(New Parser(o(1)).ParseViewDef(vn))
            Else
                list = New List(Of ColInfo)
            End If
        Else
            Return Nothing
        End If
        ColCache(name) = list
        Return list
    End Function

    ' The type of a column found by its name alone (the code's column names carry their table's prefix).
    Public Function GlobalColumnType(col As String) As SqlType
        If GlobalTypes Is Nothing Then
            GlobalTypes = New Dictionary(Of String, SqlType)(StringComparer.OrdinalIgnoreCase)
            For Each t In Tables
                For Each c In Columns(t)
                    If Not GlobalTypes.ContainsKey(c.Name) Then GlobalTypes(c.Name) = c.Type
                Next
            Next
        End If
        Dim r As SqlType = Nothing
        GlobalTypes.TryGetValue(col, r)
        Return r
    End Function

    Public Function Routine(name As String, functionOnly As Boolean) As RoutineDef
        Dim o As String() = Nothing
        If Not Objects.TryGetValue(name, o) Then Return Nothing
        If o(0) <> "PROCEDURE" AndAlso o(0) <> "FUNCTION" Then Return Nothing
        If functionOnly AndAlso o(0) <> "FUNCTION" Then Return Nothing
        Dim r As RoutineDef = Nothing
        If Not RoutineCache.TryGetValue(name, r) Then
            r = New Parser(o(1)).ParseRoutine()
            RoutineCache(name) = r
        End If
        Return r
    End Function

    Public Sub SaveObject(name As String, type As String, text As String)
        Using cmd = Conn.CreateCommand()
            cmd.CommandText = "INSERT OR REPLACE INTO __tsql_objects (name, type, body) VALUES (@n, @t, @b)"
            cmd.Parameters.Add(New SqliteParameter("@n", name))
            cmd.Parameters.Add(New SqliteParameter("@t", type))
            cmd.Parameters.Add(New SqliteParameter("@b", text))
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Sub DropObject(name As String)
        Using cmd = Conn.CreateCommand()
            cmd.CommandText = "DELETE FROM __tsql_objects WHERE name = @n"
            cmd.Parameters.Add(New SqliteParameter("@n", name))
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ' ---------------------------------------------------------------- undo log
    Private Sub MakeUndoTriggers(table As String)
        Dim names As New List(Of String)
        Dim aliasCol As String = Nothing
        Using cmd = Conn.CreateCommand()
            cmd.CommandText = "PRAGMA table_info(" & Translator.Q(table) & ")"
            Using r = cmd.ExecuteReader()
                While r.Read()
                    Dim decl = If(r.IsDBNull(2), "", r.GetString(2))
                    If r.GetInt64(5) = 1 AndAlso decl.Equals("INTEGER", StringComparison.OrdinalIgnoreCase) Then aliasCol = r.GetString(1) Else names.Add(r.GetString(1))
                End While
            End Using
        End Using
        Dim qt = Translator.Q(table).Replace("'", "''")
        Dim ins = "'DELETE FROM " & qt & " WHERE rowid=' || NEW.rowid"
        Dim del = "'INSERT INTO " & qt & " (rowid" & String.Concat(names.Select(Function(n) "," & Translator.Q(n).Replace("'", "''"))) &
                  ") VALUES (' || OLD.rowid" & String.Concat(names.Select(Function(n) " || ',' || quote(OLD." & Translator.Q(n) & ")")) & " || ')'"
        Dim upd = "'UPDATE " & qt & " SET rowid=' || OLD.rowid" &
                  String.Concat(names.Select(Function(n) " || '," & Translator.Q(n).Replace("'", "''") & "=' || quote(OLD." & Translator.Q(n) & ")")) &
                  " || ' WHERE rowid=' || NEW.rowid"
        Dim kinds = {"INSERT", "DELETE", "UPDATE"}
        Dim bodies = {ins, del, upd}
        For i = 0 To 2
            Dim trig = Translator.Q("__u" & i & "_" & table)
            Exec("DROP TRIGGER IF EXISTS temp." & trig)
            Exec("CREATE TEMP TRIGGER " & trig & " AFTER " & kinds(i) & " ON " & Translator.Q(table) &
                 " WHEN tsql('txsid') IS NOT NULL BEGIN INSERT INTO __undo (sid, sql) VALUES (tsql('txsid'), " & bodies(i) & "); END")
        Next
    End Sub

    ''' <summary>
    ''' Commit only forgets the undo rows: each change was written on the shared connection when its
    ''' statement ran, so other sessions could already read it before COMMIT, where SQL Server under
    ''' its default read committed isolation makes them wait for the commit.
    ''' </summary>
    Public Sub Commit(sid As Integer)
        Scalar("DELETE FROM __undo WHERE sid = @p0", CLng(sid))
    End Sub

    Public Sub Rollback(sid As Integer)
        Dim list As New List(Of String)
        Using cmd = Conn.CreateCommand()
            cmd.CommandText = "SELECT sql FROM __undo WHERE sid = @s ORDER BY id DESC"
            cmd.Parameters.Add(New SqliteParameter("@s", CLng(sid)))
            Using r = cmd.ExecuteReader()
                While r.Read() : list.Add(r.GetString(0)) : End While
            End Using
        End Using
        For Each undo In list
            Try
                Exec(undo)
            Catch ex As SqliteException
                Console.WriteLine("rollback of session " & sid & ": " & ex.Message)
            End Try
        Next
        Commit(sid)
    End Sub
End Class

' One client connection (or the session that loads db/).
Public Class Session
    Private Shared LastId As Integer = 50
    Private Shared LastTran As Long = 0
    Public Id As Integer
    Public Db As Database
    Public NoCount As Boolean
    Public FmtOnly As Boolean
    Public Browse As Boolean
    Public TranCount As Integer
    Public TranId As Long
    Public Identity As Object
    Public RowCount As Long
    Public LastErr As Integer
    Public Out As New TdsOut
    Public Interrupted As Func(Of Boolean)
    Public ReadOnly R As Runner

    Public Sub New(db As Database)
        Me.Db = db
        Id = Interlocked.Increment(LastId)
        R = New Runner(Me)
    End Sub

    Public Sub BeginTran()
        If TranCount = 0 Then
            TranId = Interlocked.Increment(LastTran)
            Out.EnvTran(8, TranId)
        End If
        TranCount += 1
    End Sub

    Public Sub CommitTran()
        If TranCount = 0 Then Throw New TsqlError(3902, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.")
        TranCount -= 1
        If TranCount = 0 Then
            Db.Commit(Id)
            Out.EnvTran(9, TranId)
        End If
    End Sub

    Public Sub RollbackTran()
        If TranCount = 0 Then Throw New TsqlError(3903, "The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.")
        TranCount = 0
        Db.Rollback(Id)
        Out.EnvTran(10, TranId)
    End Sub
End Class

' tsql(name, args...): the T-SQL built-in functions and the session values, for SQLite.
<SqliteFunction(Name:="tsql", Arguments:=-1, FuncType:=FunctionType.Scalar)>
Public Class TsqlFunction
    Inherits SqliteFunction

    Public Overrides Function Invoke(args() As Object) As Object
        Try
            Dim a(args.Length - 2) As Object
            For i = 1 To args.Length - 1
                a(i - 1) = If(TypeOf args(i) Is DBNull, Nothing, args(i))
            Next
            Dim r = Builtins.CallBuiltin(CStr(args(0)), a)
            If r Is Nothing Then Return DBNull.Value
            Return r
        Catch ex As Exception
            If PendingError Is Nothing Then PendingError = ex
            Return DBNull.Value
        End Try
    End Function
End Class

' NOCASE and like(): case-insensitive for every letter (á = Á), as SQL Server's default collation
' compares; SQLite's own NOCASE and LIKE fold ASCII letters only.
<SqliteFunction(Name:="NOCASE", FuncType:=FunctionType.Collation)>
Public Class NoCaseCollation
    Inherits SqliteFunction

    Public Overrides Function Compare(param1 As String, param2 As String) As Integer
        ' The comparison is ordinal on upper-cased characters, so sorting puts accented letters
        ' after Z (Ábc after Zed), where SQL Server's default collation sorts them with their base
        ' letter; trailing spaces also count here ('a' differs from 'a '), where SQL Server pads
        ' the shorter string before comparing.
        Return String.Compare(param1, param2, StringComparison.OrdinalIgnoreCase)
    End Function
End Class

<SqliteFunction(Name:="like", Arguments:=-1, FuncType:=FunctionType.Scalar)>
Public Class LikeFunction
    Inherits SqliteFunction

    Public Overrides Function Invoke(args() As Object) As Object
        If TypeOf args(0) Is DBNull OrElse TypeOf args(1) Is DBNull Then Return DBNull.Value
        Dim pattern = CStr(args(0)), esc = If(args.Length > 2 AndAlso Not TypeOf args(2) Is DBNull, CStr(args(2)), "")
        Dim rx As New Text.StringBuilder("^")
        Dim i = 0
        Do While i < pattern.Length
            Dim c = pattern(i)
            If esc <> "" AndAlso c = esc(0) AndAlso i + 1 < pattern.Length Then
                i += 1 : rx.Append(Text.RegularExpressions.Regex.Escape(pattern(i)))
            ElseIf c = "%"c Then
                rx.Append(".*")
            ElseIf c = "_"c Then
                rx.Append(".")
            Else
                ' A [ is escaped like any other character, so [a-c] and [^x] match that literal
                ' text here, where SQL Server's LIKE reads them as a character range and an
                ' excluded set.
                rx.Append(Text.RegularExpressions.Regex.Escape(c))
            End If
            i += 1
        Loop
        Return If(Text.RegularExpressions.Regex.IsMatch(Convert.ToString(args(1)), rx.Append("$").ToString(), Text.RegularExpressions.RegexOptions.IgnoreCase Or Text.RegularExpressions.RegexOptions.Singleline Or Text.RegularExpressions.RegexOptions.CultureInvariant), 1, 0)
    End Function
End Class
