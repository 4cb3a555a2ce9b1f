' A stand-in for SQL Server: a small TDS server on 127.0.0.1 keeping its data in an SQLite file.
' A new data file gets the schema script (T-SQL, batches separated by GO lines).
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text.RegularExpressions
Imports System.Threading

Module Program
    ''' <summary>
    ''' SqlServer.exe --db FILE [--schema SCRIPT.sql] [--port 14330] [--trace on]
    ''' (--trace on writes each received batch to stderr)
    ''' </summary>
    Function Main(args As String()) As Integer
        Dim options As New Dictionary(Of String, String) From {{"--port", "14330"}}
        For i As Integer = 0 To args.Length - 2 Step 2
            options(args(i).ToLowerInvariant()) = args(i + 1)
        Next
        If Not options.ContainsKey("--db") Then
            Console.Error.WriteLine("usage: SqlServer.exe --db FILE [--schema SCRIPT.sql] [--port 14330] [--trace on]")
            Return 2
        End If
        TdsSession.Trace = options.ContainsKey("--trace")
        Dim databaseFile As String = Path.GetFullPath(options("--db"))
        If Not File.Exists(databaseFile) AndAlso options.ContainsKey("--schema") Then
            Try
                Using store As New SqliteStore(databaseFile, "master")
                    store.Exec("BEGIN")
                    For Each part In Regex.Split(File.ReadAllText(options("--schema")), "^\s*GO\s*$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
                        store.ExecuteBatch(part)
                    Next
                    store.Exec("COMMIT")
                End Using
            Catch ex As Exception
                Console.Error.WriteLine("schema: " & ex.Message)
                File.Delete(databaseFile)
                Return 1
            End Try
        End If
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(options("--port")))
        listener.Start()
        Console.WriteLine("SqlServer stand-in listening on 127.0.0.1:" & options("--port") & " (" & databaseFile & ")")
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            client.NoDelay = True
            Dim session As New TdsSession(client, databaseFile)
            Dim thread As New Thread(AddressOf session.Run) With {.IsBackground = True}
            thread.Start()
        Loop
    End Function
End Module
