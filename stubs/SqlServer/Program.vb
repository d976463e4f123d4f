' Stand-in for Microsoft SQL Server (TDS endpoint on SQLite): entry point, listener and catalog files.

Module Program
    Function Main(args As String()) As Integer
        Conv.Init()
        Dim port = If(args.Length > 0, CInt(args(0)), 1433)
        Dim data = Path.GetFullPath(If(args.Length > 1, args(1), "data"))
        Dim scripts = Path.GetFullPath(If(args.Length > 2, args(2), "scripts"))
        Directory.CreateDirectory(data)
        ' Optional 4th argument: the id of a process (a test run) whose end also ends the stand-in.
        If args.Length > 3 Then
            Dim padre = Process.GetProcessById(CInt(args(3)))
            Call New Threading.Thread(Sub()
                                          padre.WaitForExit()
                                          Environment.Exit(0)
                                      End Sub) With {.IsBackground = True}.Start()
        End If
        Dim cats As New Catalogs With {.DataDir = data, .ScriptDir = scripts}
        ' Binds to the loopback address only, so only local clients can connect. SQL Server can
        ' also accept remote TCP clients.
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, port)
        l.Start(200)
        Console.WriteLine("listening on 127.0.0.1:" & CType(l.LocalEndpoint, Net.IPEndPoint).Port)
        Console.Out.Flush()
        Do
            Dim s = l.AcceptSocket()
            s.NoDelay = True
            Dim t As New Threading.Thread(Sub() Call New TdsSession(s, cats).Run()) With {.IsBackground = True}
            t.Start()
        Loop
    End Function
End Module

''' <summary>One SQLite file per catalog; a missing catalog is created from the schema script named by its prefix.</summary>
Public Class Catalogs
    Public DataDir As String, ScriptDir As String
    Private ReadOnly Gate As New Object()

    Private Function FindFile(dir As String, name As String) As String
        If Not Directory.Exists(dir) Then Return Nothing
        Return Directory.GetFiles(dir).FirstOrDefault(Function(f) Path.GetFileName(f).Equals(name, StringComparison.OrdinalIgnoreCase))
    End Function

    Function Open(name As String, eng As Engine) As SqliteConnection
        If name = "" OrElse name.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 OrElse name.StartsWith(".") Then
            Throw New SqlError(911, "Database '" & name & "' does not exist. Make sure that the name is entered correctly.")
        End If
        Dim file As String
        SyncLock Gate
            file = FindFile(DataDir, name & ".db")
            If file Is Nothing Then
                file = Path.Combine(DataDir, name & ".db")
                Create(name, file)
            End If
        End SyncLock
        Return Connect(file, eng)
    End Function

    Shared Function Connect(file As String, eng As Engine) As SqliteConnection
        Dim c As New SqliteConnection("Data Source=" & file & ";Pooling=False;Default Timeout=60")
        c.Open()
        Conv.Register(c, eng)
        Using cmd = c.CreateCommand()
            cmd.CommandText = "PRAGMA busy_timeout = 60000; " & If(file.EndsWith(".tmp"), "PRAGMA synchronous = OFF; ", "PRAGMA journal_mode = WAL; ") &
                              "CREATE TABLE IF NOT EXISTS __tds_procs (name TEXT COLLATE NOCASE PRIMARY KEY, def TEXT); " &
                              "CREATE TABLE IF NOT EXISTS __tds_views (view TEXT COLLATE NOCASE, ord INT, name TEXT, type TEXT)"
            cmd.ExecuteNonQuery()
        End Using
        Return c
    End Function

    Private Sub Create(name As String, file As String)
        Dim tmp = file & ".tmp"
        For Each f In {tmp, tmp & "-journal"}
            If IO.File.Exists(f) Then IO.File.Delete(f)
        Next
        Dim eng As New Engine(Me)
        Dim c = Connect(tmp, eng)
        eng.Attach(c, name)
        Try   ' built under a temporary name, so a half-made catalog is never opened
            Dim prefix = name.Split("_"c)(0)
            Dim script = FindFile(ScriptDir, prefix & ".sql")
            If script IsNot Nothing Then
                Console.Error.WriteLine("creating catalog " & name & " from " & script)
                eng.RunScript(IO.File.ReadAllText(script))
            End If
        Finally
            eng.Close()
        End Try
        IO.File.Move(tmp, file)
    End Sub
End Class
