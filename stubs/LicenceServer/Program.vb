' Stand-in for the licence (authentication) server that REMS posts to (Common.RunBatchProcessAsync):
' activation and trial (M_KBN kind 66, KBN_CD 1), the start-up re-check (KBN_CD 2) and the release
' (KBN_CD 3). Every request is answered with a refusal, so no licence is ever granted.
'
' Start:  dotnet LicenceServer.dll [--prefix http://127.0.0.1:18080/]   (a bare address works too)
'
' The program reads the body with the regex {\s*"status"[\s\S]*\}, keeps its first line and takes
' "status" and "result" from it; status 0 is a refusal on every path (E0028 on the screens).
Imports System.IO
Imports System.Net
Imports System.Text

Module Program

    ' One line, "status" first, as the program reads it.
    Private Const RefusalJson As String = "{""status"":0,""result"":""""}"

    Function Main(args As String()) As Integer
        Dim prefix As String = "http://127.0.0.1:18080/"
        If args.Length >= 2 AndAlso args(0) = "--prefix" Then
            prefix = args(1)
        ElseIf args.Length = 1 AndAlso Not args(0).StartsWith("-") Then
            prefix = args(0)
        ElseIf args.Length > 0 Then
            Console.Error.WriteLine("usage: LicenceServer [--prefix http://127.0.0.1:18080/]")
            Return 2
        End If
        If Not prefix.EndsWith("/") Then prefix &= "/"

        Using listener As New HttpListener()
            listener.Prefixes.Add(prefix)
            listener.Start()
            Console.WriteLine($"licence stand-in listening on {prefix} (every request is refused)")
            Console.Out.Flush()
            Do
                Dim ctx As HttpListenerContext = listener.GetContext()
                Try
                    Answer(ctx)
                Catch ex As Exception
                    Console.WriteLine($"{Now:yyyy-MM-dd HH:mm:ss} error: {ex.Message}")
                End Try
            Loop
        End Using
        Return 0
    End Function

    Private Sub Answer(ctx As HttpListenerContext)
        Dim req As HttpListenerRequest = ctx.Request
        Dim body As String
        Using reader As New StreamReader(req.InputStream, Encoding.UTF8)
            body = reader.ReadToEnd()
        End Using
        ' Form fields posted by the program: Lic_Key (key_salt_hmac), Term_Id (SHA-256 of the UUID),
        ' Temp_Flg (0 licence, 1 trial). The key itself is not logged.
        Dim fields = System.Web.HttpUtility.ParseQueryString(body)
        Dim licKey As String = If(fields("Lic_Key"), "")
        Dim termId As String = If(fields("Term_Id"), "")
        Console.WriteLine($"{Now:yyyy-MM-dd HH:mm:ss} {req.HttpMethod} {req.Url.AbsolutePath} " &
                          $"Temp_Flg={fields("Temp_Flg")} Term_Id={Left8(termId)} Lic_Key={licKey.Length} chars -> refused")
        Console.Out.Flush()

        Dim bytes As Byte() = Encoding.UTF8.GetBytes(RefusalJson)
        ctx.Response.StatusCode = 200
        ctx.Response.ContentType = "application/json; charset=utf-8"
        ctx.Response.ContentLength64 = bytes.Length
        ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
        ctx.Response.Close()
    End Sub

    Private Function Left8(s As String) As String
        Return If(s.Length > 8, s.Substring(0, 8) & "…", s)
    End Function

End Module
