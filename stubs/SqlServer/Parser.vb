' Stand-in for Microsoft SQL Server, for running the project here: reads T-SQL text (the statements the
' code sends and the procedures, functions and views of db/) into statements and expressions.

Public Enum TK
    Ident
    QIdent
    Var
    Str
    Num
    Bin
    Op
    EOF
End Enum

Public Class Tok
    Public Kind As TK
    Public Text As String
    Public Pos As Integer
    Public Function IsKw(kw As String) As Boolean
        Return Kind = TK.Ident AndAlso String.Equals(Text, kw, StringComparison.OrdinalIgnoreCase)
    End Function
    Public Function IsOp(op As String) As Boolean
        Return Kind = TK.Op AndAlso Text = op
    End Function
End Class

Public Enum EK
    Null
    Num
    Str
    Bin
    Var
    Col
    Star
    Func
    Unary
    Binary
    CaseE
    Subq
    Exists
    InList
    InSel
    Between
    IsNull
    Cast
    DefaultV
End Enum

Public Class Expr
    Public K As EK
    Public Op As String            ' operator, lower-case function name, number text, variable name
    Public Val As String           ' string literal / hex digits
    Public Parts As String()       ' column or function name parts
    Public Args As New List(Of Expr)
    Public Sel As SelectStmt
    Public NotFlag As Boolean
    Public Distinct As Boolean
    Public TypeArg As SqlType      ' CAST / CONVERT target
    Public Sub New(k As EK)
        Me.K = k
    End Sub
    Public ReadOnly Property Name As String
        Get
            Return Parts(Parts.Length - 1)
        End Get
    End Property
End Class

Public Class SelItem
    Public E As Expr
    Public AliasName As String
    Public AssignVar As String
End Class

Public Class FromItem
    Public JoinType As String = ""     ' "", ",", "INNER", "LEFT", "RIGHT", "FULL", "CROSS"
    Public Table As String
    Public SubSel As SelectStmt
    Public AliasName As String
    Public OnE As Expr
    Public ReadOnly Property Ref As String
        Get
            Return If(AliasName, Table)
        End Get
    End Property
End Class

Public Class SelectStmt
    Public Distinct As Boolean
    Public Top As Expr
    Public Items As New List(Of SelItem)
    Public FromList As New List(Of FromItem)
    Public WhereE As Expr
    Public GroupBy As New List(Of Expr)
    Public Having As Expr
    Public OrderBy As New List(Of Expr)
    Public OrderDesc As New List(Of Boolean)
    Public UnionOp As String
    Public UnionSel As SelectStmt
End Class

Public Enum SK
    SSelect
    SInsert
    SUpdate
    SDelete
    SDeclare
    SSetVar
    SSetOpt
    SIf
    SWhile
    SBlock
    SReturn
    SExec
    SExecStr
    SRaise
    SPrint
    STran
    SBreak
    SContinue
    SUse
    SCreate
    SDrop
    SAlter
    SBackup
    SThrow
    SNop
End Enum

Public Class ExecArg
    Public Name As String
    Public E As Expr
    Public IsOutput As Boolean
    Public IsDefault As Boolean
    Public Value As Object
    Public Type As SqlType
    Public ClientType As SqlType   ' type the client gave (RPC)
    Public OutName As String       ' name the client gave (RPC)
    Public Returned As Boolean
End Class

Public Class Stmt
    Public K As SK
    Public Sel As SelectStmt
    Public Table As String
    Public TargetAlias As String
    Public Cols As New List(Of String)
    Public Rows As New List(Of List(Of Expr))
    Public Exprs As New List(Of Expr)
    Public FromList As New List(Of FromItem)
    Public WhereE As Expr
    Public Names As New List(Of String)
    Public Types As New List(Of SqlType)
    Public Cond As Expr
    Public Body As Stmt
    Public ElseS As Stmt
    Public Stmts As New List(Of Stmt)
    Public ProcName As String
    Public Args As New List(Of ExecArg)
    Public RetVar As String
    Public Text As String
    Public Words As New List(Of String)
    Public InsExec As Stmt
    Public DefaultValues As Boolean
    Public Line As Integer
    Public Cache As Translated
    Public CacheDb As Object
    Public CacheVer As Integer = -1
End Class

Public Class ParamDef
    Public Name As String
    Public Type As SqlType
    Public DefaultE As Expr
    Public IsOutput As Boolean
End Class

' A stored procedure or scalar function as read from its CREATE text.
Public Class RoutineDef
    Public Name As String
    Public IsFunction As Boolean
    Public Params As New List(Of ParamDef)
    Public ReturnType As SqlType
    Public Body As New List(Of Stmt)
End Class

Public Class Parser
    Private ReadOnly Src As String
    Private ReadOnly T As List(Of Tok)
    Private P As Integer

    Private Shared ReadOnly Reserved As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "SELECT", "FROM", "WHERE", "GROUP", "ORDER", "HAVING", "UNION", "EXCEPT", "INTERSECT", "INSERT", "UPDATE",
        "DELETE", "SET", "DECLARE", "IF", "ELSE", "WHILE", "BEGIN", "END", "RETURN", "EXEC", "EXECUTE", "PRINT",
        "RAISERROR", "CREATE", "ALTER", "DROP", "BACKUP", "GO", "USE", "TRUNCATE", "BREAK", "CONTINUE", "COMMIT",
        "ROLLBACK", "SAVE", "WITH", "ON", "JOIN", "INNER", "LEFT", "RIGHT", "FULL", "OUTER", "CROSS", "AND", "OR",
        "NOT", "AS", "INTO", "VALUES", "WHEN", "THEN", "CASE", "IS", "NULL", "IN", "LIKE", "BETWEEN", "EXISTS", "BY",
        "ASC", "DESC", "DISTINCT", "TOP", "ALL", "OPTION", "FOR", "THROW", "GRANT", "DENY", "REVOKE", "OPEN", "CLOSE",
        "FETCH", "DEALLOCATE", "GOTO", "WAITFOR", "DEFAULT", "PRIMARY", "KEY", "CONSTRAINT", "REFERENCES", "FOREIGN",
        "UNIQUE", "CHECK", "IDENTITY", "COLLATE", "ESCAPE", "OUTPUT", "OUT", "PROCEDURE", "PROC", "FUNCTION", "VIEW",
        "TABLE", "INDEX", "TRIGGER"}

    Private Shared ReadOnly StmtStart As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "SELECT", "INSERT", "UPDATE", "DELETE", "SET", "DECLARE", "IF", "ELSE", "WHILE", "BEGIN", "END", "RETURN",
        "EXEC", "EXECUTE", "PRINT", "RAISERROR", "CREATE", "ALTER", "DROP", "BACKUP", "USE", "TRUNCATE", "BREAK",
        "CONTINUE", "COMMIT", "ROLLBACK", "SAVE", "THROW", "GRANT", "DENY", "REVOKE", "GO"}

    Public Sub New(src As String)
        Me.Src = src
        T = Lex(src)
    End Sub

    ' ---------------------------------------------------------------- lexer
    Public Shared Function Lex(s As String) As List(Of Tok)
        Dim r As New List(Of Tok)
        Dim i = 0, n = s.Length
        While i < n
            Dim c = s(i)
            If Char.IsWhiteSpace(c) Then i += 1 : Continue While
            If c = "-"c AndAlso i + 1 < n AndAlso s(i + 1) = "-"c Then
                While i < n AndAlso s(i) <> ChrW(10) : i += 1 : End While
                Continue While
            End If
            If c = "/"c AndAlso i + 1 < n AndAlso s(i + 1) = "*"c Then
                Dim depth = 0
                Do
                    If i + 1 < n AndAlso s(i) = "/"c AndAlso s(i + 1) = "*"c Then
                        depth += 1 : i += 2
                    ElseIf i + 1 < n AndAlso s(i) = "*"c AndAlso s(i + 1) = "/"c Then
                        depth -= 1 : i += 2
                    Else
                        i += 1
                    End If
                Loop While depth > 0 AndAlso i < n
                Continue While
            End If
            Dim t As New Tok With {.Pos = i}
            Dim sb As New StringBuilder
            ' Double quotes always delimit an identifier, as under QUOTED_IDENTIFIER ON; the lexer
            ' takes no setting, so SET QUOTED_IDENTIFIER OFF does not change this, whereas SQL
            ' Server then reads "x" as a string.
            If c = "["c OrElse c = """"c Then
                Dim close = If(c = "["c, "]"c, """"c)
                i += 1
                While i < n
                    If s(i) = close Then
                        If i + 1 < n AndAlso s(i + 1) = close Then sb.Append(close) : i += 2 : Continue While
                        Exit While
                    End If
                    sb.Append(s(i)) : i += 1
                End While
                ' An unclosed bracket or double quote runs to the end of the text and is taken as
                ' it stands, where SQL Server reports an error.
                i += 1
                t.Kind = TK.QIdent : t.Text = sb.ToString()
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso i + 1 < n AndAlso s(i + 1) = "'"c) Then
                If c <> "'"c Then i += 1
                i += 1
                While i < n
                    If s(i) = "'"c Then
                        If i + 1 < n AndAlso s(i + 1) = "'"c Then sb.Append("'"c) : i += 2 : Continue While
                        Exit While
                    End If
                    sb.Append(s(i)) : i += 1
                End While
                ' An unclosed string likewise takes the rest of the text, where SQL Server stops
                ' with an unclosed quotation mark error.
                i += 1
                t.Kind = TK.Str : t.Text = sb.ToString()
            ElseIf c = "@"c Then
                sb.Append(c) : i += 1
                While i < n AndAlso (Char.IsLetterOrDigit(s(i)) OrElse s(i) = "_"c OrElse s(i) = "@"c OrElse s(i) = "#"c OrElse s(i) = "$"c)
                    sb.Append(s(i)) : i += 1
                End While
                t.Kind = TK.Var : t.Text = sb.ToString()
            ElseIf c = "0"c AndAlso i + 1 < n AndAlso (s(i + 1) = "x"c OrElse s(i + 1) = "X"c) Then
                i += 2
                While i < n AndAlso Uri.IsHexDigit(s(i)) : sb.Append(s(i)) : i += 1 : End While
                t.Kind = TK.Bin : t.Text = sb.ToString()
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < n AndAlso Char.IsDigit(s(i + 1))) Then
                While i < n AndAlso (Char.IsDigit(s(i)) OrElse s(i) = "."c) : sb.Append(s(i)) : i += 1 : End While
                If i < n AndAlso (s(i) = "e"c OrElse s(i) = "E"c) AndAlso i + 1 < n AndAlso (Char.IsDigit(s(i + 1)) OrElse s(i + 1) = "-"c OrElse s(i + 1) = "+"c) Then
                    sb.Append(s(i)) : sb.Append(s(i + 1)) : i += 2
                    While i < n AndAlso Char.IsDigit(s(i)) : sb.Append(s(i)) : i += 1 : End While
                End If
                t.Kind = TK.Num : t.Text = sb.ToString()
            ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c Then
                While i < n AndAlso (Char.IsLetterOrDigit(s(i)) OrElse s(i) = "_"c OrElse s(i) = "#"c OrElse s(i) = "$"c OrElse s(i) = "@"c)
                    sb.Append(s(i)) : i += 1
                End While
                t.Kind = TK.Ident : t.Text = sb.ToString()
            Else
                Dim two = If(i + 1 < n, s.Substring(i, 2), "")
                ' Of T-SQL's compound assignments only +=, -=, *= and /= become one token; %=, &=,
                ' |= and ^= lex as two, so SET @a %= 2 fails with a syntax error here while SQL
                ' Server accepts it.
                If two = "<>" OrElse two = "!=" OrElse two = ">=" OrElse two = "<=" OrElse two = "!<" OrElse two = "!>" OrElse
                   two = "+=" OrElse two = "-=" OrElse two = "*=" OrElse two = "/=" Then
                    t.Text = two : i += 2
                Else
                    ' A money literal such as $5 starts with a lone $ operator here, which no
                    ' expression accepts, where SQL Server reads it as a money constant.
                    t.Text = c.ToString() : i += 1
                End If
                t.Kind = TK.Op
            End If
            r.Add(t)
        End While
        r.Add(New Tok With {.Kind = TK.EOF, .Text = "", .Pos = n})
        Return r
    End Function

    ' ---------------------------------------------------------------- helpers
    Private ReadOnly Property Cur As Tok
        Get
            Return T(P)
        End Get
    End Property
    Private Function Peek(k As Integer) As Tok
        Return T(Math.Min(P + k, T.Count - 1))
    End Function
    Private Function Kw(word As String) As Boolean
        If Cur.IsKw(word) Then P += 1 : Return True
        Return False
    End Function
    Private Function OpIs(op As String) As Boolean
        If Cur.IsOp(op) Then P += 1 : Return True
        Return False
    End Function
    Private Function Err(Optional what As String = Nothing) As TsqlError
        Dim near = If(Cur.Kind = TK.EOF, "end of batch", "'" & Cur.Text & "'")
        Return New TsqlError(102, If(what, "Incorrect syntax near " & near & "."))
    End Function
    Private Sub Need(word As String)
        If Not Kw(word) Then Throw Err()
    End Sub
    Private Sub NeedOp(op As String)
        If Not OpIs(op) Then Throw Err()
    End Sub
    Public ReadOnly Property AtEnd As Boolean
        Get
            Return Cur.Kind = TK.EOF
        End Get
    End Property
    Private Function IsName(t As Tok) As Boolean
        Return t.Kind = TK.QIdent OrElse (t.Kind = TK.Ident AndAlso Not Reserved.Contains(t.Text))
    End Function
    Private Function AnyName() As String
        If Cur.Kind = TK.Ident OrElse Cur.Kind = TK.QIdent Then
            Dim s = Cur.Text : P += 1 : Return s
        End If
        Throw Err()
    End Function
    ' A possibly qualified object name; returns its last part (schema and database are dropped).
    Private Function ObjName() As String
        Dim parts = NameParts()
        Return parts(parts.Length - 1)
    End Function
    Private Function NameParts() As String()
        Dim parts As New List(Of String)
        parts.Add(AnyName())
        While Cur.IsOp(".")
            P += 1
            If Cur.IsOp(".") Then Continue While
            parts.Add(AnyName())
        End While
        Return parts.ToArray()
    End Function
    Private Function StatementEnds() As Boolean
        Return Cur.Kind = TK.EOF OrElse Cur.IsOp(";") OrElse (Cur.Kind = TK.Ident AndAlso StmtStart.Contains(Cur.Text))
    End Function
    Private Function LineOf(pos As Integer) As Integer
        Dim l = 1
        For i = 0 To Math.Min(pos, Src.Length) - 1
            If Src(i) = ChrW(10) Then l += 1
        Next
        Return l
    End Function

    ' ---------------------------------------------------------------- statements
    Public Function ParseBatch() As List(Of Stmt)
        Dim list As New List(Of Stmt)
        Dim first = True
        While True
            While OpIs(";") : End While
            If AtEnd Then Exit While
            ' A batch may start with a procedure name without EXEC.
            If first AndAlso IsName(Cur) AndAlso Not Cur.IsKw("WITH") Then
                list.Add(ParseExecBody(New Stmt With {.K = SK.SExec, .Line = LineOf(Cur.Pos)}))
            Else
                list.Add(ParseStatement())
            End If
            first = False
        End While
        Return list
    End Function

    Public Function ParseStatement() As Stmt
        While OpIs(";") : End While
        Dim st As New Stmt With {.Line = LineOf(Cur.Pos)}
        Dim t = Cur
        If t.Kind <> TK.Ident Then
            If t.IsOp("(") Then st.K = SK.SSelect : st.Sel = ParseSelect() : Return st
            Throw Err()
        End If
        Select Case t.Text.ToUpperInvariant()
            Case "SELECT"
                st.K = SK.SSelect : st.Sel = ParseSelect()
            Case "WITH"
                Throw New TsqlError(102, "Common table expressions are not supported here.")
            Case "INSERT" : ParseInsert(st)
            Case "UPDATE" : ParseUpdate(st)
            Case "DELETE" : ParseDelete(st)
            Case "TRUNCATE"
                P += 1 : Need("TABLE")
                st.K = SK.SDelete : st.Table = ObjName() : st.Words.Add("TRUNCATE")
            Case "DECLARE"
                P += 1 : st.K = SK.SDeclare
                Do
                    If Cur.Kind <> TK.Var Then Throw Err()
                    st.Names.Add(Cur.Text) : P += 1
                    Kw("AS")
                    If Cur.IsKw("TABLE") OrElse Cur.IsKw("CURSOR") Then Throw New TsqlError(102, "Table variables and cursors are not supported here.")
                    st.Types.Add(ParseType(1))
                    st.Exprs.Add(If(OpIs("="), ParseExpr(), Nothing))
                Loop While OpIs(",")
            Case "SET" : ParseSet(st)
            Case "IF"
                P += 1 : st.K = SK.SIf
                st.Cond = ParseExpr()
                st.Body = ParseStatement()
                While OpIs(";") : End While
                If Kw("ELSE") Then st.ElseS = ParseStatement()
            Case "WHILE"
                P += 1 : st.K = SK.SWhile
                st.Cond = ParseExpr()
                st.Body = ParseStatement()
            Case "BEGIN"
                P += 1
                If Cur.IsKw("TRAN") OrElse Cur.IsKw("TRANSACTION") Then
                    P += 1 : st.K = SK.STran : st.Words.Add("BEGIN")
                    If IsName(Cur) OrElse Cur.Kind = TK.Var Then P += 1
                    If Kw("WITH") Then Need("MARK") : If Cur.Kind = TK.Str Then P += 1
                ElseIf Cur.IsKw("TRY") OrElse Cur.IsKw("CATCH") Then
                    Throw New TsqlError(102, "TRY/CATCH is not supported here.")
                Else
                    st.K = SK.SBlock
                    While True
                        While OpIs(";") : End While
                        If Cur.IsKw("END") Then P += 1 : Exit While
                        If AtEnd Then Throw Err()
                        st.Stmts.Add(ParseStatement())
                    End While
                End If
            Case "COMMIT", "ROLLBACK", "SAVE"
                P += 1 : st.K = SK.STran : st.Words.Add(t.Text.ToUpperInvariant())
                If Cur.IsKw("TRAN") OrElse Cur.IsKw("TRANSACTION") OrElse Cur.IsKw("WORK") Then P += 1
                If IsName(Cur) OrElse Cur.Kind = TK.Var Then P += 1
            Case "RETURN"
                P += 1 : st.K = SK.SReturn
                If Not StatementEnds() AndAlso Not Cur.IsKw("ELSE") Then st.Cond = ParseExpr()
            Case "BREAK" : P += 1 : st.K = SK.SBreak
            Case "CONTINUE" : P += 1 : st.K = SK.SContinue
            Case "EXEC", "EXECUTE"
                P += 1
                If Cur.IsOp("(") Then
                    P += 1 : st.K = SK.SExecStr : st.Cond = ParseExpr() : NeedOp(")")
                    ' EXEC (string) AS USER or LOGIN and EXEC (string) AT a linked server, both
                    ' T-SQL forms, are refused here with a syntax error.
                    If Cur.IsKw("AS") OrElse Cur.IsKw("AT") Then Throw Err()
                Else
                    st.K = SK.SExec : ParseExecBody(st)
                End If
            Case "PRINT"
                P += 1 : st.K = SK.SPrint : st.Cond = ParseExpr()
            Case "RAISERROR"
                P += 1 : st.K = SK.SRaise
                NeedOp("(")
                Do : st.Exprs.Add(ParseExpr()) : Loop While OpIs(",")
                NeedOp(")")
                If Kw("WITH") Then
                    ' RAISERROR's WITH options (LOG, NOWAIT, SETERROR) are read and dropped, so
                    ' none takes effect; in SQL Server SETERROR, for one, sets @@ERROR to the
                    ' message number.
                    Do : AnyName() : Loop While OpIs(",")
                End If
            Case "THROW"
                P += 1 : st.K = SK.SThrow
                Do : st.Exprs.Add(ParseExpr()) : Loop While OpIs(",")
            Case "USE"
                P += 1 : st.K = SK.SUse : st.Table = AnyName()
            Case "CREATE", "ALTER" : ParseCreate(st)
            Case "DROP"
                P += 1 : st.K = SK.SDrop
                st.Words.Add(AnyName().ToUpperInvariant())
                If Cur.IsKw("IF") Then P += 1 : Need("EXISTS") : st.DefaultValues = True
                Do
                    st.Names.Add(ObjName())
                    If st.Words(0) = "INDEX" AndAlso Kw("ON") Then ObjName()
                Loop While OpIs(",")
            Case "BACKUP"
                P += 1 : st.K = SK.SBackup
                If Not (Kw("DATABASE") OrElse Kw("LOG")) Then Throw Err()
                st.Table = If(Cur.Kind = TK.Var, Cur.Text, AnyName()) : If Cur.Kind = TK.Var Then P += 1
                ' Only one TO DISK target is read: a second device after a comma, or TO URL or
                ' TAPE, gives a syntax error, where SQL Server takes several devices.
                Need("TO") : Need("DISK") : NeedOp("=")
                st.Cond = ParsePrimary()
                If Kw("WITH") Then SkipToStatementEnd()
            Case "GRANT", "DENY", "REVOKE"
                ' GRANT, DENY and REVOKE are accepted and do nothing, so no permission is recorded
                ' through them.
                st.K = SK.SNop : P += 1 : SkipToStatementEnd()
            Case "GO"
                st.K = SK.SNop : P += 1
                If Cur.Kind = TK.Num Then P += 1
            Case Else
                Throw Err()
        End Select
        Return st
    End Function

    Private Sub SkipToStatementEnd()
        Dim depth = 0
        While Not AtEnd
            If depth = 0 AndAlso StatementEnds() Then Exit While
            If Cur.IsOp("(") Then depth += 1
            If Cur.IsOp(")") Then depth -= 1
            P += 1
        End While
    End Sub

    Private Sub ParseSet(st As Stmt)
        P += 1
        If Cur.Kind = TK.Var Then
            st.K = SK.SSetVar
            st.Names.Add(Cur.Text) : P += 1
            Dim op = Cur.Text
            If Not (OpIs("=") OrElse OpIs("+=") OrElse OpIs("-=") OrElse OpIs("*=") OrElse OpIs("/=")) Then Throw Err()
            Dim e = ParseExpr()
            If op <> "=" Then
                Dim v As New Expr(EK.Var) With {.Op = st.Names(0)}
                Dim b As New Expr(EK.Binary) With {.Op = op.Substring(0, 1)}
                b.Args.Add(v) : b.Args.Add(e) : e = b
            End If
            st.Exprs.Add(e)
            Return
        End If
        st.K = SK.SSetOpt
        While Not AtEnd AndAlso Not Cur.IsOp(";")
            If Cur.Kind = TK.Ident AndAlso StmtStart.Contains(Cur.Text) AndAlso st.Words.Count > 0 Then Exit While
            st.Words.Add(If(Cur.Kind = TK.Ident, Cur.Text.ToUpperInvariant(), Cur.Text))
            P += 1
            If st.Words.Count = 2 AndAlso st.Words(0) = "IDENTITY_INSERT" Then
                While Cur.IsOp(".") : P += 1 : st.Words(1) = AnyName() : End While
            End If
        End While
    End Sub

    Private Function ParseExecBody(st As Stmt) As Stmt
        st.K = SK.SExec
        If Cur.Kind = TK.Var AndAlso Peek(1).IsOp("=") Then
            st.RetVar = Cur.Text : P += 2
        End If
        st.ProcName = ObjName()
        If StatementEnds() OrElse Cur.IsKw("ELSE") Then Return st
        Do
            Dim a As New ExecArg
            If Cur.Kind = TK.Var AndAlso Peek(1).IsOp("=") Then a.Name = Cur.Text : P += 2
            If Cur.IsKw("DEFAULT") Then
                P += 1 : a.IsDefault = True
            ElseIf Cur.Kind = TK.Ident AndAlso Not Reserved.Contains(Cur.Text) AndAlso Not Peek(1).IsOp("(") AndAlso Not Peek(1).IsOp(".") Then
                a.E = New Expr(EK.Str) With {.Val = Cur.Text} : P += 1     ' unquoted strings are taken as strings
            Else
                a.E = ParseExpr()
            End If
            If Kw("OUTPUT") OrElse Kw("OUT") Then a.IsOutput = True
            st.Args.Add(a)
        Loop While OpIs(",")
        If Kw("WITH") Then AnyName()
        Return st
    End Function

    Private Sub ParseInsert(st As Stmt)
        P += 1 : st.K = SK.SInsert
        Kw("INTO")
        st.Table = ObjName()
        If Kw("WITH") Then SkipParens()
        If Cur.IsOp("(") AndAlso Not (Peek(1).IsKw("SELECT")) Then
            P += 1
            Do : st.Cols.Add(ObjName()) : Loop While OpIs(",")
            NeedOp(")")
        End If
        If Kw("VALUES") Then
            Do
                NeedOp("(")
                Dim row As New List(Of Expr)
                Do
                    If Cur.IsKw("DEFAULT") Then P += 1 : row.Add(New Expr(EK.DefaultV)) Else row.Add(ParseExpr())
                Loop While OpIs(",")
                NeedOp(")")
                st.Rows.Add(row)
            Loop While OpIs(",")
        ElseIf Cur.IsKw("SELECT") OrElse Cur.IsOp("(") Then
            st.Sel = ParseSelect()
        ElseIf Cur.IsKw("EXEC") OrElse Cur.IsKw("EXECUTE") Then
            st.InsExec = ParseStatement()
        ElseIf Kw("DEFAULT") Then
            Need("VALUES") : st.DefaultValues = True
        Else
            ' An OUTPUT clause after the target or column list reaches this error, where SQL
            ' Server accepts INSERT ... OUTPUT.
            Throw Err()
        End If
    End Sub

    Private Sub SkipParens()
        NeedOp("(")
        Dim depth = 1
        While depth > 0 AndAlso Not AtEnd
            If Cur.IsOp("(") Then depth += 1
            If Cur.IsOp(")") Then depth -= 1
            P += 1
        End While
    End Sub

    Private Sub ParseTopClause(st As Stmt)
        If Kw("TOP") Then
            st.Cond = ParseTopValue()
        End If
    End Sub

    Private Function ParseTopValue() As Expr
        If OpIs("(") Then
            Dim e = ParseExpr() : NeedOp(")") : Return e
        End If
        Return ParsePrimary()
    End Function

    Private Sub ParseUpdate(st As Stmt)
        P += 1 : st.K = SK.SUpdate
        ParseTopClause(st)
        st.Table = ObjName()
        If Kw("WITH") Then SkipParens()
        Need("SET")
        Do
            If Cur.Kind = TK.Var Then Throw New TsqlError(102, "Variable assignment in UPDATE is not supported here.")
            st.Cols.Add(ObjName())
            Dim op = Cur.Text
            If Not (OpIs("=") OrElse OpIs("+=") OrElse OpIs("-=") OrElse OpIs("*=") OrElse OpIs("/=")) Then Throw Err()
            Dim e = ParseExpr()
            If op <> "=" Then
                Dim b As New Expr(EK.Binary) With {.Op = op.Substring(0, 1)}
                b.Args.Add(New Expr(EK.Col) With {.Parts = {st.Cols(st.Cols.Count - 1)}}) : b.Args.Add(e) : e = b
            End If
            st.Exprs.Add(e)
        Loop While OpIs(",")
        If Kw("FROM") Then st.FromList = ParseFrom()
        If Kw("WHERE") Then st.WhereE = ParseExpr()
        If Kw("OPTION") Then SkipParens()
    End Sub

    Private Sub ParseDelete(st As Stmt)
        P += 1 : st.K = SK.SDelete
        ParseTopClause(st)
        Kw("FROM")
        st.Table = ObjName()
        If Kw("WITH") Then SkipParens()
        If Kw("FROM") Then st.FromList = ParseFrom()
        If Kw("WHERE") Then st.WhereE = ParseExpr()
        If Kw("OPTION") Then SkipParens()
    End Sub

    ' CREATE/ALTER: procedures, functions and views keep their text; tables and indexes are read here.
    Private Sub ParseCreate(st As Stmt)
        Dim startPos = Cur.Pos
        Dim verb = Cur.Text.ToUpperInvariant()
        P += 1
        If Kw("OR") Then Need("ALTER")
        Dim kind = AnyName().ToUpperInvariant()
        If kind = "UNIQUE" OrElse kind = "CLUSTERED" OrElse kind = "NONCLUSTERED" Then
            st.DefaultValues = (kind = "UNIQUE")
            While Not Cur.IsKw("INDEX") : P += 1 : End While
            kind = AnyName().ToUpperInvariant()
        End If
        If kind = "PROC" Then kind = "PROCEDURE"
        st.Words.Add(kind)
        st.K = If(verb = "ALTER", SK.SAlter, SK.SCreate)
        Select Case kind
            Case "PROCEDURE", "FUNCTION", "VIEW", "TRIGGER"
                st.Table = ObjName()
                st.Text = Src.Substring(startPos)
                P = T.Count - 1
            Case "TABLE"
                st.Table = ObjName()
                If verb = "ALTER" Then
                    ParseAlterTable(st)
                Else
                    NeedOp("(")
                    Do
                        If Cur.IsOp(")") Then Exit Do
                        st.Stmts.Add(ParseColumnOrConstraint())
                    Loop While OpIs(",")
                    NeedOp(")")
                    SkipStorageOptions()
                End If
            Case "INDEX"
                st.Names.Add(AnyName())
                Need("ON")
                st.Table = ObjName()
                NeedOp("(")
                Do
                    st.Cols.Add(AnyName())
                    If Not Kw("ASC") Then Kw("DESC")
                Loop While OpIs(",")
                NeedOp(")")
                ' A filtered index's WHERE clause is not read, so the statement fails at WHERE
                ' with a syntax error, where SQL Server accepts it.
                If Kw("INCLUDE") Then SkipParens()
                SkipStorageOptions()
            Case "DATABASE", "SCHEMA", "LOGIN", "USER", "ROLE"
                ' CREATE DATABASE, SCHEMA, LOGIN, USER and ROLE are accepted and skipped: nothing
                ' is created by them.
                st.K = SK.SNop : SkipToStatementEnd()
            Case Else
                Throw Err()
        End Select
    End Sub

    Private Sub SkipStorageOptions()
        While True
            If Kw("WITH") Then
                If Cur.IsOp("(") Then
                    SkipParens()
                Else
                    AnyName()
                    If OpIs("=") Then P += 1
                End If
            ElseIf Kw("ON") OrElse Kw("TEXTIMAGE_ON") Then
                AnyName()
                If Cur.IsOp("(") Then SkipParens()
            Else
                Exit While
            End If
        End While
    End Sub

    ' One column definition or table constraint of CREATE TABLE / ALTER TABLE ADD, as a Stmt:
    ' Table = column name (Nothing for a constraint), Types(0) = type, Words = flags, Exprs(0) = default,
    ' Cols = constraint columns, Cond = computed expression.
    Private Function ParseColumnOrConstraint() As Stmt
        Dim c As New Stmt With {.K = SK.SNop}
        If Cur.IsKw("CONSTRAINT") Then P += 1 : AnyName()
        If Cur.IsKw("PRIMARY") OrElse Cur.IsKw("UNIQUE") OrElse Cur.IsKw("FOREIGN") OrElse Cur.IsKw("CHECK") OrElse Cur.IsKw("DEFAULT") Then
            Dim what = AnyName().ToUpperInvariant()
            c.Words.Add(what)
            If what = "PRIMARY" OrElse what = "FOREIGN" Then Need("KEY")
            ' A CHECK constraint is skipped unread and kept nowhere in the returned Stmt, so no
            ' row can be tested against it, where SQL Server rejects rows that break one.
            If what = "CHECK" Then SkipParens() : Return c
            If what = "DEFAULT" Then
                c.Exprs.Add(ParseExpr()) : Need("FOR") : c.Cols.Add(AnyName()) : Return c
            End If
            If Not Kw("CLUSTERED") Then Kw("NONCLUSTERED")
            NeedOp("(")
            Do
                c.Cols.Add(AnyName())
                If Not Kw("ASC") Then Kw("DESC")
            Loop While OpIs(",")
            NeedOp(")")
            If what = "FOREIGN" Then
                ' The referenced table and any ON DELETE or ON UPDATE actions are read and
                ' dropped, so no reference is kept to cascade changes or to reject orphan rows as
                ' SQL Server would.
                Need("REFERENCES") : ObjName()
                If Cur.IsOp("(") Then SkipParens()
                While Kw("ON")
                    AnyName()
                    If Kw("NO") Then
                        Need("ACTION")
                    ElseIf Kw("SET") Then
                        AnyName()
                    Else
                        Kw("CASCADE")
                    End If
                End While
            End If
            SkipStorageOptions()
            Return c
        End If
        c.Table = AnyName()
        If Kw("AS") Then
            c.Cond = ParseExpr() : Kw("PERSISTED") : Return c
        End If
        c.Types.Add(ParseType(1))
        c.Exprs.Add(Nothing)
        While True
            If Kw("IDENTITY") Then
                c.Words.Add("IDENTITY")
                If OpIs("(") Then
                    c.Words.Add("SEED=" & ParseExpr().Op)
                    ' The increment is parsed and dropped and only the seed is kept, so
                    ' IDENTITY(1, 2) keeps 1 and loses the step of 2 that SQL Server would use.
                    If OpIs(",") Then ParseExpr()
                    NeedOp(")")
                End If
            ElseIf Kw("COLLATE") Then
                AnyName()
            ElseIf Kw("NOT") Then
                Need("NULL") : c.Words.Add("NOT NULL")
            ElseIf Kw("NULL") Then
            ElseIf Kw("CONSTRAINT") Then
                AnyName()
            ElseIf Kw("PRIMARY") Then
                Need("KEY") : c.Words.Add("PRIMARY KEY")
                If Not Kw("CLUSTERED") Then Kw("NONCLUSTERED")
            ElseIf Kw("UNIQUE") Then
                c.Words.Add("UNIQUE")
                If Not Kw("CLUSTERED") Then Kw("NONCLUSTERED")
            ElseIf Kw("DEFAULT") Then
                c.Exprs(0) = ParseExpr()
            ElseIf Kw("CHECK") Then
                ' A column-level CHECK, like the REFERENCES below, is skipped and kept nowhere.
                SkipParens()
            ElseIf Kw("REFERENCES") Then
                ObjName()
                If Cur.IsOp("(") Then SkipParens()
            ElseIf Kw("ROWGUIDCOL") OrElse Kw("SPARSE") OrElse Kw("FILESTREAM") Then
            Else
                Exit While
            End If
        End While
        Return c
    End Function

    Private Sub ParseAlterTable(st As Stmt)
        If Kw("WITH") Then AnyName()
        If Kw("ADD") Then
            st.Words.Add("ADD")
            Do
                st.Stmts.Add(ParseColumnOrConstraint())
            Loop While OpIs(",")
        ElseIf Kw("DROP") Then
            st.Words.Add("DROP")
            If Kw("COLUMN") Then
                Do : st.Cols.Add(AnyName()) : Loop While OpIs(",")
            Else
                Kw("CONSTRAINT") : AnyName()
            End If
        ElseIf Kw("CHECK") OrElse Kw("NOCHECK") Then
            st.Words.Add("NOP") : Need("CONSTRAINT") : AnyName()
        Else
            Throw New TsqlError(102, "This ALTER TABLE form is not supported here.")
        End If
    End Sub

    Public Function ParseType(defLen As Integer) As SqlType
        Dim parts = NameParts()
        Dim name = parts(parts.Length - 1)
        If name.Equals("double", StringComparison.OrdinalIgnoreCase) AndAlso Kw("PRECISION") Then name = "float"
        Dim args = ""
        If Cur.IsOp("(") Then
            P += 1
            Dim sb As New StringBuilder
            While Not Cur.IsOp(")") AndAlso Not AtEnd
                sb.Append(Cur.Text) : P += 1
            End While
            NeedOp(")")
            args = "(" & sb.ToString() & ")"
        End If
        Dim t = SqlType.Parse(name & args, defLen)
        If t Is Nothing Then Throw New TsqlError(2715, "Column, parameter, or variable: Cannot find data type " & name & ".")
        Kw("VARYING")
        Return t
    End Function

    ' ---------------------------------------------------------------- routines
    Public Function ParseRoutine() As RoutineDef
        Dim r As New RoutineDef
        AnyName()   ' CREATE / ALTER
        If Kw("OR") Then Need("ALTER")
        Dim kind = AnyName().ToUpperInvariant()
        r.IsFunction = (kind = "FUNCTION")
        r.Name = ObjName()
        ' A procedure group number (name;2) is skipped and not kept in the RoutineDef, where SQL
        ' Server keeps numbered procedures of one name apart.
        If Cur.IsOp(";") AndAlso Peek(1).Kind = TK.Num Then P += 2
        Dim paren = OpIs("(")
        r.Params = ParseParams()
        If paren Then NeedOp(")")
        If r.IsFunction Then
            Need("RETURNS")
            If Cur.Kind = TK.Var OrElse Cur.IsKw("TABLE") Then Throw New TsqlError(102, "Table-valued functions are not supported here.")
            r.ReturnType = ParseType(1)
        End If
        ' Options such as RECOMPILE, ENCRYPTION or EXECUTE AS OWNER are read and dropped;
        ' RoutineDef has no place for them, so none changes how the routine runs here.
        While Kw("WITH")
            Do
                AnyName()
                If Kw("AS") Then AnyName()
            Loop While OpIs(",")
        End While
        If Kw("FOR") Then Need("REPLICATION")
        Need("AS")
        While Not AtEnd
            While OpIs(";") : End While
            If AtEnd Then Exit While
            r.Body.Add(ParseStatement())
        End While
        Return r
    End Function

    ' @p type [= default] [OUTPUT], ... (procedure parameters and sp_executesql declarations)
    Public Function ParseParams() As List(Of ParamDef)
        Dim list As New List(Of ParamDef)
        While Cur.Kind = TK.Var
            Dim pd As New ParamDef With {.Name = Cur.Text}
            P += 1 : Kw("AS")
            pd.Type = ParseType(1)
            If OpIs("=") Then
                If Cur.Kind = TK.Ident AndAlso Not Cur.IsKw("NULL") Then
                    pd.DefaultE = New Expr(EK.Str) With {.Val = Cur.Text} : P += 1
                Else
                    pd.DefaultE = ParseExpr()
                End If
            End If
            If Kw("OUTPUT") OrElse Kw("OUT") Then pd.IsOutput = True
            Kw("READONLY")
            list.Add(pd)
            If Not OpIs(",") Then Exit While
        End While
        Return list
    End Function

    ' CREATE VIEW name [(cols)] [WITH ...] AS select
    Public Function ParseViewDef(ByRef name As String) As SelectStmt
        AnyName()
        If Kw("OR") Then Need("ALTER")
        AnyName()
        name = ObjName()
        ' A column list given to the view is skipped, so the view's columns keep the names its
        ' SELECT gives them, where SQL Server names them by the list.
        If Cur.IsOp("(") Then SkipParens()
        If Kw("WITH") Then
            Do : AnyName() : Loop While OpIs(",")
        End If
        Need("AS")
        Dim s = ParseSelect()
        Return s
    End Function

    ' ---------------------------------------------------------------- SELECT
    Public Function ParseSelect() As SelectStmt
        Dim s As SelectStmt
        If OpIs("(") Then
            s = ParseSelect() : NeedOp(")")
        Else
            s = ParseSelectCore()
        End If
        If Cur.IsKw("UNION") OrElse Cur.IsKw("EXCEPT") OrElse Cur.IsKw("INTERSECT") Then
            s.UnionOp = AnyName().ToUpperInvariant()
            If Kw("ALL") Then s.UnionOp &= " ALL"
            s.UnionSel = ParseSelect()
            Return s
        End If
        If Kw("ORDER") Then
            Need("BY")
            Do
                s.OrderBy.Add(ParseExpr())
                If Kw("DESC") Then s.OrderDesc.Add(True) Else Kw("ASC") : s.OrderDesc.Add(False)
            Loop While OpIs(",")
        End If
        If Kw("OPTION") Then SkipParens()
        If Kw("FOR") Then Throw New TsqlError(102, "FOR XML/BROWSE is not supported here.")
        Return s
    End Function

    Private Function ParseSelectCore() As SelectStmt
        Need("SELECT")
        Dim s As New SelectStmt
        If Kw("DISTINCT") Then s.Distinct = True Else Kw("ALL")
        If Kw("TOP") Then
            s.Top = ParseTopValue()
            ' TOP n PERCENT leaves the statement as if it had no TOP, so TOP 10 PERCENT of 50 rows
            ' is not cut down to 5 as SQL Server cuts it.
            If Kw("PERCENT") Then s.Top = Nothing
            ' WITH TIES is read and dropped, so rows that tie with the last one are not added as
            ' SQL Server adds them.
            If Kw("WITH") Then Need("TIES")
        End If
        Do
            Dim it As New SelItem
            If Cur.IsOp("*") Then
                P += 1 : it.E = New Expr(EK.Star) With {.Parts = {}}
            ElseIf IsName(Cur) AndAlso Peek(1).IsOp(".") AndAlso Peek(2).IsOp("*") Then
                it.E = New Expr(EK.Star) With {.Parts = {Cur.Text}} : P += 3
            ElseIf Cur.Kind = TK.Var AndAlso Peek(1).IsOp("=") Then
                it.AssignVar = Cur.Text : P += 2 : it.E = ParseExpr()
            ElseIf (IsName(Cur) OrElse Cur.Kind = TK.Str) AndAlso Peek(1).IsOp("=") Then
                it.AliasName = Cur.Text : P += 2 : it.E = ParseExpr()
            Else
                it.E = ParseExpr()
                If Kw("AS") Then
                    it.AliasName = AnyNameOrString()
                ElseIf IsName(Cur) OrElse Cur.Kind = TK.Str Then
                    it.AliasName = AnyNameOrString()
                End If
            End If
            s.Items.Add(it)
        Loop While OpIs(",")
        If Kw("INTO") Then Throw New TsqlError(102, "SELECT INTO is not supported here.")
        If Kw("FROM") Then s.FromList = ParseFrom()
        If Kw("WHERE") Then s.WhereE = ParseExpr()
        If Kw("GROUP") Then
            Need("BY")
            Do : s.GroupBy.Add(ParseExpr()) : Loop While OpIs(",")
        End If
        If Kw("HAVING") Then s.Having = ParseExpr()
        Return s
    End Function

    Private Function AnyNameOrString() As String
        If Cur.Kind = TK.Str Then
            Dim s = Cur.Text : P += 1 : Return s
        End If
        Return AnyName()
    End Function

    Private Function ParseFrom() As List(Of FromItem)
        Dim list As New List(Of FromItem)
        list.Add(ParseTableRef(""))
        While True
            Dim jt As String = Nothing
            If OpIs(",") Then
                jt = ","
            ElseIf Kw("JOIN") Then
                jt = "INNER"
            ElseIf Kw("INNER") Then
                Need("JOIN") : jt = "INNER"
            ElseIf Cur.IsKw("LEFT") OrElse Cur.IsKw("RIGHT") OrElse Cur.IsKw("FULL") Then
                jt = AnyName().ToUpperInvariant() : Kw("OUTER") : Need("JOIN")
            ElseIf Kw("CROSS") Then
                ' CROSS APPLY fails here at Need("JOIN") with a syntax error, and OUTER APPLY is
                ' not taken as a join at all, while SQL Server accepts both.
                Need("JOIN") : jt = "CROSS"
            Else
                Exit While
            End If
            Dim fi = ParseTableRef(jt)
            If jt <> "," AndAlso jt <> "CROSS" Then Need("ON") : fi.OnE = ParseExpr()
            list.Add(fi)
        End While
        Return list
    End Function

    Private Function ParseTableRef(jt As String) As FromItem
        Dim fi As New FromItem With {.JoinType = jt}
        If Cur.IsOp("(") Then
            If Not Peek(1).IsKw("SELECT") Then Throw New TsqlError(102, "Parenthesized joins are not supported here.")
            P += 1 : fi.SubSel = ParseSelect() : NeedOp(")")
        Else
            fi.Table = ObjName()
        End If
        If Kw("AS") Then
            fi.AliasName = AnyName()
        ElseIf IsName(Cur) Then
            fi.AliasName = AnyName()
        End If
        ' Hints given with WITH are skipped unread; the older form t (NOLOCK) without WITH is left
        ' in place and fails later as a syntax error, where SQL Server accepts it.
        If Cur.IsKw("WITH") AndAlso Peek(1).IsOp("(") Then P += 1 : SkipParens()
        Return fi
    End Function

    ' ---------------------------------------------------------------- expressions
    Public Function ParseExpr() As Expr
        Return ParseOr()
    End Function

    Private Function Bin(op As String, a As Expr, b As Expr) As Expr
        Dim e As New Expr(EK.Binary) With {.Op = op}
        e.Args.Add(a) : e.Args.Add(b)
        Return e
    End Function

    Private Function ParseOr() As Expr
        Dim a = ParseAnd()
        While Kw("OR") : a = Bin("OR", a, ParseAnd()) : End While
        Return a
    End Function

    Private Function ParseAnd() As Expr
        Dim a = ParseNot()
        While Kw("AND") : a = Bin("AND", a, ParseNot()) : End While
        Return a
    End Function

    Private Function ParseNot() As Expr
        If Kw("NOT") Then
            Dim e As New Expr(EK.Unary) With {.Op = "NOT"}
            e.Args.Add(ParseNot())
            Return e
        End If
        Return ParseCompare()
    End Function

    Private Function ParseCompare() As Expr
        If Cur.IsKw("EXISTS") Then
            P += 1 : NeedOp("(")
            Dim e As New Expr(EK.Exists) With {.Sel = ParseSelect()}
            NeedOp(")")
            Return e
        End If
        Dim a = ParseAdd()
        While True
            Dim t = Cur
            If t.Kind = TK.Op AndAlso (t.Text = "=" OrElse t.Text = "<>" OrElse t.Text = "!=" OrElse t.Text = "<" OrElse t.Text = ">" OrElse
                                       t.Text = "<=" OrElse t.Text = ">=" OrElse t.Text = "!<" OrElse t.Text = "!>") Then
                P += 1
                Dim op = t.Text
                If op = "!=" Then op = "<>"
                If op = "!<" Then op = ">="
                If op = "!>" Then op = "<="
                a = Bin(op, a, ParseAdd())
                Continue While
            End If
            Dim neg = False
            If t.IsKw("NOT") AndAlso (Peek(1).IsKw("LIKE") OrElse Peek(1).IsKw("IN") OrElse Peek(1).IsKw("BETWEEN")) Then
                P += 1 : neg = True
            End If
            If Kw("LIKE") Then
                Dim e = Bin("LIKE", a, ParseAdd())
                e.NotFlag = neg
                If Kw("ESCAPE") Then e.Args.Add(ParseAdd())
                a = e
            ElseIf Kw("IN") Then
                NeedOp("(")
                Dim e As Expr
                If Cur.IsKw("SELECT") Then
                    e = New Expr(EK.InSel) With {.Sel = ParseSelect()}
                    e.Args.Add(a)
                Else
                    e = New Expr(EK.InList)
                    e.Args.Add(a)
                    Do : e.Args.Add(ParseExpr()) : Loop While OpIs(",")
                End If
                NeedOp(")")
                e.NotFlag = neg
                a = e
            ElseIf Kw("BETWEEN") Then
                Dim e As New Expr(EK.Between) With {.NotFlag = neg}
                e.Args.Add(a) : e.Args.Add(ParseAdd()) : Need("AND") : e.Args.Add(ParseAdd())
                a = e
            ElseIf Kw("IS") Then
                Dim e As New Expr(EK.IsNull)
                e.NotFlag = Kw("NOT")
                Need("NULL")
                e.Args.Add(a)
                a = e
            Else
                Exit While
            End If
        End While
        Return a
    End Function

    Private Function ParseAdd() As Expr
        Dim a = ParseMul()
        While Cur.Kind = TK.Op AndAlso (Cur.Text = "+" OrElse Cur.Text = "-" OrElse Cur.Text = "&" OrElse Cur.Text = "|" OrElse Cur.Text = "^")
            Dim op = Cur.Text : P += 1
            a = Bin(op, a, ParseMul())
        End While
        Return a
    End Function

    Private Function ParseMul() As Expr
        Dim a = ParseUnary()
        While Cur.Kind = TK.Op AndAlso (Cur.Text = "*" OrElse Cur.Text = "/" OrElse Cur.Text = "%")
            Dim op = Cur.Text : P += 1
            a = Bin(op, a, ParseUnary())
        End While
        Return a
    End Function

    Private Function ParseUnary() As Expr
        If Cur.IsOp("-") OrElse Cur.IsOp("+") OrElse Cur.IsOp("~") Then
            Dim op = Cur.Text : P += 1
            Dim inner = ParseUnary()
            If op = "+" Then Return inner
            If op = "-" AndAlso inner.K = EK.Num AndAlso Not inner.Op.StartsWith("-") Then inner.Op = "-" & inner.Op : Return inner
            Dim e As New Expr(EK.Unary) With {.Op = op}
            e.Args.Add(inner)
            Return e
        End If
        Return ParsePrimary()
    End Function

    Public Function ParsePrimary() As Expr
        Dim t = Cur
        Select Case t.Kind
            Case TK.Num : P += 1 : Return New Expr(EK.Num) With {.Op = t.Text}
            Case TK.Str : P += 1 : Return New Expr(EK.Str) With {.Val = t.Text}
            Case TK.Bin : P += 1 : Return New Expr(EK.Bin) With {.Val = t.Text}
            Case TK.Var : P += 1 : Return New Expr(EK.Var) With {.Op = t.Text}
            Case TK.Op
                If t.Text = "(" Then
                    P += 1
                    Dim e As Expr
                    If Cur.IsKw("SELECT") Then
                        e = New Expr(EK.Subq) With {.Sel = ParseSelect()}
                    Else
                        e = ParseExpr()
                    End If
                    NeedOp(")")
                    Return e
                End If
                Throw Err()
            Case TK.EOF
                Throw Err()
        End Select
        If t.Kind = TK.Ident Then
            Select Case t.Text.ToUpperInvariant()
                Case "NULL" : P += 1 : Return New Expr(EK.Null)
                Case "DEFAULT" : P += 1 : Return New Expr(EK.DefaultV)
                Case "CASE" : Return ParseCase()
                ' TRY_CAST and TRY_CONVERT build the same Cast node as CAST and CONVERT, with
                ' nothing marking the TRY_ form, so they convert as those do, where SQL Server
                ' returns NULL for a value that cannot be converted.
                Case "CAST", "TRY_CAST"
                    If Peek(1).IsOp("(") Then
                        P += 2
                        Dim e As New Expr(EK.Cast)
                        e.Args.Add(ParseExpr())
                        Need("AS")
                        e.TypeArg = ParseType(30)
                        NeedOp(")")
                        Return e
                    End If
                Case "CONVERT", "TRY_CONVERT"
                    If Peek(1).IsOp("(") Then
                        P += 2
                        Dim e As New Expr(EK.Cast)
                        e.TypeArg = ParseType(30)
                        NeedOp(",")
                        e.Args.Add(ParseExpr())
                        If OpIs(",") Then e.Args.Add(ParseExpr())
                        NeedOp(")")
                        Return e
                    End If
                Case "CURRENT_TIMESTAMP"
                    P += 1 : Return New Expr(EK.Func) With {.Op = "getdate", .Parts = {"getdate"}}
                Case "EXISTS", "NOT"
                    Return ParseNot()
            End Select
            If Reserved.Contains(t.Text) AndAlso Not ((t.IsKw("LEFT") OrElse t.IsKw("RIGHT")) AndAlso Peek(1).IsOp("(")) Then Throw Err()
        End If
        ' name, qualified name or function call
        Dim parts As New List(Of String)
        parts.Add(AnyName())
        While Cur.IsOp(".")
            P += 1
            If Cur.IsOp(".") Then Continue While
            If Cur.IsOp("*") Then P += 1 : Return New Expr(EK.Star) With {.Parts = parts.ToArray()}
            parts.Add(AnyName())
        End While
        If Cur.IsOp("(") Then
            P += 1
            Dim f As New Expr(EK.Func) With {.Parts = parts.ToArray(), .Op = parts(parts.Count - 1).ToLowerInvariant()}
            If Cur.IsOp("*") Then
                P += 1 : f.Args.Add(New Expr(EK.Star) With {.Parts = {}})
            ElseIf Not Cur.IsOp(")") Then
                If Kw("DISTINCT") Then f.Distinct = True Else Kw("ALL")
                ' DATEADD/DATEDIFF/DATEPART take a bare date-part name first.
                If (f.Op = "datediff" OrElse f.Op = "dateadd" OrElse f.Op = "datepart" OrElse f.Op = "datename") AndAlso Cur.Kind = TK.Ident Then
                    f.Args.Add(New Expr(EK.Str) With {.Val = Cur.Text.ToLowerInvariant()}) : P += 1
                    NeedOp(",")
                End If
                Do : f.Args.Add(ParseExpr()) : Loop While OpIs(",")
            End If
            NeedOp(")")
            If Cur.IsKw("OVER") Then Throw New TsqlError(102, "Window functions are not supported here.")
            Return f
        End If
        Return New Expr(EK.Col) With {.Parts = parts.ToArray()}
    End Function

    Private Function ParseCase() As Expr
        P += 1
        Dim e As New Expr(EK.CaseE)
        ' Args: operand (or Nothing), then WHEN/THEN pairs, then ELSE (or Nothing)
        If Cur.IsKw("WHEN") Then e.Args.Add(Nothing) Else e.Args.Add(ParseExpr())
        While Kw("WHEN")
            e.Args.Add(ParseExpr())
            Need("THEN")
            e.Args.Add(ParseExpr())
        End While
        If Kw("ELSE") Then e.Args.Add(ParseExpr()) Else e.Args.Add(Nothing)
        Need("END")
        Return e
    End Function
End Class
