' SqlServerStandIn: a stand-in for SQL Server, for running and testing GalnoTix where no SQL
' Server exists. It speaks TDS 7.4 (as Mono's System.Data.SqlClient does) over loopback, without
' TLS, and hands the statements to SQLite after translating the T-SQL the program uses (TSql.vb).
'
' Usage: dotnet SqlServerStandIn.dll <port> <database file> <schema.sql>
'   <port>           TCP port to listen on, at 127.0.0.1 only.
'   <database file>  SQLite file holding the data. If it does not exist, it is made by running
'                    <schema.sql>; an existing file is used as it is.
'   <schema.sql>     T-SQL schema script; statements end with ';' or a GO line.
' Prints "listening on 127.0.0.1:<port>" once it accepts connections; runs until killed.
' Clients connect with e.g. "Data Source=127.0.0.1,<port>;Initial Catalog=GalnoTix;
' User ID=galnotix;Password=galnotix;" - any user name and password are accepted.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports Microsoft.Data.Sqlite

Module Program
    Function Main(args As String()) As Integer
        If args.Length <> 3 Then
            Console.Error.WriteLine("usage: SqlServerStandIn <port> <database file> <schema.sql>")
            Return 2
        End If
        Dim port = Integer.Parse(args(0))
        Dim dbFile = Path.GetFullPath(args(1))
        Dim connectionString = New SqliteConnectionStringBuilder With {.DataSource = dbFile, .Pooling = False}.ToString()
        If Not File.Exists(dbFile) Then CreateDatabase(connectionString, dbFile, File.ReadAllText(args(2)))

        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine($"listening on 127.0.0.1:{port}")
        Do
            Dim client = listener.AcceptTcpClient()
            Dim worker As New Thread(Sub() Serve(client, connectionString)) With {.IsBackground = True}
            worker.Start()
        Loop
    End Function

    ' One thread per client connection, each with its own SQLite connection.
    Private Sub Serve(client As TcpClient, connectionString As String)
        Try
            Using client
                Using db As New SqliteConnection(connectionString)
                    db.Open()
                    client.NoDelay = True
                    Call New TdsSession(client.GetStream(), db).Run()
                End Using
            End Using
        Catch ex As IOException
            ' The client went away.
        Catch ex As Exception
            Console.Error.WriteLine($"connection ended: {ex}")
        End Try
    End Sub

    ' Runs the schema script, statement by statement; a failed script leaves no file behind.
    Private Sub CreateDatabase(connectionString As String, dbFile As String, script As String)
        Try
            Using db As New SqliteConnection(connectionString)
                db.Open()
                For Each statement In TSql.Split(script)
                    Using cmd = db.CreateCommand()
                        cmd.CommandText = TSql.Translate(statement)
                        cmd.ExecuteNonQuery()
                    End Using
                Next
            End Using
        Catch
            File.Delete(dbFile)
            Throw
        End Try
    End Sub
End Module
