' Stand-in for Microsoft SQL Server, for running the project here: a TDS server on 127.0.0.1 that keeps
' each database in a SQLite file and creates a missing one from the .sql files of db/.
'   mono SqlServer.exe [--port 1433] [--data <folder>] [--db <db/ folder>] [--backup <folder>]
' The same settings can be given as appSettings (Port, Data, Db, Backup) in SqlServer.exe.config.
' xp_instance_regread answers BackupDirectory with the backup folder (default <data>/backup).
' SQLSERVER_TRACE=1 in the environment prints every batch and RPC received and the start of each reply.

Module Program
    Function Main(args As String()) As Integer
        Dim cfg = System.Configuration.ConfigurationManager.AppSettings
        Dim exeDir = AppDomain.CurrentDomain.BaseDirectory
        Dim port = CInt(If(cfg("Port"), "1433"))
        Dim data = If(cfg("Data"), Path.Combine(exeDir, "data"))
        Dim db = If(cfg("Db"), Path.Combine(exeDir, "..", "..", "db"))
        Dim backup = cfg("Backup")
        For i = 0 To args.Length - 2 Step 2
            Select Case args(i)
                Case "--port" : port = CInt(args(i + 1))
                Case "--data" : data = args(i + 1)
                Case "--db" : db = args(i + 1)
                Case "--backup" : backup = args(i + 1)
                Case Else
                    Console.Error.WriteLine("unknown option " & args(i))
                    Return 2
            End Select
        Next
        DataDir = Path.GetFullPath(data)
        DbDir = Path.GetFullPath(db)
        BackupDir = Path.GetFullPath(If(backup, Path.Combine(DataDir, "backup")))
        Directory.CreateDirectory(DataDir)
        Directory.CreateDirectory(BackupDir)
        SqliteFunction.RegisterFunction(GetType(TsqlFunction))
        SqliteFunction.RegisterFunction(GetType(NoCaseCollation))
        SqliteFunction.RegisterFunction(GetType(LikeFunction))
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("SQL Server stand-in on 127.0.0.1:" & port & ", data in " & DataDir & ", schema from " & DbDir)
        Do
            Dim client = listener.AcceptTcpClient()
            client.NoDelay = True
            Dim conn As New TdsConnection(client)
            Dim t As New Thread(AddressOf conn.Run) With {.IsBackground = True}
            t.Start()
        Loop
    End Function
End Module
