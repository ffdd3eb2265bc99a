' Stand-in for Microsoft SQL Server, for running the project here: runs T-SQL batches, stored procedures
' and scalar functions statement by statement (variables, IF/WHILE/BEGIN...END, RETURN, EXEC, RAISERROR,
' transactions, DDL), sending each statement's SQL to SQLite through the Translator, plus the system
' procedures the code calls (sp_executesql, xp_fileexist, xp_fixeddrives, xp_subdirs,
' xp_instance_regread) and BACKUP DATABASE.

Public Class VarSlot
    Public Type As SqlType
    Public Value As Object
End Class

Public Class Frame
    Public ReadOnly Vars As New Dictionary(Of String, VarSlot)
    Public InProc As Boolean
    Public IsFunction As Boolean
    Public ScopeIdentity As Object
    Public ReturnValue As Object
    Public ProcName As String = ""
    Public Depth As Integer
End Class

Public Enum Flow
    Normal
    Brk
    Cont
    Ret
End Enum

Public Class ResultSet
    Public Cols As New List(Of OutCol)
    Public Rows As New List(Of Object())
End Class

Public Class AbortBatch
    Inherits Exception
End Class

Public Class Runner
    Private ReadOnly S As Session
    Public CurFrame As Frame
    Private ReadOnly ExprCache As New Dictionary(Of Expr, Translated)
    Private ExprCacheKey As Object
    Private ExprCacheVer As Integer

    Public Sub New(s As Session)
        Me.S = s
    End Sub

    Private ReadOnly Property Db As Database
        Get
            Return S.Db
        End Get
    End Property

    ' ---------------------------------------------------------------- entry points
    Public Sub RunBatch(sql As String, f As Frame)
        Dim list As List(Of Stmt)
        Try
            list = New Parser(sql).ParseBatch()
        Catch ex As TsqlError
            Report(ex, f, 1)
            Return
        End Try
        Try
            RunList(list, f)
        Catch ex As AbortBatch
        End Try
    End Sub

    ' An RPC request: a stored procedure by name (or sp_executesql) with the client's parameters.
    Public Sub Rpc(name As String, args As List(Of ExecArg))
        Dim f As New Frame
        Dim status As Long = 0
        Try
            status = CallProc(name, args, f)
        Catch ex As TsqlError
            Report(ex, New Frame With {.InProc = True}, 1)
        Catch ex As SqliteException
            Report(FromSqlite(ex), New Frame With {.InProc = True}, 1)
        Catch ex As AbortBatch
        End Try
        S.Out.ReturnStatus(CInt(status))
        For i = 0 To args.Count - 1
            Dim a = args(i)
            If a.IsOutput Then
                Dim t = If(a.ClientType, If(a.Type, New SqlType("nvarchar", 4000)))
                Dim v As Object = Nothing
                Try
                    v = t.Coerce(a.Value)
                Catch ex As TsqlError
                End Try
                S.Out.ReturnValue(i, a.OutName, t, v)
            End If
        Next
    End Sub

    Public Function RunList(list As List(Of Stmt), f As Frame) As Flow
        For Each st In list
            Dim fl = RunOne(st, f)
            If fl <> Flow.Normal Then Return fl
        Next
        Return Flow.Normal
    End Function

    Private Function RunOne(st As Stmt, f As Frame) As Flow
        ' the client sends nothing during a request but an ATTENTION: stop the batch
        If S.Interrupted IsNot Nothing AndAlso S.Interrupted() Then Throw New AbortBatch
        Try
            Return Exec(st, f)
        Catch ex As TsqlError When Not f.IsFunction
            Report(ex, f, st.Line)
            If ex.Number = 8000000 Then Throw New AbortBatch
        Catch ex As SqliteException When Not f.IsFunction
            Report(FromSqlite(ex), f, st.Line)
        End Try
        Return Flow.Normal
    End Function

    Private Sub Report(ex As TsqlError, f As Frame, line As Integer)
        Dim num = If(ex.Number = 8000000, 50000, ex.Number)
        S.LastErr = num
        S.Out.Message(ex.Severity >= 11, num, ex.State, ex.Severity, ex.Message, f.ProcName, line)
        If ex.Severity >= 11 Then S.Out.Done(f.InProc, 0, -1, True)
    End Sub

    Public Shared Function FromSqlite(ex As SqliteException) As TsqlError
        Dim lines = ex.Message.Split(ChrW(10))
        Dim m = lines(lines.Length - 1).Trim()
        If m.StartsWith("no such table: ") Then Return New TsqlError(208, "Invalid object name '" & m.Substring(15) & "'.")
        If m.StartsWith("no such column: ") Then Return New TsqlError(207, "Invalid column name '" & m.Substring(16) & "'.")
        If m.StartsWith("UNIQUE constraint failed") OrElse m.Contains("PRIMARY KEY must be unique") Then
            ' Constraint errors carry SQLite's own text, such as the failing table.column, instead
            ' of SQL Server's constraint name, object and duplicate key value. Any message not
            ' matched above becomes error 8180 with SQLite's text.
            Return New TsqlError(2627, "Violation of PRIMARY KEY or UNIQUE KEY constraint. Cannot insert duplicate key (" & m & ").", 14)
        End If
        If m.StartsWith("NOT NULL constraint failed: ") Then
            Dim tc = m.Substring(28).Split("."c)
            Return New TsqlError(515, "Cannot insert the value NULL into column '" & tc(tc.Length - 1) & "', table '" & tc(0) & "'; column does not allow nulls.")
        End If
        If m.Contains("syntax error") Then Return New TsqlError(102, "Incorrect syntax (" & m & ").", 15)
        Return New TsqlError(8180, m)
    End Function

    Private Sub CheckPending()
        If PendingError IsNot Nothing Then
            Dim e = PendingError
            PendingError = Nothing
            If TypeOf e Is TsqlError OrElse TypeOf e Is AbortBatch Then Throw e
            If TypeOf e Is SqliteException Then Throw FromSqlite(CType(e, SqliteException))
            Throw New TsqlError(8180, e.Message)
        End If
    End Sub

    ' ---------------------------------------------------------------- variables and expressions
    Private Shared Function Slot(name As String, f As Frame) As VarSlot
        Dim v As VarSlot = Nothing
        If f.Vars.TryGetValue(Translator.VarKey(name), v) Then Return v
        Throw New TsqlError(137, "Must declare the scalar variable """ & name & """.")
    End Function

    Private Function NewTranslator(f As Frame) As Translator
        Return New Translator(Db, Function(k)
                                      Dim v As VarSlot = Nothing
                                      Return If(f.Vars.TryGetValue(k, v), v.Type, Nothing)
                                  End Function, S.Browse)
    End Function

    Private Function Cmd(tr As Translated, f As Frame) As SqliteCommand
        Dim c = Db.Conn.CreateCommand()
        c.CommandText = tr.Sql
        For Each k In tr.Vars
            Dim v As VarSlot = Nothing
            If Not f.Vars.TryGetValue(k, v) Then Throw New TsqlError(137, "Must declare the scalar variable ""@" & k & """.")
            c.Parameters.Add(New SqliteParameter("@" & k, If(v.Value, DBNull.Value)))
        Next
        CurFrame = f
        Return c
    End Function

    Private Function ExprTr(e As Expr, f As Frame, cond As Boolean) As Translated
        If ExprCacheKey IsNot Db OrElse ExprCacheVer <> Db.SchemaVer Then
            ExprCache.Clear() : ExprCacheKey = Db : ExprCacheVer = Db.SchemaVer
        End If
        Dim tr As Translated = Nothing
        If Not ExprCache.TryGetValue(e, tr) Then
            Dim t = NewTranslator(f)
            tr = t.TrExpr(e)
            If cond Then tr.Sql = "SELECT CASE WHEN " & tr.Sql.Substring(7) & " THEN 1 ELSE 0 END"
            ExprCache(e) = tr
        End If
        Return tr
    End Function

    Public Function Eval(e As Expr, f As Frame) As Object
        Select Case e.K
            Case EK.Null, EK.DefaultV : Return Nothing
            Case EK.Str : Return e.Val
            Case EK.Num
                Dim l As Long
                If Long.TryParse(e.Op, l) Then Return l
                Return Double.Parse(e.Op, Inv)
            Case EK.Var
                If Not e.Op.StartsWith("@@") Then Return Slot(e.Op, f).Value
        End Select
        Return RunScalar(ExprTr(e, f, False), f)
    End Function

    Private Function EvalCond(e As Expr, f As Frame) As Boolean
        Dim v = RunScalar(ExprTr(e, f, True), f)
        Return v IsNot Nothing AndAlso Conv.ToLng(v) = 1
    End Function

    Private Function RunScalar(tr As Translated, f As Frame) As Object
        Dim outer = CurFrame
        Try
            Using c = Cmd(tr, f)
                Dim r As Object
                Using rd = c.ExecuteReader()
                    r = If(rd.Read(), GetVal(rd, 0), Nothing)
                End Using
                CheckPending()
                Return r
            End Using
        Finally
            CurFrame = outer
        End Try
    End Function

    Private Shared Function GetVal(r As SqliteDataReader, i As Integer) As Object
        If r.IsDBNull(i) Then Return Nothing
        Try
            Return Conv.ToStore(r.GetValue(i))
        Catch ex As Exception
            Try
                Return r.GetString(i)
            Catch ex2 As Exception
                Return Nothing
            End Try
        End Try
    End Function

    ' ---------------------------------------------------------------- statements
    Private Function Exec(st As Stmt, f As Frame) As Flow
        Select Case st.K
            Case SK.SSelect : ExecSelect(st, f)
            Case SK.SInsert, SK.SUpdate, SK.SDelete : ExecDml(st, f)
            Case SK.SDeclare
                For i = 0 To st.Names.Count - 1
                    Dim k = Translator.VarKey(st.Names(i))
                    Dim v As VarSlot = Nothing
                    If Not f.Vars.TryGetValue(k, v) Then
                        v = New VarSlot With {.Type = st.Types(i)}
                        f.Vars(k) = v
                    End If
                    ' A name declared a second time in the same frame reuses its slot and is only
                    ' reassigned when an initializer is given. SQL Server rejects a duplicate
                    ' DECLARE in one batch or procedure with error 134.
                    If st.Exprs(i) IsNot Nothing Then v.Value = v.Type.Coerce(Eval(st.Exprs(i), f))
                Next
            Case SK.SSetVar
                Dim v = Slot(st.Names(0), f)
                v.Value = v.Type.Coerce(Eval(st.Exprs(0), f))
                S.RowCount = 1
            Case SK.SSetOpt
                Dim w = st.Words
                Dim onOff = w.Count > 0 AndAlso w(w.Count - 1) = "ON"
                ' Only NOCOUNT, FMTONLY and NO_BROWSETABLE take effect. Every other SET option,
                ' such as XACT_ABORT, DATEFIRST or LANGUAGE, is accepted and ignored, while SQL
                ' Server applies them to the session.
                Select Case If(w.Count > 0, w(0), "")
                    Case "NOCOUNT" : S.NoCount = onOff
                    Case "FMTONLY" : S.FmtOnly = onOff
                    Case "NO_BROWSETABLE" : S.Browse = onOff
                End Select
            Case SK.SIf
                If EvalCond(st.Cond, f) Then
                    Return RunOne(st.Body, f)
                ElseIf st.ElseS IsNot Nothing Then
                    Return RunOne(st.ElseS, f)
                End If
            Case SK.SWhile
                While EvalCond(st.Cond, f)
                    Dim fl = RunOne(st.Body, f)
                    If fl = Flow.Brk Then Exit While
                    If fl = Flow.Ret Then Return fl
                End While
            Case SK.SBlock : Return RunList(st.Stmts, f)
            Case SK.SReturn
                If st.Cond IsNot Nothing Then
                    f.ReturnValue = Eval(st.Cond, f)
                    If Not f.IsFunction Then f.ReturnValue = Conv.ToLng(If(f.ReturnValue, 0L))
                End If
                Return Flow.Ret
            Case SK.SBreak : Return Flow.Brk
            Case SK.SContinue : Return Flow.Cont
            Case SK.SExec : ExecProc(st, f)
            Case SK.SExecStr
                Dim sql = Conv.ToStr(Eval(st.Cond, f))
                RunBatch(If(sql, ""), New Frame With {.InProc = f.InProc, .ProcName = f.ProcName, .Depth = f.Depth + 1})
            Case SK.SPrint
                S.Out.Message(False, 0, 1, 0, If(Conv.ToStr(Eval(st.Cond, f)), ""), f.ProcName, st.Line)
            Case SK.SRaise : Raise(st, f)
            Case SK.SThrow
                ' THROW's first argument, the error number, is never evaluated. The error carries
                ' the internal number 8000000, which Report turns into 50000, always at severity
                ' 16. SQL Server reports the number given to THROW.
                Dim ex As New TsqlError(8000000, Conv.ToStr(Eval(st.Exprs(1), f)), 16, CInt(Conv.ToLng(Eval(st.Exprs(2), f))))
                Throw ex
            Case SK.STran
                Select Case st.Words(0)
                    Case "BEGIN" : S.BeginTran()
                    Case "COMMIT" : S.CommitTran()
                    Case "ROLLBACK" : S.RollbackTran()
                End Select
            Case SK.SUse
                Dim old = Db.Name
                S.Db = GetDb(st.Table)
                S.Out.EnvString(1, S.Db.Name, old)
                S.Out.Message(False, 5701, 2, 0, "Changed database context to '" & S.Db.Name & "'.", "", st.Line)
            Case SK.SCreate, SK.SAlter : Ddl(st, f)
            Case SK.SDrop : Drop(st)
            Case SK.SBackup : Backup(st, f)
        End Select
        Return Flow.Normal
    End Function

    Private Function Tr(st As Stmt, f As Frame) As Translated
        Dim ver = Db.SchemaVer * 2 + If(S.Browse, 1, 0)
        If st.Cache IsNot Nothing AndAlso st.CacheVer = ver AndAlso st.CacheDb Is Db Then Return st.Cache
        Dim t = NewTranslator(f)
        Dim r As Translated = Nothing
        Select Case st.K
            Case SK.SSelect : r = t.TrSelect(st.Sel)
            Case SK.SInsert : r = t.TrInsert(st)
            Case SK.SUpdate : r = t.TrUpdate(st)
            Case SK.SDelete : r = t.TrDelete(st)
        End Select
        st.Cache = r : st.CacheVer = ver : st.CacheDb = Db
        Return r
    End Function

    Private Function ReadAll(tr As Translated, f As Frame, ByRef names As List(Of String)) As List(Of Object())
        Dim rows As New List(Of Object())
        Using c = Cmd(tr, f)
            Using r = c.ExecuteReader()
                names = New List(Of String)
                For i = 0 To r.FieldCount - 1 : names.Add(r.GetName(i)) : Next
                While r.Read()
                    Dim row(r.FieldCount - 1) As Object
                    For i = 0 To r.FieldCount - 1 : row(i) = GetVal(r, i) : Next
                    rows.Add(row)
                End While
            End Using
        End Using
        CheckPending()
        Return rows
    End Function

    Private Sub ExecSelect(st As Stmt, f As Frame)
        Dim t = Tr(st, f)
        Dim names As List(Of String) = Nothing
        Dim rows = ReadAll(t, f, names)
        If t.AssignVars IsNot Nothing Then
            For Each row In rows
                For i = 0 To t.AssignVars.Count - 1
                    Dim v = Slot(t.AssignVars(i), f)
                    v.Value = v.Type.Coerce(row(i))
                Next
            Next
            S.RowCount = rows.Count
            Return
        End If
        Dim rs As New ResultSet With {.Rows = rows}
        For i = 0 To names.Count - 1
            Dim c As OutCol
            If t.Cols IsNot Nothing AndAlso i < t.Cols.Count Then
                Dim o = t.Cols(i)
                c = New OutCol With {.Name = o.Name, .Type = o.Type, .BaseTable = o.BaseTable, .BaseColumn = o.BaseColumn,
                                     .Nullable = o.Nullable, .IsIdentity = o.IsIdentity, .IsKey = o.IsKey, .Hidden = o.Hidden}
            Else
                c = New OutCol With {.Name = names(i)}
            End If
            rs.Cols.Add(c)
        Next
        SendResult(rs, f)
    End Sub

    ' Sends a result set, giving columns of unknown type the type of their values.
    Public Sub SendResult(rs As ResultSet, f As Frame)
        For i = 0 To rs.Cols.Count - 1
            Dim c = rs.Cols(i)
            Dim hasD = False, hasS = False, hasB = False, big = False, maxLen = 0
            For Each row In rs.Rows
                Dim v = row(i)
                If v Is Nothing Then c.Nullable = True : Continue For
                If TypeOf v Is Double Then hasD = True
                If TypeOf v Is String Then hasS = True : maxLen = Math.Max(maxLen, CStr(v).Length)
                If TypeOf v Is Byte() Then hasB = True : maxLen = Math.Max(maxLen, CType(v, Byte()).Length)
                If TypeOf v Is Long AndAlso (CLng(v) > Integer.MaxValue OrElse CLng(v) < Integer.MinValue) Then big = True
            Next
            ' Columns with no declared type are typed from their values, while SQL Server derives
            ' the type from the expression. For example, a column holding 5 and 3000000000 becomes
            ' bigint, one with strings up to 5000 characters becomes nvarchar(max), and one with
            ' no rows or only NULLs becomes int.
            If c.Type Is Nothing Then
                If hasB Then
                    c.Type = New SqlType("varbinary", If(maxLen > 8000, -1, 8000))
                ElseIf hasS Then
                    c.Type = New SqlType("nvarchar", If(maxLen > 4000, -1, 4000))
                ElseIf hasD Then
                    c.Type = New SqlType("float")
                Else
                    c.Type = New SqlType(If(big, "bigint", "int"))
                End If
            ElseIf c.Type.IsString AndAlso c.Type.Len > 0 AndAlso maxLen > c.Type.Len Then
                c.Type = New SqlType("nvarchar", If(maxLen > 4000, -1, 4000))
            ElseIf c.Type.Name = "int" AndAlso big Then
                c.Type = New SqlType("bigint")
            End If
        Next
        Dim n = rs.Rows.Count
        If S.FmtOnly Then rs.Rows = New List(Of Object())
        S.Out.Result(rs, S.Browse)
        S.Out.Done(f.InProc, &HC1, If(S.NoCount, -1, n))
        S.RowCount = n
    End Sub

    Private Sub ExecDml(st As Stmt, f As Frame)
        If S.FmtOnly Then Return
        If st.InsExec IsNot Nothing Then InsertExec(st, f) : Return
        Dim t = Tr(st, f)
        Dim n As Integer
        Using c = Cmd(t, f)
            n = c.ExecuteNonQuery()
        End Using
        CheckPending()
        If t.IdentityTable IsNot Nothing AndAlso n > 0 Then
            Dim id = Db.Scalar("SELECT last_insert_rowid()")
            S.Identity = id : f.ScopeIdentity = id
        End If
        If st.Words.Contains("TRUNCATE") Then
            Try
                Db.Scalar("DELETE FROM sqlite_sequence WHERE name = @p0 COLLATE NOCASE", st.Table)
            Catch ex As SqliteException
            End Try
        End If
        S.RowCount = n
        S.Out.Done(f.InProc, If(st.K = SK.SInsert, &HC3, If(st.K = SK.SDelete, &HC4, &HC5)), If(S.NoCount, -1, n))
    End Sub

    ' INSERT INTO t (...) EXEC proc ...: the rows of the procedure's first result set are inserted.
    Private Sub InsertExec(st As Stmt, f As Frame)
        Dim saved = S.Out.Capture
        Dim cap As New List(Of ResultSet)
        S.Out.Capture = cap
        Try
            Exec(st.InsExec, f)
        Finally
            S.Out.Capture = saved
        End Try
        Dim total = 0
        For Each rs In cap
            For Each row In rs.Rows
                Dim ins As New Stmt With {.K = SK.SInsert, .Table = st.Table, .Cols = st.Cols}
                Dim nf As New Frame With {.InProc = f.InProc, .Depth = f.Depth}
                Dim vals As New List(Of Expr)
                For i = 0 To row.Length - 1
                    nf.Vars("v" & i) = New VarSlot With {.Type = rs.Cols(i).Type, .Value = row(i)}
                    vals.Add(New Expr(EK.Var) With {.Op = "@v" & i})
                Next
                ins.Rows.Add(vals)
                Dim t = NewTranslator(nf).TrInsert(ins)
                Using c = Cmd(t, nf)
                    total += c.ExecuteNonQuery()
                End Using
                If t.IdentityTable IsNot Nothing Then
                    Dim id = Db.Scalar("SELECT last_insert_rowid()")
                    S.Identity = id : f.ScopeIdentity = id
                End If
            Next
        Next
        S.RowCount = total
        S.Out.Done(f.InProc, &HC3, If(S.NoCount, -1, total))
    End Sub

    Private Sub Raise(st As Stmt, f As Frame)
        Dim m = Eval(st.Exprs(0), f)
        Dim sev = If(st.Exprs.Count > 1, CInt(Conv.ToLng(If(Eval(st.Exprs(1), f), 16L))), 16)
        Dim state = If(st.Exprs.Count > 2, CInt(Conv.ToLng(If(Eval(st.Exprs(2), f), 1L))), 1)
        Dim num = 50000
        Dim text As String
        If TypeOf m Is Long OrElse TypeOf m Is Double Then
            num = CInt(Conv.ToLng(m))
            ' A numeric message id is not looked up in sys.messages as SQL Server does. It only
            ' yields the fixed text "User-defined error n." under that number.
            text = "User-defined error " & num & "."
        Else
            Dim vals As New List(Of Object)
            For i = 3 To st.Exprs.Count - 1 : vals.Add(Eval(st.Exprs(i), f)) : Next
            text = Printf(If(Conv.ToStr(m), ""), vals)
        End If
        ' Severities above 16 are lowered to 16, so RAISERROR at severity 17 or 18 reaches the
        ' client as 16. SQL Server keeps the severity given.
        If sev >= 11 Then Throw New TsqlError(num, text, Math.Min(sev, 16), state)
        S.Out.Message(False, num, state, sev, text, f.ProcName, st.Line)
    End Sub

    Private Shared Function Printf(fmt As String, vals As List(Of Object)) As String
        Dim i = 0
        ' Flags, width and precision are matched but ignored, and every conversion except s, x and
        ' X prints as a decimal integer. SQL Server's RAISERROR honours width and precision (%5d
        ' pads to five characters) and prints %o in octal.
        Return Regex.Replace(fmt, "%%|%[-+ 0#]*(\d+|\*)?(\.(\d+|\*))?[hlI]*([diosuxX])", Function(m)
                                                                                      If m.Value = "%%" Then Return "%"
                                                                                      If i >= vals.Count Then Return "(null)"
                                                                                      Dim v = vals(i) : i += 1
                                                                                      If v Is Nothing Then Return "(null)"
                                                                                      Select Case m.Groups(4).Value
                                                                                          Case "x" : Return Conv.ToLng(v).ToString("x")
                                                                                          Case "X" : Return Conv.ToLng(v).ToString("X")
                                                                                          Case "s" : Return Conv.ToStr(v)
                                                                                      End Select
                                                                                      Return Conv.ToLng(v).ToString(Inv)
                                                                                  End Function)
    End Function

    ' ---------------------------------------------------------------- procedures and functions
    Private Sub ExecProc(st As Stmt, f As Frame)
        Dim args As New List(Of ExecArg)
        For Each a In st.Args
            Dim na As New ExecArg With {.Name = a.Name, .IsOutput = a.IsOutput, .IsDefault = a.IsDefault}
            If Not a.IsDefault Then
                na.Value = Eval(a.E, f)
                If a.E.K = EK.Var AndAlso Not a.E.Op.StartsWith("@@") Then na.Type = Slot(a.E.Op, f).Type
            End If
            args.Add(na)
        Next
        Dim ret = CallProc(st.ProcName, args, f)
        For i = 0 To args.Count - 1
            Dim e = st.Args(i).E
            If args(i).IsOutput AndAlso args(i).Returned AndAlso e IsNot Nothing AndAlso e.K = EK.Var Then
                Dim v = Slot(e.Op, f)
                v.Value = v.Type.Coerce(args(i).Value)
            End If
        Next
        If st.RetVar IsNot Nothing Then
            Dim v = Slot(st.RetVar, f)
            v.Value = v.Type.Coerce(ret)
        End If
    End Sub

    Public Function CallProc(name As String, args As List(Of ExecArg), caller As Frame) As Long
        Dim sys = SystemProc(name.ToLowerInvariant(), args, caller)
        If sys.HasValue Then Return sys.Value
        Dim r = Db.Routine(name, False)
        If r Is Nothing OrElse r.IsFunction Then Throw New TsqlError(2812, "Could not find stored procedure '" & name & "'.")
        If caller.Depth >= 32 Then Throw New TsqlError(217, "Maximum stored procedure, function, trigger, or view nesting level exceeded (limit 32).")
        Dim nf As New Frame With {.InProc = True, .ProcName = r.Name, .Depth = caller.Depth + 1}
        Dim idx = BindParams(r, args, nf)
        Dim saveNoCount = S.NoCount
        Try
            RunList(r.Body, nf)
        Finally
            S.NoCount = saveNoCount
        End Try
        For i = 0 To args.Count - 1
            Dim pd = r.Params(idx(i))
            ' An argument marked OUTPUT for a parameter not declared OUTPUT is silently left
            ' unchanged. SQL Server refuses such a call with error 8162.
            If args(i).IsOutput AndAlso pd.IsOutput Then
                args(i).Value = nf.Vars(Translator.VarKey(pd.Name)).Value
                args(i).Type = pd.Type
                args(i).Returned = True
            End If
        Next
        Return If(nf.ReturnValue Is Nothing, 0L, Conv.ToLng(nf.ReturnValue))
    End Function

    Private Function BindParams(r As RoutineDef, args As List(Of ExecArg), nf As Frame) As Integer()
        Dim idx(args.Count - 1) As Integer
        Dim pos = 0
        For i = 0 To args.Count - 1
            Dim a = args(i)
            Dim k As Integer
            If String.IsNullOrEmpty(a.Name) Then
                k = pos : pos += 1
                If k >= r.Params.Count Then Throw New TsqlError(8144, "Procedure or function " & r.Name & " has too many arguments specified.")
            Else
                Dim an = If(a.Name.StartsWith("@"), a.Name, "@" & a.Name)
                k = r.Params.FindIndex(Function(p) String.Equals(p.Name, an, StringComparison.OrdinalIgnoreCase))
                If k < 0 Then Throw New TsqlError(8145, an & " is not a parameter for procedure " & r.Name & ".")
            End If
            idx(i) = k
            Dim pd = r.Params(k)
            ' DEFAULT passed for a parameter that has no default value binds NULL here. SQL Server
            ' raises error 201 for it, as it does for an omitted argument.
            Dim v = If(a.IsDefault, DefaultValue(pd, nf), a.Value)
            nf.Vars(Translator.VarKey(pd.Name)) = New VarSlot With {.Type = pd.Type, .Value = pd.Type.Coerce(v)}
        Next
        For Each pd In r.Params
            Dim key = Translator.VarKey(pd.Name)
            If nf.Vars.ContainsKey(key) Then Continue For
            ' For a function, a parameter given neither an argument nor a default is bound to
            ' NULL. SQL Server requires every function argument, with the DEFAULT keyword standing
            ' in for one that has a default.
            If pd.DefaultE Is Nothing AndAlso Not r.IsFunction Then
                Throw New TsqlError(201, "Procedure or function '" & r.Name & "' expects parameter '" & pd.Name & "', which was not supplied.")
            End If
            nf.Vars(key) = New VarSlot With {.Type = pd.Type, .Value = pd.Type.Coerce(DefaultValue(pd, nf))}
        Next
        Return idx
    End Function

    Private Function DefaultValue(pd As ParamDef, f As Frame) As Object
        Return If(pd.DefaultE Is Nothing, Nothing, Eval(pd.DefaultE, f))
    End Function

    ' A scalar user function called from SQL (tsql('udf', name, args...)).
    Public Function CallFunction(name As String, vals As Object()) As Object
        Dim r = Db.Routine(name, True)
        If r Is Nothing Then Throw New TsqlError(4121, "Cannot find the user-defined function '" & name & "'.")
        Dim outer = CurFrame
        Dim nf As New Frame With {.InProc = True, .IsFunction = True, .ProcName = r.Name, .Depth = If(outer Is Nothing, 0, outer.Depth) + 1}
        If nf.Depth > 32 Then Throw New TsqlError(217, "Maximum stored procedure, function, trigger, or view nesting level exceeded (limit 32).")
        Try
            BindParams(r, vals.Select(Function(v) New ExecArg With {.Value = v}).ToList(), nf)
            RunList(r.Body, nf)
        Finally
            CurFrame = outer
        End Try
        Return r.ReturnType.Coerce(nf.ReturnValue)
    End Function

    Private Function Table(caller As Frame, names As String(), types As SqlType(), rows As List(Of Object())) As Long
        Dim rs As New ResultSet With {.Rows = rows}
        For i = 0 To names.Length - 1
            rs.Cols.Add(New OutCol With {.Name = names(i), .Type = types(i)})
        Next
        SendResult(rs, caller)
        Return 0
    End Function

    Private Function Arg(args As List(Of ExecArg), i As Integer) As String
        Return If(i < args.Count, Conv.ToStr(args(i).Value), Nothing)
    End Function

    Private Function SystemProc(name As String, args As List(Of ExecArg), caller As Frame) As Long?
        Dim int = New SqlType("int"), nv = New SqlType("nvarchar", 255)
        Select Case name
            Case "sp_executesql" : Return ExecuteSql(args, caller)
            Case "xp_fileexist"
                Dim p = MapPath(Arg(args, 0))
                Dim isFile = File.Exists(p), isDir = Directory.Exists(p)
                Dim parent = If(p.TrimEnd("/"c) = "", Nothing, Path.GetDirectoryName(p.TrimEnd("/"c))) ' a drive's root has none
                Dim parentOk = parent Is Nothing OrElse parent = "" OrElse Directory.Exists(parent)
                If args.Count > 1 AndAlso args(1).IsOutput Then
                    args(1).Value = If(isFile, 1L, 0L) : args(1).Type = int : args(1).Returned = True
                    Return 0
                End If
                Return Table(caller, {"File Exists", "File is a Directory", "Parent Directory Exists"}, {int, int, int},
                             New List(Of Object()) From {New Object() {If(isFile, 1L, 0L), If(isDir, 1L, 0L), If(parentOk, 1L, 0L)}})
            Case "xp_fixeddrives"
                ' One row is always returned, labelled drive C, holding the free megabytes of the
                ' file system at /. SQL Server lists each fixed drive of its host.
                Dim free = New DriveInfo("/").AvailableFreeSpace \ (1024 * 1024)
                Return Table(caller, {"drive", "MB free"}, {New SqlType("nvarchar", 1), int}, New List(Of Object()) From {New Object() {"C", free}})
            Case "xp_subdirs"
                Dim p = MapPath(Arg(args, 0))
                If Not Directory.Exists(p) Then Throw New TsqlError(22006, "xp_subdirs could not access '" & Arg(args, 0) & "': FindFirstFile() returned error 3, 'The system cannot find the path specified.'")
                Dim rows As New List(Of Object())
                For Each d In Directory.GetDirectories(p).Select(Function(x) Path.GetFileName(x)).OrderBy(Function(x) x, StringComparer.OrdinalIgnoreCase)
                    rows.Add(New Object() {d})
                Next
                Return Table(caller, {"subdirectory"}, {nv}, rows)
            Case "xp_instance_regread", "xp_regread"
                ' The key arguments at positions 0 and 1 are ignored, and only the value name
                ' BackupDirectory is known, answered with the backup folder. Any other value gives
                ' NULL or an empty result, where SQL Server reads the named registry value.
                Dim valueName = Arg(args, 2)
                Dim data As String = If(valueName IsNot Nothing AndAlso valueName.Equals("BackupDirectory", StringComparison.OrdinalIgnoreCase), BackupDir, Nothing)
                If args.Count > 3 AndAlso args(3).IsOutput Then
                    args(3).Value = data : args(3).Type = New SqlType("nvarchar", 4000) : args(3).Returned = True
                    Return 0
                End If
                Dim rows As New List(Of Object())
                If data IsNot Nothing Then rows.Add(New Object() {valueName, data})
                Return Table(caller, {"Value", "Data"}, {nv, New SqlType("nvarchar", 4000)}, rows)
            ' These return success without doing anything. SQL Server refreshes the view's
            ' metadata, marks the object for recompilation or updates statistics.
            Case "sp_refreshview", "sp_recompile", "sp_updatestats"
                Return 0
        End Select
        Return Nothing
    End Function

    ' sp_executesql @stmt, @params, @p1 = ..., ...
    Private Function ExecuteSql(args As List(Of ExecArg), caller As Frame) As Long
        Dim stmt As ExecArg = Nothing, decl As ExecArg = Nothing
        Dim rest As New List(Of ExecArg)
        For Each a In args
            Dim nm = If(a.Name, "").ToLowerInvariant()
            If stmt Is Nothing AndAlso (nm = "" OrElse nm = "@stmt") Then
                stmt = a
            ElseIf decl Is Nothing AndAlso rest.Count = 0 AndAlso (nm = "" OrElse nm = "@params") Then
                decl = a
            Else
                rest.Add(a)
            End If
        Next
        If stmt Is Nothing Then Throw New TsqlError(201, "Procedure or function 'sp_executesql' expects parameter '@statement', which was not supplied.")
        Dim defs = If(decl Is Nothing OrElse decl.Value Is Nothing, New List(Of ParamDef), New Parser(Conv.ToStr(decl.Value)).ParseParams())
        Dim nf As New Frame With {.InProc = True, .Depth = caller.Depth + 1}
        For Each d In defs
            nf.Vars(Translator.VarKey(d.Name)) = New VarSlot With {.Type = d.Type}
        Next
        Dim used As New List(Of ParamDef)
        Dim pos = 0
        For Each a In rest
            Dim d As ParamDef
            If String.IsNullOrEmpty(a.Name) Then
                If pos >= defs.Count Then Throw New TsqlError(8144, "Procedure or function has too many arguments specified.")
                d = defs(pos) : pos += 1
            Else
                d = defs.FirstOrDefault(Function(x) String.Equals(x.Name, If(a.Name.StartsWith("@"), a.Name, "@" & a.Name), StringComparison.OrdinalIgnoreCase))
                If d Is Nothing Then Throw New TsqlError(8145, a.Name & " is not a parameter for procedure sp_executesql.")
            End If
            nf.Vars(Translator.VarKey(d.Name)).Value = d.Type.Coerce(If(a.IsDefault, Nothing, a.Value))
            used.Add(d)
        Next
        RunBatch(If(Conv.ToStr(stmt.Value), ""), nf)
        For i = 0 To rest.Count - 1
            If rest(i).IsOutput Then
                rest(i).Value = nf.Vars(Translator.VarKey(used(i).Name)).Value
                rest(i).Type = used(i).Type
                rest(i).Returned = True
            End If
        Next
        Return 0
    End Function

    ' ---------------------------------------------------------------- DDL and BACKUP
    Private Sub Ddl(st As Stmt, f As Frame)
        Dim kind = st.Words(0)
        Dim isCreate = (st.K = SK.SCreate)
        Try
            Select Case kind
                Case "TABLE"
                    If Not isCreate Then
                        AlterTable(st, f)
                    Else
                        If Db.ObjectExists(st.Table) Then Throw New TsqlError(2714, "There is already an object named '" & st.Table & "' in the database.")
                        Dim idCol As String = Nothing
                        Dim seed As Long = 1
                        Db.Exec(NewTranslator(f).TrCreateTable(st, idCol, seed))
                        If idCol IsNot Nothing AndAlso seed <> 1 Then Db.Scalar("INSERT INTO sqlite_sequence (name, seq) VALUES (@p0, @p1)", st.Table, seed - 1)
                    End If
                Case "INDEX"
                    ' The SQLite index is named table_index because SQLite index names share one
                    ' namespace per database, while SQL Server scopes them to a table. IF NOT
                    ' EXISTS lets a repeated CREATE INDEX succeed silently, where SQL Server
                    ' raises error 1913.
                    Db.Exec("CREATE " & If(st.DefaultValues, "UNIQUE ", "") & "INDEX IF NOT EXISTS " & Translator.Q(st.Table & "_" & st.Names(0)) &
                            " ON " & Translator.Q(st.Table) & " (" & String.Join(", ", st.Cols.Select(Function(c) Translator.Q(c))) & ")")
                Case "PROCEDURE", "FUNCTION"
                    If isCreate AndAlso Db.ObjectExists(st.Table) Then Throw New TsqlError(2714, "There is already an object named '" & st.Table & "' in the database.")
                    Dim r = New Parser(st.Text).ParseRoutine()
                    Db.SaveObject(r.Name, kind, st.Text)
                Case "VIEW"
                    If isCreate AndAlso Db.ObjectExists(st.Table) Then Throw New TsqlError(2714, "There is already an object named '" & st.Table & "' in the database.")
                    Dim vn As String = Nothing
                    Dim sel = New Parser(st.Text).ParseViewDef(vn)
                    Dim sql = NewTranslator(New Frame).TrView(sel)
                    Db.Exec("DROP VIEW IF EXISTS " & Translator.Q(vn))
                    Db.Exec("CREATE VIEW " & Translator.Q(vn) & " AS " & sql)
                    Db.SaveObject(vn, "VIEW", st.Text)
                Case Else
                    ' Any other kind, such as TRIGGER, SCHEMA or TYPE, is refused here with error
                    ' 102, though SQL Server supports creating them.
                    Throw New TsqlError(102, "CREATE " & kind & " is not supported here.")
            End Select
        Finally
            Db.LoadSchema()
        End Try
    End Sub

    Private Sub AlterTable(st As Stmt, f As Frame)
        If Not Db.IsTable(st.Table) Then Throw New TsqlError(4902, "Cannot find the object """ & st.Table & """ because it does not exist or you do not have permissions.")
        ' Only ADD and DROP are handled. Any other ALTER TABLE form, such as ALTER COLUMN, does
        ' nothing and raises no error, unlike in SQL Server. Within ADD, a PRIMARY KEY or UNIQUE
        ' constraint becomes a unique index, and other constraint kinds are skipped.
        Select Case st.Words(1)
            Case "ADD"
                For Each c In st.Stmts
                    If c.Table IsNot Nothing Then
                        Dim idCol As String = Nothing
                        Dim seed As Long
                        Db.Exec("ALTER TABLE " & Translator.Q(st.Table) & " ADD COLUMN " & NewTranslator(f).ColumnDef(c, True, idCol, seed))
                    ElseIf c.Words.Count > 0 AndAlso (c.Words(0) = "PRIMARY" OrElse c.Words(0) = "UNIQUE") Then
                        Db.Exec("CREATE UNIQUE INDEX IF NOT EXISTS " & Translator.Q(st.Table & "_" & String.Join("_", c.Cols)) & " ON " &
                                Translator.Q(st.Table) & " (" & String.Join(", ", c.Cols.Select(Function(x) Translator.Q(x))) & ")")
                    End If
                Next
            Case "DROP"
                For Each c In st.Cols
                    Db.Exec("ALTER TABLE " & Translator.Q(st.Table) & " DROP COLUMN " & Translator.Q(c))
                Next
        End Select
    End Sub

    Private Sub Drop(st As Stmt)
        Try
            For Each n In st.Names
                Dim ty = Db.ObjectType(n)
                Dim kind = If(st.Words(0) = "PROC", "PROCEDURE", st.Words(0))
                If kind = "INDEX" Then
                    ' An index is matched by its name alone, or by a name ending in _n, whatever
                    ' its table. Dropping an index that is missing raises no error here, while SQL
                    ' Server raises error 3701.
                    Dim ix = Db.Scalar("SELECT name FROM sqlite_master WHERE type = 'index' AND (name = @p0 OR name LIKE '%\_' || @p0 ESCAPE '\') COLLATE NOCASE", n)
                    If ix IsNot Nothing Then Db.Exec("DROP INDEX " & Translator.Q(CStr(ix)))
                    Continue For
                End If
                If ty Is Nothing OrElse ty <> kind Then
                    If st.DefaultValues Then Continue For
                    Throw New TsqlError(3701, "Cannot drop the " & kind.ToLowerInvariant() & " '" & n & "', because it does not exist or you do not have permission.", 11)
                End If
                Select Case kind
                    Case "TABLE" : Db.Exec("DROP TABLE " & Translator.Q(n))
                    Case "VIEW" : Db.Exec("DROP VIEW " & Translator.Q(n)) : Db.DropObject(n)
                    Case Else : Db.DropObject(n)
                End Select
            Next
        Finally
            Db.LoadSchema()
        End Try
    End Sub

    Private Sub Backup(st As Stmt, f As Frame)
        Dim dbName = If(st.Table.StartsWith("@"), Conv.ToStr(Slot(st.Table, f).Value), st.Table)
        Dim target = Conv.ToStr(Eval(st.Cond, f))
        ' The backup is a byte copy of the database's SQLite file, so SQL Server's RESTORE cannot
        ' read it, and an existing target is always overwritten. SQL Server appends to an existing
        ' media set unless WITH INIT or FORMAT is given. The page count is the copy's size in
        ' 8192-byte pages plus one, and the reported time is fixed.
        Dim file = Path.Combine(DataDir, dbName.ToLowerInvariant() & ".sqlite")
        If Not IO.File.Exists(file) Then Throw New TsqlError(911, "Database '" & dbName & "' does not exist. Make sure that the name is entered correctly.")
        Dim p = MapPath(target)
        If Not Path.IsPathRooted(p) Then p = Path.Combine(BackupDir, p)
        Dim dir = Path.GetDirectoryName(p)
        If dir <> "" AndAlso Not Directory.Exists(dir) Then
            Throw New TsqlError(3201, "Cannot open backup device '" & target & "'. Operating system error 3(The system cannot find the path specified.).")
        End If
        IO.File.Copy(file, p, True)
        Dim pages = New FileInfo(p).Length \ 8192 + 1
        S.Out.Message(False, 3014, 1, 0, "BACKUP DATABASE successfully processed " & pages & " pages in 0.010 seconds.", "", st.Line)
    End Sub
End Class

' The T-SQL built-in functions (and session values) that tsql(...) gives SQLite.
Public Module Builtins
    Private Function Str(v As Object) As String
        Return Conv.ToStr(v)
    End Function

    Private Function StripName(v As Object) As String
        Dim s = Str(v)
        If s Is Nothing Then Return Nothing
        s = s.Replace("[", "").Replace("]", "")
        Return s.Substring(s.LastIndexOf("."c) + 1)
    End Function

    Public Function CallBuiltin(name As String, a As Object()) As Object
        Dim s = Current
        Select Case name
            Case "txsid" : Return If(s IsNot Nothing AndAlso s.TranCount > 0, CType(CLng(s.Id), Object), Nothing)
            Case "getdate" : Return DateUtil.ToIso(DateTime.Now)
            Case "getutcdate" : Return DateUtil.ToIso(DateTime.UtcNow)
            Case "identity" : Return s.Identity
            Case "scope_identity" : Return If(s.R.CurFrame Is Nothing, Nothing, s.R.CurFrame.ScopeIdentity)
            Case "rowcount" : Return s.RowCount
            Case "error" : Return CLng(s.LastErr)
            Case "trancount" : Return CLng(s.TranCount)
            Case "spid" : Return CLng(s.Id)
            Case "udf" : Return s.R.CallFunction(CStr(a(0)), a.Skip(1).ToArray())
            Case "newid" : Return Guid.NewGuid().ToString().ToUpperInvariant()
            Case "ident_current" : Return s.Db.Scalar("SELECT seq FROM sqlite_sequence WHERE name = @p0 COLLATE NOCASE", StripName(a(0)))
            Case "object_id"
                Dim n = StripName(a(0))
                ' The id comes from the hash of the lower-cased name, ranging from 1 to
                ' 1000000000. It therefore matches no catalog row, and two names can share one id.
                ' SQL Server returns the object's id from sys.objects.
                Return If(n IsNot Nothing AndAlso s.Db.ObjectExists(n), CType(CLng(Math.Abs(n.ToLowerInvariant().GetHashCode()) Mod 1000000000 + 1), Object), Nothing)
            Case "isnumeric"
                Dim d As Double
                ' Any non-null value that is not a string counts as numeric, and a string counts
                ' only if it parses as a .NET floating-point number. SQL Server's ISNUMERIC also
                ' accepts strings such as '$' or '1,000', which fail here.
                Return If(a(0) IsNot Nothing AndAlso (TypeOf a(0) IsNot String OrElse Double.TryParse(CStr(a(0)), NumberStyles.Float, Inv, d)), 1L, 0L)
            Case "isdate"
                Dim d As DateTime
                Return If(a(0) IsNot Nothing AndAlso DateUtil.TryParse(Str(a(0)), d), 1L, 0L)
            Case "convert" : Return ConvertTo(a)
            Case "add", "sub" : Return AddSub(name = "add", a(0), a(1))
        End Select
        ' the rest give NULL for a NULL value
        If a.Any(Function(x) x Is Nothing) AndAlso name <> "charindex" AndAlso name <> "round" AndAlso name <> "str" Then Return Nothing
        Select Case name
            Case "dt" : Return DateUtil.ToIso(a(0))
            Case "bit" : Return If(Conv.ToDbl(a(0), New SqlType("bit")) <> 0, 1L, 0L)
            Case "len" : Return CLng(Str(a(0)).TrimEnd(" "c).Length)
            Case "datalength"
                If TypeOf a(0) Is Byte() Then Return CLng(CType(a(0), Byte()).Length)
                ' A string counts two bytes per character even in a varchar column, where SQL
                ' Server counts one. Any other non-double value, including a bigint, counts as 4,
                ' where SQL Server gives 8 for a bigint.
                If TypeOf a(0) Is String Then Return CLng(CStr(a(0)).Length * 2)
                Return If(TypeOf a(0) Is Double, 8L, 4L)
            Case "upper" : Return Str(a(0)).ToUpperInvariant()
            Case "lower" : Return Str(a(0)).ToLowerInvariant()
            Case "right"
                Dim t = Str(a(0)), n = CInt(Conv.ToLng(a(1)))
                If n <= 0 Then Return ""
                Return If(n >= t.Length, t, t.Substring(t.Length - n))
            Case "charindex"
                If a(0) Is Nothing OrElse a(1) Is Nothing Then Return Nothing
                Dim start = If(a.Length > 2 AndAlso a(2) IsNot Nothing, CInt(Conv.ToLng(a(2))), 1)
                Dim t = Str(a(1))
                If start > t.Length Then Return 0L
                Return CLng(t.IndexOf(Str(a(0)), Math.Max(0, start - 1), StringComparison.OrdinalIgnoreCase) + 1)
            Case "patindex" : Return Patindex(Str(a(0)), Str(a(1)))
            Case "space" : Return New String(" "c, Math.Max(0, CInt(Conv.ToLng(a(0)))))
            Case "replicate" : Return String.Concat(Enumerable.Repeat(Str(a(0)), Math.Max(0, CInt(Conv.ToLng(a(1))))))
            Case "reverse" : Return New String(Str(a(0)).Reverse().ToArray())
            Case "quotename" : Return "[" & Str(a(0)).Replace("]", "]]") & "]"
            Case "stuff"
                Dim t = Str(a(0)), st = CInt(Conv.ToLng(a(1))) - 1, ln = CInt(Conv.ToLng(a(2)))
                If st < 0 OrElse st > t.Length Then Return Nothing
                Return t.Substring(0, st) & Str(a(3)) & t.Substring(Math.Min(t.Length, st + ln))
            Case "str"
                If a(0) Is Nothing Then Return Nothing
                Dim ln = If(a.Length > 1 AndAlso a(1) IsNot Nothing, CInt(Conv.ToLng(a(1))), 10)
                Dim dec = If(a.Length > 2 AndAlso a(2) IsNot Nothing, CInt(Conv.ToLng(a(2))), 0)
                Dim r = Conv.ToDbl(a(0)).ToString("F" & dec, Inv)
                Return If(r.Length > ln, New String("*"c, ln), r.PadLeft(ln))
            Case "datediff" : Return DateDiff(Str(a(0)), DateUtil.ToDate(a(1)), DateUtil.ToDate(a(2)))
            Case "dateadd" : Return DateUtil.ToIso(DateAdd(Str(a(0)), Conv.ToDbl(a(1)), DateUtil.ToDate(a(2))))
            Case "datepart" : Return DatePart(Str(a(0)), DateUtil.ToDate(a(1)))
            Case "year", "month", "day" : Return DatePart(name, DateUtil.ToDate(a(0)))
            Case "datename"
                Dim d = DateUtil.ToDate(a(1))
                Select Case Str(a(0))
                    ' Month and day names always come from the invariant culture in English. SET
                    ' LANGUAGE, which SQL Server honours for DATENAME, has no effect here.
                    Case "month", "mm", "m" : Return d.ToString("MMMM", Inv)
                    Case "weekday", "dw" : Return d.ToString("dddd", Inv)
                End Select
                Return DatePart(Str(a(0)), d).ToString(Inv)
            Case "div"
                If Conv.ToDbl(a(1)) = 0 Then Throw New TsqlError(8134, "Divide by zero error encountered.")
                If TypeOf a(0) Is Long AndAlso TypeOf a(1) Is Long Then Return CLng(a(0)) \ CLng(a(1))
                Return Conv.ToDbl(a(0)) / Conv.ToDbl(a(1))
            Case "round"
                If a(0) Is Nothing Then Return Nothing
                Dim n = If(a.Length > 1 AndAlso a(1) IsNot Nothing, CInt(Conv.ToLng(a(1))), 0)
                Dim trunc = a.Length > 2 AndAlso a(2) IsNot Nothing AndAlso Conv.ToLng(a(2)) <> 0
                If TypeOf a(0) Is Long AndAlso n >= 0 Then Return a(0)
                Dim d = CDec(Conv.ToDbl(a(0)))
                Dim p = CDec(Math.Pow(10, Math.Abs(n)))
                If n >= 0 Then
                    Return CDbl(If(trunc, Decimal.Truncate(d * p) / p, Math.Round(d, Math.Min(n, 28), MidpointRounding.AwayFromZero)))
                End If
                Dim r = If(trunc, Decimal.Truncate(d / p), Math.Round(d / p, MidpointRounding.AwayFromZero)) * p
                Return If(TypeOf a(0) Is Long, CType(CLng(r), Object), CDbl(r))
        End Select
        Throw New TsqlError(195, "'" & name & "' is not a recognized built-in function name.")
    End Function

    Private Function AddSub(add As Boolean, a As Object, b As Object) As Object
        If a Is Nothing OrElse b Is Nothing Then Return Nothing
        If add AndAlso TypeOf a Is String AndAlso TypeOf b Is String Then Return CStr(a) & CStr(b)
        If TypeOf a Is String AndAlso DateUtil.LooksLikeDate(CStr(a)) AndAlso TypeOf b IsNot String Then
            Return DateUtil.ToIso(DateUtil.ToDate(a).AddDays(If(add, 1, -1) * Conv.ToDbl(b)))
        End If
        If TypeOf a Is Long AndAlso TypeOf b Is Long Then Return If(add, CLng(a) + CLng(b), CLng(a) - CLng(b))
        Return If(add, Conv.ToDbl(a) + Conv.ToDbl(b), Conv.ToDbl(a) - Conv.ToDbl(b))
    End Function

    Private Function Patindex(pattern As String, s As String) As Object
        Dim lead = pattern.StartsWith("%"), trail = pattern.EndsWith("%") AndAlso pattern.Length > 1
        Dim mid = pattern.Substring(If(lead, 1, 0), pattern.Length - If(lead, 1, 0) - If(trail, 1, 0))
        Dim sb As New StringBuilder(If(lead, "", "^"))
        Dim i = 0
        While i < mid.Length
            Dim c = mid(i)
            If c = "%"c Then
                sb.Append(".*")
            ElseIf c = "_"c Then
                sb.Append(".")
            ElseIf c = "["c AndAlso mid.IndexOf("]"c, i) > i Then
                Dim j = mid.IndexOf("]"c, i)
                sb.Append("[" & mid.Substring(i + 1, j - i - 1).Replace("\", "\\") & "]")
                i = j
            Else
                sb.Append(Regex.Escape(c.ToString()))
            End If
            i += 1
        End While
        If Not trail Then sb.Append("$")
        Dim m = Regex.Match(s, sb.ToString(), RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        Return If(m.Success, CLng(m.Index + 1), 0L)
    End Function

    Private Function Part(p As String) As String
        Select Case p.ToLowerInvariant()
            Case "year", "yy", "yyyy" : Return "year"
            Case "quarter", "qq", "q" : Return "quarter"
            Case "month", "mm", "m" : Return "month"
            Case "dayofyear", "dy", "y" : Return "dayofyear"
            Case "day", "dd", "d" : Return "day"
            Case "week", "wk", "ww" : Return "week"
            Case "weekday", "dw", "w" : Return "weekday"
            Case "hour", "hh" : Return "hour"
            Case "minute", "mi", "n" : Return "minute"
            Case "second", "ss", "s" : Return "second"
            Case "millisecond", "ms" : Return "millisecond"
        End Select
        Throw New TsqlError(155, "'" & p & "' is not a recognized datepart option.")
    End Function

    Private Function DateDiff(p As String, a As DateTime, b As DateTime) As Long
        Select Case Part(p)
            Case "year" : Return b.Year - a.Year
            Case "quarter" : Return (b.Year * 4 + (b.Month - 1) \ 3) - (a.Year * 4 + (a.Month - 1) \ 3)
            Case "month" : Return (b.Year * 12 + b.Month) - (a.Year * 12 + a.Month)
            Case "day", "dayofyear", "weekday" : Return CLng((b.Date - a.Date).TotalDays)
            Case "week" : Return CLng((b.Date.AddDays(-CInt(b.DayOfWeek)) - a.Date.AddDays(-CInt(a.DayOfWeek))).TotalDays) \ 7
            Case "hour" : Return CLng(Math.Floor((b.Date.AddHours(b.Hour) - a.Date.AddHours(a.Hour)).TotalHours))
            Case "minute" : Return CLng(Math.Floor((b.Date.AddHours(b.Hour).AddMinutes(b.Minute) - a.Date.AddHours(a.Hour).AddMinutes(a.Minute)).TotalMinutes))
            Case "second" : Return CLng(Math.Floor((b.AddMilliseconds(-b.Millisecond) - a.AddMilliseconds(-a.Millisecond)).TotalSeconds))
        End Select
        Return CLng(Math.Round((b - a).TotalMilliseconds))
    End Function

    Private Function DateAdd(p As String, n As Double, d As DateTime) As DateTime
        Dim k = CInt(Math.Truncate(n))
        Select Case Part(p)
            Case "year" : Return d.AddYears(k)
            Case "quarter" : Return d.AddMonths(3 * k)
            Case "month" : Return d.AddMonths(k)
            Case "week" : Return d.AddDays(7 * k)
            Case "hour" : Return d.AddHours(k)
            Case "minute" : Return d.AddMinutes(k)
            Case "second" : Return d.AddSeconds(k)
            Case "millisecond" : Return d.AddMilliseconds(k)
        End Select
        Return d.AddDays(k)
    End Function

    Private Function DatePart(p As String, d As DateTime) As Long
        Select Case Part(p)
            Case "year" : Return d.Year
            Case "quarter" : Return (d.Month - 1) \ 3 + 1
            Case "month" : Return d.Month
            Case "dayofyear" : Return d.DayOfYear
            Case "day" : Return d.Day
            Case "week"
                Dim jan1 = New DateTime(d.Year, 1, 1)
                ' Weeks start on Sunday and weekday 1 is Sunday, fixed to SQL Server's us_english
                ' default, and SET DATEFIRST has no effect. For example, if January 1 is a
                ' Saturday (DayOfWeek 6), January 2 gets (2+6-1)\7+1 = 2.
                Return (d.DayOfYear + CInt(jan1.DayOfWeek) - 1) \ 7 + 1
            Case "weekday" : Return CInt(d.DayOfWeek) + 1
            Case "hour" : Return d.Hour
            Case "minute" : Return d.Minute
            Case "second" : Return d.Second
        End Select
        Return d.Millisecond
    End Function

    Private Function FormatDate(d As DateTime, style As Integer) As String
        Select Case style
            Case 1 : Return d.ToString("MM/dd/yy", Inv)
            Case 101 : Return d.ToString("MM/dd/yyyy", Inv)
            Case 2 : Return d.ToString("yy.MM.dd", Inv)
            Case 102 : Return d.ToString("yyyy.MM.dd", Inv)
            Case 3 : Return d.ToString("dd/MM/yy", Inv)
            Case 103 : Return d.ToString("dd/MM/yyyy", Inv)
            Case 4 : Return d.ToString("dd.MM.yy", Inv)
            Case 104 : Return d.ToString("dd.MM.yyyy", Inv)
            Case 5 : Return d.ToString("dd-MM-yy", Inv)
            Case 105 : Return d.ToString("dd-MM-yyyy", Inv)
            Case 8, 108 : Return d.ToString("HH:mm:ss", Inv)
            Case 10 : Return d.ToString("MM-dd-yy", Inv)
            Case 110 : Return d.ToString("MM-dd-yyyy", Inv)
            Case 11 : Return d.ToString("yy/MM/dd", Inv)
            Case 111 : Return d.ToString("yyyy/MM/dd", Inv)
            Case 12 : Return d.ToString("yyMMdd", Inv)
            Case 112 : Return d.ToString("yyyyMMdd", Inv)
            Case 20, 120 : Return d.ToString("yyyy-MM-dd HH:mm:ss", Inv)
            Case 21, 25, 121 : Return d.ToString("yyyy-MM-dd HH:mm:ss.fff", Inv)
            Case 23 : Return d.ToString("yyyy-MM-dd", Inv)
            Case 126, 127 : Return d.ToString("yyyy-MM-ddTHH:mm:ss.fff", Inv)
        End Select
        ' Any style not listed above, such as 9, 109, 13 or 113, falls back to style 0's "mon dd
        ' yyyy hh:miAM" form. SQL Server formats each of those its own way; style 109, for
        ' example, adds seconds and milliseconds.
        Dim h = d.Hour Mod 12
        If h = 0 Then h = 12
        Return d.ToString("MMM", Inv) & " " & d.Day.ToString().PadLeft(2) & " " & d.Year & " " & h.ToString().PadLeft(2) & ":" &
               d.ToString("mm", Inv) & If(d.Hour < 12, "AM", "PM")
    End Function

    ' tsql('convert', type, value, style, source type): CAST and CONVERT.
    Private Function ConvertTo(a As Object()) As Object
        Dim t = SqlType.Parse(CStr(a(0)), 30)
        Dim v = a(1)
        If v Is Nothing Then Return Nothing
        Dim style = If(a.Length > 2 AndAlso a(2) IsNot Nothing, CInt(Conv.ToLng(a(2))), -1)
        Dim src = If(a.Length > 3 AndAlso a(3) IsNot Nothing, SqlType.Parse(CStr(a(3))), Nothing)
        If t.IsString Then
            Dim s As String
            If src IsNot Nothing AndAlso src.IsDate Then
                s = FormatDate(DateUtil.ToDate(v), If(style < 0, 0, style))
            ElseIf src IsNot Nothing AndAlso src.Name = "decimal" AndAlso Not TypeOf v Is String Then
                s = Conv.ToDbl(v).ToString("F" & src.Scale, Inv)
            ElseIf src IsNot Nothing AndAlso (src.Name = "money" OrElse src.Name = "smallmoney") AndAlso Not TypeOf v Is String Then
                s = Conv.ToDbl(v).ToString("F2", Inv)
            Else
                s = Conv.ToStr(v)
            End If
            If t.Len > 0 AndAlso s.Length > t.Len Then s = s.Substring(0, t.Len)
            Return s
        End If
        If t.IsDate AndAlso TypeOf v Is String AndAlso (style = 103 OrElse style = 104 OrElse style = 105 OrElse style = 3 OrElse style = 4 OrElse style = 5) Then
            Dim m = Regex.Match(CStr(v), "^\s*(\d{1,2})\D(\d{1,2})\D(\d{2,4})(.*)$")
            If m.Success Then
                Dim y = CInt(m.Groups(3).Value)
                If y < 100 Then y += If(y < 50, 2000, 1900)
                v = y & "-" & m.Groups(2).Value & "-" & m.Groups(1).Value & m.Groups(4).Value
            End If
        End If
        Return t.Coerce(v)
    End Function
End Module
