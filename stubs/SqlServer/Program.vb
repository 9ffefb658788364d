' SQL Server stand-in (Microsoft SQL Server の代役): TDS 7.4 を話し、翻訳した SQL を PostgreSQL 15 で実行する。
' 起動: dotnet SqlServer.dll --port 1433 --address 127.0.0.1 --pg "Host=127.0.0.1;Port=55432;Username=postgres"
'                             --db-dir <repo>/db --login rems:rems
Option Strict On

Imports System.Collections.Concurrent
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Threading

''' <summary>
''' Parses the command-line options into the shared Settings, then listens on TCP and runs each
''' accepted connection as a TdsSession on its own background thread. Each session is kept in
''' Sessions under an id counted up from 51 until its thread ends. SIGTERM or SIGINT sets stopping
''' and stops the listener, which ends the accept loop. Main then aborts every session still
''' registered and waits at most five seconds for them to remove themselves.
''' </summary>
Public Class ServerSettings
    Public Property Address As String = "127.0.0.1"
    Public Property Port As Integer = 1433
    Public Property PgBase As String = "Host=127.0.0.1;Port=55432;Username=postgres"
    Public Property DbDir As String = "db"
    Public Property LoginUser As String = "rems"
    Public Property LoginPassword As String = "rems"
End Class

Public Module Program

    Public Settings As New ServerSettings
    Private ReadOnly Sessions As New ConcurrentDictionary(Of Integer, TdsSession)
    Private ReadOnly LogLock As New Object
    Private listener As TcpListener
    Private stopping As Integer

    Public Function Main(args As String()) As Integer
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)
        Try
            ParseArgs(args)
        Catch ex As ArgumentException
            Console.Error.WriteLine(ex.Message)
            Console.Error.WriteLine("usage: SqlServer [--address 127.0.0.1] [--port 1433] [--pg ""Host=..;Port=..;Username=.."" ] [--db-dir <path>] [--login user:password]")
            Return 2
        End Try

        Dim onSignal As Action(Of PosixSignalContext) =
            Sub(ctx)
                ctx.Cancel = True
                Shutdown()
            End Sub
        Dim sigTerm = PosixSignalRegistration.Create(PosixSignal.SIGTERM, onSignal)
        Dim sigInt = PosixSignalRegistration.Create(PosixSignal.SIGINT, onSignal)

        Try
            listener = New TcpListener(IPAddress.Parse(Settings.Address), Settings.Port)
            listener.Start()
        Catch ex As Exception
            Console.Error.WriteLine($"cannot listen on {Settings.Address}:{Settings.Port}: {ex.Message}")
            Return 1
        End Try
        Log($"SQL Server stand-in listening on {Settings.Address}:{Settings.Port} (PostgreSQL: {Settings.PgBase}; db dir: {Settings.DbDir})")

        Dim nextId As Integer = 50
        Do
            Dim client As TcpClient
            Try
                client = listener.AcceptTcpClient()
            Catch ex As Exception
                Exit Do
            End Try
            If Volatile.Read(stopping) <> 0 Then
                client.Close()
                Exit Do
            End If
            Dim id = Interlocked.Increment(nextId)
            Dim session As New TdsSession(id, client)
            Sessions(id) = session
            Dim t As New Thread(Sub()
                                    Try
                                        session.Run()
                                    Finally
                                        Dim removed As TdsSession = Nothing
                                        Sessions.TryRemove(id, removed)
                                    End Try
                                End Sub)
            t.IsBackground = True
            t.Start()
        Loop

        ' 停止: 接続を閉じる (開いているトランザクションはロールバックされる)
        For Each s In Sessions.Values
            s.Abort()
        Next
        Dim waitUntil = DateTime.UtcNow.AddSeconds(5)
        While Not Sessions.IsEmpty AndAlso DateTime.UtcNow < waitUntil
            Thread.Sleep(50)
        End While
        Log("SQL Server stand-in stopped")
        GC.KeepAlive(sigTerm)
        GC.KeepAlive(sigInt)
        Return 0
    End Function

    Private Sub Shutdown()
        If Interlocked.Exchange(stopping, 1) <> 0 Then Return
        Try
            listener?.Stop()
        Catch
        End Try
    End Sub

    Private Sub ParseArgs(args As String())
        Dim i = 0
        While i < args.Length
            Dim name = args(i).ToLowerInvariant()
            If i + 1 >= args.Length Then Throw New ArgumentException($"missing value for {args(i)}")
            Dim value = args(i + 1)
            Select Case name
                Case "--port"
                    Settings.Port = Integer.Parse(value, Globalization.CultureInfo.InvariantCulture)
                Case "--address", "--host"
                    Settings.Address = value
                Case "--pg"
                    Settings.PgBase = value
                Case "--db-dir"
                    Settings.DbDir = value
                Case "--login"
                    Dim p = value.IndexOf(":"c)
                    If p <= 0 Then Throw New ArgumentException("--login must be user:password")
                    Settings.LoginUser = value.Substring(0, p)
                    Settings.LoginPassword = value.Substring(p + 1)
                Case Else
                    Throw New ArgumentException($"unknown option {args(i)}")
            End Select
            i += 2
        End While
        Settings.DbDir = Path.GetFullPath(Settings.DbDir)
    End Sub

    ''' <summary>標準出力へ 1 行のログ</summary>
    Public Sub Log(line As String)
        SyncLock LogLock
            Console.WriteLine($"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff} {line}")
            Console.Out.Flush()
        End SyncLock
    End Sub

End Module
