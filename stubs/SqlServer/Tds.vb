' Stand-in for Microsoft SQL Server, for running the project here: the TDS protocol as System.Data.SqlClient
' (Mono 6.8) speaks it: PRELOGIN (encryption not supported, so no TLS), LOGIN7, SQL batches, RPC requests
' (sp_executesql and stored procedures with named, default and output parameters), transaction manager
' requests (begin/commit/rollback at any isolation level) and ATTENTION. Responses are built as a token
' stream (TdsOut) and sent in packets of the negotiated size.

Public Class TdsOut
    Public Const DONE_MORE = 1, DONE_ERROR = 2, DONE_COUNT = &H10, DONE_ATTN = &H20
    Private Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Public Buf As New MemoryStream
    Private W As New BinaryWriter(Buf)
    Public Errors As New List(Of String)
    Public AnyError As Boolean
    Public Capture As List(Of ResultSet)

    Public Sub Reset()
        Buf = New MemoryStream : W = New BinaryWriter(Buf) : AnyError = False
    End Sub

    Private Shared Sub BStr(w As BinaryWriter, s As String)
        s = If(s, "")
        If s.Length > 255 Then s = s.Substring(0, 255)
        w.Write(CByte(s.Length)) : w.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    Private Shared Sub UStr(w As BinaryWriter, s As String)
        s = If(s, "")
        w.Write(CUShort(s.Length)) : w.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    Private Sub Token(type As Byte, body As Byte())
        W.Write(type) : W.Write(CUShort(body.Length)) : W.Write(body)
    End Sub

    Private Shared Function Body(fill As Action(Of BinaryWriter)) As Byte()
        Dim ms As New MemoryStream
        fill(New BinaryWriter(ms))
        Return ms.ToArray()
    End Function

    ' ---------------------------------------------------------------- tokens
    Public Sub Done(inProc As Boolean, cmd As Integer, count As Long, Optional isErr As Boolean = False)
        WriteDone(If(inProc, &HFFUS, &HFDUS), DONE_MORE Or If(count >= 0, DONE_COUNT, 0) Or If(isErr, DONE_ERROR, 0), cmd, Math.Max(0, count))
    End Sub

    Public Sub WriteDone(token As UShort, status As Integer, cmd As Integer, count As Long)
        W.Write(CByte(token)) : W.Write(CUShort(status)) : W.Write(CUShort(cmd)) : W.Write(count)
    End Sub

    Public Sub FinalDone(proc As Boolean)
        WriteDone(If(proc, &HFEUS, &HFDUS), If(AnyError, DONE_ERROR, 0), 0, 0)
    End Sub

    Public Sub Message(isError As Boolean, number As Integer, state As Integer, cls As Integer, text As String, proc As String, line As Integer)
        Token(CByte(If(isError, &HAA, &HAB)), Body(Sub(w)
                                                 w.Write(number) : w.Write(CByte(state)) : w.Write(CByte(cls))
                                                 ' The server name written into every error and info
                                                 ' message is always "LOCALHOST" in this stub,
                                                 ' whereas SQL Server puts its own instance name
                                                 ' there.
                                                 UStr(w, text) : BStr(w, "LOCALHOST") : BStr(w, proc) : w.Write(line)
                                             End Sub))
        If isError Then
            AnyError = True
            Errors.Add("Msg " & number & ", Level " & cls & ", State " & state & If(String.IsNullOrEmpty(proc), "", ", Procedure " & proc) & ", Line " & line & ": " & text)
        End If
    End Sub

    Public Sub EnvString(type As Integer, newValue As String, oldValue As String)
        Token(&HE3, Body(Sub(w)
                             w.Write(CByte(type)) : BStr(w, newValue) : BStr(w, oldValue)
                         End Sub))
    End Sub

    Public Sub EnvCollation()
        Token(&HE3, Body(Sub(w)
                             w.Write(CByte(7)) : w.Write(CByte(5)) : w.Write(Collation) : w.Write(CByte(0))
                         End Sub))
    End Sub

    ' 8 begin, 9 commit, 10 rollback
    Public Sub EnvTran(type As Integer, id As Long)
        Token(&HE3, Body(Sub(w)
                             w.Write(CByte(type))
                             If type = 8 Then
                                 w.Write(CByte(8)) : w.Write(id) : w.Write(CByte(0))
                             Else
                                 w.Write(CByte(0)) : w.Write(CByte(8)) : w.Write(id)
                             End If
                         End Sub))
    End Sub

    Public Sub LoginAck()
        Token(&HAD, Body(Sub(w)
                             w.Write(CByte(1)) : w.Write(New Byte() {&H74, 0, 0, 4})
                             BStr(w, "Microsoft SQL Server") : w.Write(New Byte() {11, 0, &HB, &HB8})
                         End Sub))
    End Sub

    Public Sub ReturnStatus(v As Integer)
        W.Write(CByte(&H79)) : W.Write(v)
    End Sub

    Public Sub ReturnValue(ordinal As Integer, name As String, t As SqlType, v As Object)
        W.Write(CByte(&HAC)) : W.Write(CUShort(ordinal)) : BStr(W, name) : W.Write(CByte(1))
        W.Write(0UI) : W.Write(CUShort(1))
        TypeInfo(W, t) : Value(W, t, v)
    End Sub

    Public Sub Result(rs As ResultSet, browse As Boolean)
        If Capture IsNot Nothing Then Capture.Add(rs) : Return
        Dim ms As New MemoryStream
        Dim rw As New BinaryWriter(ms)
        rw.Write(CByte(&H81)) : rw.Write(CUShort(rs.Cols.Count))
        For Each c In rs.Cols
            rw.Write(0UI)
            Dim flags = If(c.Nullable, 1, 0) Or If(c.IsIdentity, &H10, If(c.BaseTable IsNot Nothing, 8, 0))
            rw.Write(CUShort(flags))
            TypeInfo(rw, c.Type, c.Nullable) : BStr(rw, c.Name)
        Next
        If browse Then
            Dim tables As New List(Of String)
            For Each c In rs.Cols
                If c.BaseTable IsNot Nothing AndAlso Not tables.Contains(c.BaseTable, StringComparer.OrdinalIgnoreCase) Then tables.Add(c.BaseTable)
            Next
            Dim tn = Body(Sub(b)
                              For Each t In tables : b.Write(CByte(1)) : UStr(b, t) : Next
                          End Sub)
            rw.Write(CByte(&HA4)) : rw.Write(CUShort(tn.Length)) : rw.Write(tn)
            Dim ci = Body(Sub(b)
                              For i = 0 To rs.Cols.Count - 1
                                  Dim c = rs.Cols(i)
                                  Dim tnum = If(c.BaseTable Is Nothing, 0, tables.FindIndex(Function(x) String.Equals(x, c.BaseTable, StringComparison.OrdinalIgnoreCase)) + 1)
                                  Dim diff = c.BaseTable IsNot Nothing AndAlso c.BaseColumn <> c.Name
                                  Dim st = If(tnum = 0, 4, 0) Or If(c.IsKey, 8, 0) Or If(c.Hidden, &H10, 0) Or If(diff, &H20, 0)
                                  b.Write(CByte(i + 1)) : b.Write(CByte(tnum)) : b.Write(CByte(st))
                                  If diff Then BStr(b, c.BaseColumn)
                              Next
                          End Sub)
            rw.Write(CByte(&HA5)) : rw.Write(CUShort(ci.Length)) : rw.Write(ci)
        End If
        For Each row In rs.Rows
            rw.Write(CByte(&HD1))
            For i = 0 To rs.Cols.Count - 1 : Value(rw, rs.Cols(i).Type, row(i), rs.Cols(i).Nullable) : Next
        Next
        W.Write(ms.ToArray())
    End Sub

    ' ---------------------------------------------------------------- types and values
    Private Shared Function Big(t As SqlType) As Boolean
        Return t.Len < 0 OrElse (t.IsBinary AndAlso t.Len > 8000) OrElse (Not t.IsBinary AndAlso t.Len > 4000)
    End Function

    Private Shared Function IntSize(t As SqlType) As Integer
        Select Case t.Name
            Case "bigint" : Return 8
            Case "smallint" : Return 2
            Case "tinyint" : Return 1
        End Select
        Return 4
    End Function

    ' Fixed-length TDS type of a NOT NULL column (the client reads those without a length byte).
    Private Shared Function FixedType(t As SqlType) As Integer
        Select Case t.Name
            Case "int" : Return &H38
            Case "bigint" : Return &H7F
            Case "smallint" : Return &H34
            Case "tinyint" : Return &H30
            Case "bit" : Return &H32
            Case "float" : Return &H3E
            Case "real" : Return &H3B
            Case "money" : Return &H3C
            Case "smallmoney" : Return &H7A
            Case "smalldatetime" : Return &H3A
        End Select
        If t.IsDate Then Return &H3D
        Return 0
    End Function

    Public Shared Sub TypeInfo(w As BinaryWriter, t As SqlType, Optional nullable As Boolean = True)
        If Not nullable AndAlso FixedType(t) <> 0 Then w.Write(CByte(FixedType(t))) : Return
        Select Case t.Name
            Case "int", "bigint", "smallint", "tinyint" : w.Write(CByte(&H26)) : w.Write(CByte(IntSize(t)))
            Case "bit" : w.Write(CByte(&H68)) : w.Write(CByte(1))
            Case "decimal"
                w.Write(CByte(&H6A)) : w.Write(CByte(17))
                Dim p = Math.Min(38, Math.Max(1, t.Prec))
                w.Write(CByte(p)) : w.Write(CByte(Math.Min(p, Math.Max(0, t.Scale))))
            Case "money", "smallmoney" : w.Write(CByte(&H6E)) : w.Write(CByte(If(t.Name = "money", 8, 4)))
            Case "float", "real" : w.Write(CByte(&H6D)) : w.Write(CByte(If(t.Name = "float", 8, 4)))
            Case "smalldatetime" : w.Write(CByte(&H6F)) : w.Write(CByte(4))
            Case "uniqueidentifier" : w.Write(CByte(&H24)) : w.Write(CByte(16))
            Case Else
                If t.IsDate Then
                    w.Write(CByte(&H6F)) : w.Write(CByte(8))
                ElseIf t.IsBinary Then
                    w.Write(CByte(&HA5)) : w.Write(CUShort(If(Big(t), &HFFFF, Math.Max(1, t.Len))))
                Else
                    w.Write(CByte(&HE7)) : w.Write(CUShort(If(Big(t), &HFFFF, Math.Max(1, t.Len) * 2))) : w.Write(Collation)
                End If
        End Select
    End Sub

    Public Shared Sub Value(w As BinaryWriter, t As SqlType, v As Object, Optional nullable As Boolean = True)
        If Not nullable AndAlso FixedType(t) <> 0 Then
            Dim ms As New MemoryStream
            Value(New BinaryWriter(ms), t, v)
            w.Write(ms.ToArray(), 1, CInt(ms.Length) - 1)
            Return
        End If
        Dim isVar = t.IsBinary OrElse (t.IsString OrElse Not (t.IsNum OrElse t.IsDate OrElse t.Name = "uniqueidentifier"))
        If v Is Nothing OrElse TypeOf v Is DBNull Then
            If Not isVar Then
                w.Write(CByte(0))
            ElseIf Big(t) Then
                w.Write(&HFFFFFFFFFFFFFFFFUL)
            Else
                w.Write(&HFFFFUS)
            End If
            Return
        End If
        Select Case t.Name
            Case "int", "bigint", "smallint", "tinyint"
                Dim l = Conv.ToLng(v, t)
                Dim n = IntSize(t)
                If (n = 4 AndAlso (l > Integer.MaxValue OrElse l < Integer.MinValue)) OrElse (n = 2 AndAlso (l > Short.MaxValue OrElse l < Short.MinValue)) OrElse
                   (n = 1 AndAlso (l > 255 OrElse l < 0)) Then
                    Throw New TsqlError(8115, "Arithmetic overflow error converting expression to data type " & t.Name & ".")
                End If
                w.Write(CByte(n))
                w.Write(BitConverter.GetBytes(l), 0, n)
            Case "bit" : w.Write(CByte(1)) : w.Write(CByte(If(Conv.ToDbl(v, t) <> 0, 1, 0)))
            Case "decimal"
                Dim p = Math.Min(38, Math.Max(1, t.Prec)), sc = Math.Min(p, Math.Max(0, t.Scale))
                Dim d = If(TypeOf v Is Decimal, CDec(v), CDec(Conv.ToDbl(v, t)))
                d = Math.Round(d, Math.Min(sc, 28), MidpointRounding.AwayFromZero)
                Dim u = Decimal.Truncate(Math.Abs(d) * CDec(Math.Pow(10, sc)))
                Dim bits = Decimal.GetBits(u)
                w.Write(CByte(17)) : w.Write(CByte(If(d < 0, 0, 1)))
                w.Write(bits(0)) : w.Write(bits(1)) : w.Write(bits(2)) : w.Write(0)
            Case "money"
                Dim m = CLng(Math.Round(CDec(Conv.ToDbl(v, t)) * 10000D))
                w.Write(CByte(8)) : w.Write(CInt(m >> 32)) : w.Write(CUInt(m And &HFFFFFFFFL))
            Case "smallmoney"
                w.Write(CByte(4)) : w.Write(CInt(Math.Round(CDec(Conv.ToDbl(v, t)) * 10000D)))
            Case "float" : w.Write(CByte(8)) : w.Write(Conv.ToDbl(v, t))
            Case "real" : w.Write(CByte(4)) : w.Write(CSng(Conv.ToDbl(v, t)))
            Case "uniqueidentifier"
                w.Write(CByte(16)) : w.Write(If(TypeOf v Is Byte(), CType(v, Byte()), New Guid(Conv.ToStr(v)).ToByteArray()))
            Case "smalldatetime"
                Dim d = DateUtil.ToDate(v)
                w.Write(CByte(4)) : w.Write(CUShort((d.Date - DateUtil.Base).Days)) : w.Write(CUShort(Math.Round((d - d.Date).TotalMinutes)))
            Case Else
                If t.IsDate Then
                    Dim d = DateUtil.Round(DateUtil.ToDate(v))
                    Dim ticks = CLng(Math.Floor((d - d.Date).TotalMilliseconds * 0.3 + 0.5))
                    w.Write(CByte(8)) : w.Write((d.Date - DateUtil.Base).Days) : w.Write(CUInt(Math.Min(ticks, 25919999)))
                    Return
                End If
                Dim bytes = If(t.IsBinary, CType(t.Coerce(v), Byte()), Encoding.Unicode.GetBytes(Conv.ToStr(v)))
                If Big(t) Then
                    w.Write(CULng(bytes.Length))
                    If bytes.Length > 0 Then w.Write(CUInt(bytes.Length)) : w.Write(bytes)
                    w.Write(0UI)
                Else
                    If bytes.Length > 8000 Then ReDim Preserve bytes(7999)
                    w.Write(CUShort(bytes.Length)) : w.Write(bytes)
                End If
        End Select
    End Sub

    ' Sends the stream as type-4 packets of at most packetSize bytes.
    Public Sub Flush(s As Stream, packetSize As Integer, spid As Integer)
        Dim data = Buf.ToArray()
        If TdsConnection.Trace Then Console.WriteLine("  -> " & BitConverter.ToString(data, 0, Math.Min(600, data.Length)))
        Dim chunk = packetSize - 8
        Dim pos = 0, id = 1
        Do
            Dim n = Math.Min(chunk, data.Length - pos)
            Dim last = (pos + n >= data.Length)
            Dim h = New Byte() {4, CByte(If(last, 1, 0)), CByte((n + 8) >> 8), CByte((n + 8) And 255), CByte(spid >> 8), CByte(spid And 255), CByte(id And 255), 0}
            s.Write(h, 0, 8)
            s.Write(data, pos, n)
            pos += n : id += 1
            If last Then Exit Do
        Loop
        s.Flush()
        Reset()
    End Sub
End Class

' One client connection.
Public Class TdsConnection
    Private ReadOnly Client As TcpClient
    Private ReadOnly Ns As NetworkStream
    Private S As Session
    Private PacketSize As Integer = 4096
    Public Shared Trace As Boolean = Environment.GetEnvironmentVariable("SQLSERVER_TRACE") = "1"

    Public Sub New(client As TcpClient)
        Me.Client = client
        Ns = client.GetStream()
    End Sub

    Private Function ReadExact(n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Dim got = 0
        While got < n
            Dim k = Ns.Read(b, got, n - got)
            If k <= 0 Then Return Nothing
            got += k
        End While
        Return b
    End Function

    ' One message (all its packets); Nothing when the client has gone.
    Private Function ReadMessage(ByRef type As Byte, ByRef status As Byte) As Byte()
        Dim data As New MemoryStream
        Dim first = True
        Do
            Dim h = ReadExact(8)
            If h Is Nothing Then Return Nothing
            Dim len = (CInt(h(2)) << 8) Or h(3)
            Dim body = If(len > 8, ReadExact(len - 8), New Byte() {})
            If body Is Nothing Then Return Nothing
            If first Then type = h(0) : status = h(1) : first = False
            data.Write(body, 0, body.Length)
            If (h(1) And 1) <> 0 Then Exit Do
        Loop
        Return data.ToArray()
    End Function

    Public Sub Run()
        Try
            Dim type As Byte, status As Byte
            While True
                Dim p = ReadMessage(type, status)
                If p Is Nothing Then Exit While
                Dim o = If(S IsNot Nothing, S.Out, New TdsOut)
                Select Case type
                    Case &H12 : Prelogin(o)
                    Case &H10 : Login(p, o)
                    Case &H6
                        o.WriteDone(&HFD, TdsOut.DONE_ATTN, 0, 0)
                    Case &H1, &H3, &HE
                        If S Is Nothing Then Exit While
                        SyncLock Engine.Lock
                            Current = S : PendingError = Nothing
                            If (status And &H18) <> 0 Then
                                S.NoCount = False : S.FmtOnly = False : S.Browse = False
                                If S.TranCount > 0 Then S.TranCount = 0 : S.Db.Rollback(S.Id)
                            End If
                            Try
                                Select Case type
                                    Case &H1 : Batch(p)
                                    Case &H3 : Rpc(p)
                                    Case &HE : TransactionRequest(p)
                                End Select
                            Catch ex As Exception
                                Console.WriteLine("session " & S.Id & ": " & ex.ToString())
                                S.Out.Message(True, 50000, 1, 16, "Internal error of the SQL Server stand-in: " & ex.Message, "", 1)
                                S.Out.FinalDone(type = &H3)
                            End Try
                            Current = Nothing
                        End SyncLock
                    Case Else
                        Exit While
                End Select
                o.Flush(Ns, If(type = &H10 OrElse type = &H12, 4096, PacketSize), If(S Is Nothing, 0, S.Id))
            End While
        Catch ex As IOException
        Catch ex As ObjectDisposedException
        Catch ex As Exception
            Console.WriteLine("connection: " & ex.ToString())
        Finally
            If S IsNot Nothing AndAlso S.TranCount > 0 Then
                SyncLock Engine.Lock
                    S.TranCount = 0 : S.Db.Rollback(S.Id)
                End SyncLock
            End If
            Client.Close()
        End Try
    End Sub

    Private Sub Prelogin(o As TdsOut)
        ' VERSION, ENCRYPTION (2 = not supported), INSTOPT, THREADID, MARS, terminator
        Dim opts = {New Byte() {0}, New Byte() {1}, New Byte() {2}, New Byte() {3}, New Byte() {4}}
        ' The MARS option is always answered with 0 (off), even when the client asks for it, so
        ' each connection carries one request at a time; SQL Server can grant multiple active
        ' result sets.
        Dim data = {New Byte() {11, 0, &HB, &HB8, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {}, New Byte() {0}}
        Dim ms As New MemoryStream
        Dim offset = opts.Length * 5 + 1
        For i = 0 To opts.Length - 1
            ms.WriteByte(opts(i)(0))
            ms.WriteByte(CByte(offset >> 8)) : ms.WriteByte(CByte(offset And 255))
            ms.WriteByte(0) : ms.WriteByte(CByte(data(i).Length))
            offset += data(i).Length
        Next
        ms.WriteByte(&HFF)
        For Each d In data : ms.Write(d, 0, d.Length) : Next
        o.Buf.Write(ms.ToArray(), 0, CInt(ms.Length))
    End Sub

    ' An ATTENTION waiting while a request runs (nothing else comes from a client then).
    Private Function Interrupted() As Boolean
        Return Ns.DataAvailable
    End Function

    Private Shared Function LoginString(p As Byte(), at As Integer) As String
        Dim ib = BitConverter.ToUInt16(p, at), cch = BitConverter.ToUInt16(p, at + 2)
        If cch = 0 OrElse ib + cch * 2 > p.Length Then Return ""
        Return Encoding.Unicode.GetString(p, ib, cch * 2)
    End Function

    Private Sub Login(p As Byte(), o As TdsOut)
        ' Login reads only the requested packet size and the database name from the LOGIN7 record.
        ' The user name and password are never checked, so any login succeeds in this stub. SQL
        ' Server, by contrast, authenticates the login and rejects bad credentials with error
        ' 18456.
        Dim requested = BitConverter.ToInt32(p, 8)
        Dim dbName = LoginString(p, 68)
        If dbName = "" Then dbName = "master"
        SyncLock Engine.Lock
            Try
                S = New Session(GetDb(dbName)) With {.Out = o, .Interrupted = AddressOf Interrupted}
            Catch ex As Exception
                Console.WriteLine("login to " & dbName & ": " & ex.ToString())
                o.Message(True, 4060, 1, 11, "Cannot open database """ & dbName & """ requested by the login. The login failed.", "", 1)
                o.FinalDone(False)
                Return
            End Try
        End SyncLock
        PacketSize = If(requested >= 512 AndAlso requested <= 32767, requested, 4096)
        o.EnvString(1, S.Db.Name, "master")
        o.Message(False, 5701, 2, 0, "Changed database context to '" & S.Db.Name & "'.", "", 1)
        o.EnvCollation()
        o.LoginAck()
        o.EnvString(4, PacketSize.ToString(), "4096")
        o.FinalDone(False)
    End Sub

    Private Shared Function SkipHeaders(p As Byte()) As Integer
        If p.Length < 4 Then Return 0
        Dim total = BitConverter.ToInt32(p, 0)
        Return If(total >= 4 AndAlso total <= p.Length, total, 0)
    End Function

    Private Sub Batch(p As Byte())
        Dim at = SkipHeaders(p)
        Dim sql = Encoding.Unicode.GetString(p, at, p.Length - at)
        If Trace Then Console.WriteLine("[" & S.Id & "] batch: " & sql)
        S.R.RunBatch(sql, New Frame)
        S.Out.FinalDone(False)
    End Sub

    Private Sub TransactionRequest(p As Byte())
        Dim at = SkipHeaders(p)
        ' Only transaction manager requests 5, 7 and 8 do anything here. Any other request, such
        ' as a savepoint (9), gets a plain DONE and has no effect. The isolation level and
        ' transaction name carried in a begin request are never read, unlike SQL Server, which
        ' applies them.
        Dim req = BitConverter.ToUInt16(p, at)
        Try
            Select Case req
                Case 5 : S.BeginTran()
                Case 7 : S.CommitTran()
                Case 8 : S.RollbackTran()
            End Select
        Catch ex As TsqlError
            S.Out.Message(True, ex.Number, ex.State, ex.Severity, ex.Message, "", 1)
        End Try
        S.Out.FinalDone(False)
    End Sub

    Private Shared ReadOnly ProcIds As New Dictionary(Of Integer, String) From {{10, "sp_executesql"}, {11, "sp_prepare"}, {12, "sp_execute"}, {13, "sp_prepexec"}}

    Private Sub Rpc(p As Byte())
        Dim at = SkipHeaders(p)
        While at < p.Length
            Dim nameLen = BitConverter.ToUInt16(p, at) : at += 2
            Dim name As String
            If nameLen = &HFFFF Then
                Dim id = BitConverter.ToUInt16(p, at) : at += 2
                If Not ProcIds.TryGetValue(id, name) Then name = "proc#" & id
            Else
                name = Encoding.Unicode.GetString(p, at, nameLen * 2) : at += nameLen * 2
            End If
            at += 2   ' option flags
            Dim args As New List(Of ExecArg)
            Dim failed As TsqlError = Nothing
            While at < p.Length AndAlso p(at) <> &H80 AndAlso p(at) <> &HFF AndAlso p(at) <> &HFE
                Dim nl = p(at) : at += 1
                Dim pname = Encoding.Unicode.GetString(p, at, nl * 2) : at += nl * 2
                Dim st = p(at) : at += 1
                Dim t As SqlType = Nothing
                Dim v As Object = Nothing
                Try
                    v = ReadValue(p, at, t)
                Catch ex As TsqlError
                    failed = ex
                    Exit While
                End Try
                args.Add(New ExecArg With {.Name = If(pname = "", Nothing, pname), .OutName = pname, .Value = v, .Type = t, .ClientType = t,
                                           .IsOutput = (st And 1) <> 0, .IsDefault = (st And 2) <> 0})
            End While
            If failed IsNot Nothing Then
                S.Out.Message(True, failed.Number, 1, 16, failed.Message, "", 1)
                S.Out.FinalDone(True)
                Return
            End If
            If Trace Then Console.WriteLine("[" & S.Id & "] rpc: " & name & " " & String.Join(", ", args.Select(Function(x) x.OutName & "=" & Conv.ToStr(x.Value))))
            Dim proc = Parser.Lex(name).Where(Function(x) x.Kind = TK.Ident OrElse x.Kind = TK.QIdent).Select(Function(x) x.Text).LastOrDefault()
            S.R.Rpc(If(proc, name), args)
            If at < p.Length Then
                at += 1
                S.Out.WriteDone(&HFE, TdsOut.DONE_MORE Or If(S.Out.AnyError, TdsOut.DONE_ERROR, 0), 0, 0)
            Else
                S.Out.FinalDone(True)
            End If
        End While
    End Sub

    ' ---------------------------------------------------------------- parameter values (TYPE_INFO + value)
    Private Shared Function ReadInt(p As Byte(), at As Integer, n As Integer) As Long
        Select Case n
            Case 1 : Return p(at)
            Case 2 : Return BitConverter.ToInt16(p, at)
            Case 4 : Return BitConverter.ToInt32(p, at)
        End Select
        Return BitConverter.ToInt64(p, at)
    End Function

    Private Shared Function ReadDateTime(p As Byte(), at As Integer, n As Integer) As String
        If n = 4 Then Return DateUtil.ToIso(DateUtil.Base.AddDays(BitConverter.ToUInt16(p, at)).AddMinutes(BitConverter.ToUInt16(p, at + 2)))
        Dim days = BitConverter.ToInt32(p, at), ticks = BitConverter.ToUInt32(p, at + 4)
        Return DateUtil.ToIso(DateUtil.Base.AddDays(days).AddMilliseconds(Math.Floor(ticks / 0.3 + 0.5)))
    End Function

    Private Shared Function ReadMoney(p As Byte(), at As Integer, n As Integer) As Double
        If n = 4 Then Return BitConverter.ToInt32(p, at) / 10000.0
        Dim v = (CLng(BitConverter.ToInt32(p, at)) << 32) Or CLng(BitConverter.ToUInt32(p, at + 4))
        Return CDbl(CDec(v) / 10000D)
    End Function

    Private Shared Function ReadPlp(p As Byte(), ByRef at As Integer) As Byte()
        Dim total = BitConverter.ToUInt64(p, at) : at += 8
        If total = &HFFFFFFFFFFFFFFFFUL Then Return Nothing
        Dim ms As New MemoryStream
        Do
            Dim n = CInt(BitConverter.ToUInt32(p, at)) : at += 4
            If n = 0 Then Exit Do
            ms.Write(p, at, n) : at += n
        Loop
        Return ms.ToArray()
    End Function

    Private Shared Function TimeOf(p As Byte(), at As Integer, scale As Integer, n As Integer) As TimeSpan
        Dim v As Long = 0
        For i = n - 1 To 0 Step -1 : v = (v << 8) Or p(at + i) : Next
        Return TimeSpan.FromTicks(CLng(v * Math.Pow(10, 7 - scale)))
    End Function

    Private Shared Function DateOf(p As Byte(), at As Integer) As DateTime
        Return New DateTime(1, 1, 1).AddDays(p(at) Or (CInt(p(at + 1)) << 8) Or (CInt(p(at + 2)) << 16))
    End Function

    Private Shared Function Text(tt As Byte, b As Byte()) As String
        If b Is Nothing Then Return Nothing
        If tt = &HE7 OrElse tt = &HEF OrElse tt = &H63 OrElse tt = &HF1 Then Return Encoding.Unicode.GetString(b)
        Return Encoding.GetEncoding(28591).GetString(b)
    End Function

    Public Shared Function ReadValue(p As Byte(), ByRef at As Integer, ByRef t As SqlType) As Object
        Dim tt = p(at) : at += 1
        Select Case tt
            Case &H1F : t = New SqlType("int") : Return Nothing
            Case &H30, &H34, &H38, &H7F, &H32
                Dim n = If(tt = &H30 OrElse tt = &H32, 1, If(tt = &H34, 2, If(tt = &H38, 4, 8)))
                t = New SqlType(If(tt = &H32, "bit", If(n = 1, "tinyint", If(n = 2, "smallint", If(n = 4, "int", "bigint")))))
                Dim v = ReadInt(p, at, n) : at += n : Return v
            Case &H3B, &H3E
                t = New SqlType("float")
                Dim v = If(tt = &H3B, CDbl(BitConverter.ToSingle(p, at)), BitConverter.ToDouble(p, at)) : at += If(tt = &H3B, 4, 8) : Return v
            Case &H3C, &H7A
                t = New SqlType(If(tt = &H3C, "money", "smallmoney"))
                Dim n = If(tt = &H3C, 8, 4)
                Dim v = ReadMoney(p, at, n) : at += n : Return v
            Case &H3D, &H3A
                t = New SqlType(If(tt = &H3D, "datetime", "smalldatetime"))
                Dim n = If(tt = &H3D, 8, 4)
                Dim v = ReadDateTime(p, at, n) : at += n : Return v
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24
                Dim max = p(at) : at += 1
                Dim n = p(at) : at += 1
                Select Case tt
                    Case &H26 : t = New SqlType(If(max = 1, "tinyint", If(max = 2, "smallint", If(max = 4, "int", "bigint"))))
                    Case &H68 : t = New SqlType("bit")
                    Case &H6D : t = New SqlType(If(max = 4, "real", "float"))
                    Case &H6E : t = New SqlType(If(max = 4, "smallmoney", "money"))
                    Case &H6F : t = New SqlType(If(max = 4, "smalldatetime", "datetime"))
                    Case &H24 : t = New SqlType("uniqueidentifier")
                End Select
                If n = 0 Then Return Nothing
                Dim v As Object
                Select Case tt
                    Case &H26, &H68 : v = ReadInt(p, at, n)
                    Case &H6D : v = If(n = 4, CDbl(BitConverter.ToSingle(p, at)), BitConverter.ToDouble(p, at))
                    Case &H6E : v = ReadMoney(p, at, n)
                    Case &H6F : v = ReadDateTime(p, at, n)
                    Case Else
                        Dim g(15) As Byte : Array.Copy(p, at, g, 0, 16) : v = New Guid(g).ToString().ToUpperInvariant()
                End Select
                at += n
                Return v
            Case &H6A, &H6C
                at += 1
                Dim prec = p(at), scale = p(at + 1) : at += 2
                t = New SqlType("decimal", 0, prec, scale)
                Dim n = p(at) : at += 1
                If n = 0 Then Return Nothing
                Dim neg = (p(at) = 0)
                Dim mag(15) As Byte
                Array.Copy(p, at + 1, mag, 0, Math.Min(16, n - 1))
                at += n
                ' The decimal scale is capped at 28 to fit System.Decimal, so a parameter with a
                ' larger scale loses digits in this stub, while SQL Server allows scales up to 38.
                Dim d = New Decimal(BitConverter.ToInt32(mag, 0), BitConverter.ToInt32(mag, 4), BitConverter.ToInt32(mag, 8), neg, CByte(Math.Min(28, CInt(scale))))
                ' Decimal and numeric parameters are passed on as Double, so digits beyond double
                ' precision are lost here. SQL Server keeps such a parameter exact to its declared
                ' precision and scale.
                Return CDbl(d)
            Case &H28
                t = New SqlType("date")
                Dim n = p(at) : at += 1
                If n = 0 Then Return Nothing
                Dim v = DateUtil.ToIso(DateOf(p, at)) : at += n : Return v
            Case &H29, &H2A, &H2B
                Dim scale = p(at) : at += 1
                t = New SqlType(If(tt = &H29, "time", "datetime2"))
                Dim n = p(at) : at += 1
                If n = 0 Then Return Nothing
                Dim tl = If(scale <= 2, 3, If(scale <= 4, 4, 5))
                Dim ts = TimeOf(p, at, scale, tl)
                Dim d = If(tt = &H29, DateUtil.Base, DateOf(p, at + tl))
                at += n
                Return DateUtil.ToIso(d.Add(ts))
            Case &HE7, &HEF, &HA7, &HAF, &HA5, &HAD
                Dim max = BitConverter.ToUInt16(p, at) : at += 2
                Dim isChar = tt <> &HA5 AndAlso tt <> &HAD
                If isChar Then at += 5
                Dim bytes As Byte()
                If max = &HFFFF Then
                    bytes = ReadPlp(p, at)
                Else
                    Dim n = BitConverter.ToUInt16(p, at) : at += 2
                    If n = &HFFFF Then
                        bytes = Nothing
                    Else
                        bytes = New Byte(n - 1) {} : Array.Copy(p, at, bytes, 0, n) : at += n
                    End If
                End If
                Dim unicode = (tt = &HE7 OrElse tt = &HEF)
                Dim len = If(max = &HFFFF, -1, If(unicode, max \ 2, CInt(max)))
                If Not isChar Then t = New SqlType("varbinary", len) : Return bytes
                t = New SqlType("nvarchar", len)
                Return Text(tt, bytes)
            Case &H63, &H23, &H22
                at += 4
                If tt <> &H22 Then at += 5
                Dim n = BitConverter.ToInt32(p, at) : at += 4
                Dim bytes As Byte() = Nothing
                If n >= 0 Then bytes = New Byte(n - 1) {} : Array.Copy(p, at, bytes, 0, n) : at += n
                If tt = &H22 Then t = New SqlType("varbinary", -1) : Return bytes
                t = New SqlType("nvarchar", -1)
                Return Text(tt, bytes)
            Case &HF1
                at += 1
                ' An xml parameter is taken as nvarchar(max) text, and its content is neither
                ' parsed nor checked. SQL Server types it as xml and rejects malformed documents.
                t = New SqlType("nvarchar", -1)
                Return Text(tt, ReadPlp(p, at))
        End Select
        ' Any other parameter type, for example sql_variant or a table-valued parameter, ends the
        ' RPC with error 8016 in this stub, although SQL Server accepts both.
        Throw New TsqlError(8016, "The incoming tabular data stream (TDS) remote procedure call (RPC) protocol stream is incorrect. Type 0x" & tt.ToString("X2") & " is not supported here.")
    End Function
End Class
