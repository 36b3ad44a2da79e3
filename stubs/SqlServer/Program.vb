' SQL Server stand-in, written for the ZenneLin project: a console program that listens on
' 127.0.0.1 and answers Mono's System.Data.SqlClient over TDS, keeping each catalog in a SQLite file.
'   mono SqlServer.exe --port 1433 --data <folder> --schema <folder of .sql files> --login sa --password <pw> [--verbose]
Option Strict On
Option Infer On

Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports Mono.Data.Sqlite

Module Program
    Private listener As TcpListener

    Function Main(args As String()) As Integer
        Dim port = 1433
        Dim dataDir = "data"
        Dim schemaDir As String = Nothing
        Dim i = 0
        While i < args.Length
            Dim a = args(i)
            Dim nextArg = Function() As String
                              i += 1
                              If i >= args.Length Then Throw New ArgumentException("missing value for " & a)
                              Return args(i)
                          End Function
            Select Case a
                Case "--port" : port = Integer.Parse(nextArg())
                Case "--data" : dataDir = nextArg()
                Case "--schema" : schemaDir = nextArg()
                ' Only a single login name and password are set here, whereas the real server
                ' keeps any number of logins, each with its own password and rights.
                Case "--login" : TdsConnection.LoginName = nextArg()
                Case "--password" : TdsConnection.LoginPassword = nextArg()
                Case "--verbose"
                    TdsConnection.Verbose = True
                    Session.Verbose = True
                Case Else
                    Console.Error.WriteLine("usage: SqlServer.exe --port N --data DIR --schema DIR --login NAME --password PW [--verbose]")
                    Return 2
            End Select
            i += 1
        End While
        ' logs in UTF-8 whatever the locale's code page
        Console.SetError(New StreamWriter(Console.OpenStandardError(), New Text.UTF8Encoding(False)) With {.AutoFlush = True})
        Directory.CreateDirectory(dataDir)
        Catalogs.DataDir = Path.GetFullPath(dataDir)
        Catalogs.SchemaDir = If(schemaDir Is Nothing, Nothing, Path.GetFullPath(schemaDir))
        SqliteFunction.RegisterFunction(GetType(TsqlFnFunction))
        SqliteFunction.RegisterFunction(GetType(TsqlCiCollation))
        AddHandler Console.CancelKeyPress, Sub(s, e)
                                               e.Cancel = True
                                               Shutdown()
                                           End Sub
        StartSignalWatcher()
        ' Binds to the loopback address only, so no other machine can connect, unlike the real
        ' server, which can accept TCP clients on its network addresses.
        listener = New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("listening on 127.0.0.1:" & port)
        Console.Out.Flush()
        While True
            Dim client As TcpClient
            Try
                client = listener.AcceptTcpClient()
            Catch ex As Exception
                Exit While
            End Try
            Dim conn As New TdsConnection(client)
            Dim t As New Thread(AddressOf conn.Run) With {.IsBackground = True}
            t.Start()
        End While
        Return 0
    End Function

    Private Sub Shutdown()
        Try
            listener.Stop()
        Catch
        End Try
        Environment.Exit(0)
    End Sub

    ' SIGTERM ends the server cleanly (Mono.Posix signal handling).
    Private Sub StartSignalWatcher()
        Try
            Dim t As New Thread(Sub()
                                    Dim sigs = {New Mono.Unix.UnixSignal(Mono.Unix.Native.Signum.SIGTERM), New Mono.Unix.UnixSignal(Mono.Unix.Native.Signum.SIGINT)}
                                    Mono.Unix.UnixSignal.WaitAny(sigs)
                                    Shutdown()
                                End Sub) With {.IsBackground = True}
            t.Start()
        Catch ex As Exception
            Console.Error.WriteLine("no signal handling: " & ex.Message)
        End Try
    End Sub
End Module
