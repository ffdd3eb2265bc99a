' Stand-in for sqlcmd (the SQL Server command-line tool), for running the project here: runs the batches of
' a script file (split on lines holding only GO) through SqlConnection, as the update-script job starts it:
'   sqlcmd [-b] -S server -U login -P password -a packetsize -d database -i file
' It prints messages and result sets, and with -b stops at the first error with exit code 1
' (without -b it runs on and still returns 1 when a batch failed, so a failed script is not taken as done).

Module SqlCmdMain
    Function Main(args As String()) As Integer
        Dim opts As New Dictionary(Of String, String)
        Dim stopOnError = False
        Dim i = 0
        While i < args.Length
            Dim a = args(i)
            If a = "-b" Then
                stopOnError = True
            ElseIf a = "-n" OrElse a = "-E" Then
            ElseIf a.StartsWith("-") AndAlso a.Length = 2 AndAlso i + 1 < args.Length Then
                opts(a.Substring(1)) = args(i + 1) : i += 1
            ElseIf a.StartsWith("-") AndAlso a.Length > 2 Then
                opts(a.Substring(1, 1)) = a.Substring(2)
            Else
                Console.Error.WriteLine("sqlcmd: unknown argument " & a)
                Return 1
            End If
            i += 1
        End While
        If Not opts.ContainsKey("i") Then
            Console.Error.WriteLine("usage: sqlcmd [-b] -S server -U login -P password [-a packetsize] [-d database] -i file")
            Return 1
        End If
        Dim cs As New SqlConnectionStringBuilder With {.DataSource = If(opts.ContainsKey("S"), opts("S"), "127.0.0.1"), .Pooling = False}
        If opts.ContainsKey("U") Then cs.UserID = opts("U") : cs.Password = If(opts.ContainsKey("P"), opts("P"), "") Else cs.IntegratedSecurity = True
        If opts.ContainsKey("d") Then cs.InitialCatalog = opts("d")
        If opts.ContainsKey("a") Then cs.PacketSize = CInt(opts("a"))
        Dim file = opts("i")
        If Not IO.File.Exists(file) Then file = file.Replace("\"c, "/"c)
        Dim text As String
        Using r As New StreamReader(file, Encoding.Default, True)
            text = r.ReadToEnd()
        End Using
        Dim failed = False
        Try
            Using conn As New SqlConnection(cs.ConnectionString)
                AddHandler conn.InfoMessage, Sub(s, e)
                                                 For Each er As SqlError In e.Errors
                                                     Console.WriteLine(er.Message)
                                                 Next
                                             End Sub
                conn.Open()
                For Each batch In Batches(text)
                    Try
                        Run(conn, batch)
                    Catch ex As SqlException
                        For Each er As SqlError In ex.Errors
                            Console.WriteLine("Msg " & er.Number & ", Level " & er.Class & ", State " & er.State & ", Server " & er.Server &
                                              If(er.Procedure <> "", ", Procedure " & er.Procedure, "") & ", Line " & er.LineNumber)
                            Console.WriteLine(er.Message)
                        Next
                        failed = True
                        If stopOnError Then Return 1
                    End Try
                Next
            End Using
        Catch ex As Exception
            Console.WriteLine("Sqlcmd: Error: " & ex.Message)
            Return 1
        End Try
        Return If(failed, 1, 0)
    End Function

    Private Iterator Function Batches(text As String) As IEnumerable(Of String)
        Dim sb As New StringBuilder
        For Each line In text.Replace(vbCrLf, vbLf).Split(ChrW(10))
            ' A GO with a repeat count, such as GO 3, does not count as a separator here and stays
            ' in the batch text, while sqlcmd runs the batch that many times.
            If Regex.IsMatch(line, "^\s*GO\s*$", RegexOptions.IgnoreCase) Then
                If sb.ToString().Trim() <> "" Then Yield sb.ToString()
                sb.Clear()
            Else
                sb.Append(line).Append(vbLf)
            End If
        Next
        If sb.ToString().Trim() <> "" Then Yield sb.ToString()
    End Function

    Private Sub Run(conn As SqlConnection, batch As String)
        Using cmd As New SqlCommand(batch, conn) With {.CommandTimeout = 0}
            Using r = cmd.ExecuteReader()
                Do
                    If r.FieldCount > 0 Then
                        Dim names = Enumerable.Range(0, r.FieldCount).Select(Function(k) r.GetName(k)).ToArray()
                        ' Columns are joined by a single space, with no padding to the column
                        ' width as sqlcmd pads them.
                        Console.WriteLine(String.Join(" ", names))
                        Console.WriteLine(String.Join(" ", names.Select(Function(x) New String("-"c, Math.Max(1, x.Length)))))
                        Dim n = 0
                        While r.Read()
                            Console.WriteLine(String.Join(" ", Enumerable.Range(0, r.FieldCount).Select(Function(k) If(r.IsDBNull(k), "NULL", Convert.ToString(r.GetValue(k))))))
                            n += 1
                        End While
                        Console.WriteLine()
                        Console.WriteLine("(" & n & " rows affected)")
                    End If
                Loop While r.NextResult()
                If r.RecordsAffected >= 0 Then Console.WriteLine("(" & r.RecordsAffected & " rows affected)")
            End Using
        End Using
    End Sub
End Module
