' SQL Server stand-in for tests and development, not the real server.
' Usage: SqlServer <port> <databaseFile>

Module Program
    Sub Main(args As String())
        If args.Length < 2 Then
            Console.Error.WriteLine("usage: SqlServer <port> <databaseFile>")
            Environment.Exit(2)
        End If
        Dim srv As New Server(Integer.Parse(args(0)), args(1))
        srv.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1," & srv.Port & " with database " & Path.GetFullPath(args(1)))
        Thread.Sleep(Timeout.Infinite)
    End Sub
End Module
