' Stand-in for the three addresses of the Ameba blog service that strider calls (src/Form1.GifBuildAndAmeba.vb),
' for tries and tests on this machine; it is no sign-in service. strider reaches it as its HTTP
' proxy (http_proxy=http://127.0.0.1:PORT/), so the code's addresses stay as written:
'   GET  http://www.ameba.jp/                         a page
'   POST http://www.ameba.jp/login.do                 amebaId and the MD5 hex of the password: a page
'        with a session cookie, or a page holding class="errMsg" when they differ from those given here
'   POST http://usrimg.ameba.jp/usrimg/regist_image   multipart, with that cookie only: the file is
'        stored under its file name in FOLDER, and the page says アップロードが完了しました
' Start: mono ameba.exe PORT ID PASSWORD FOLDER
Module Program
    Sub Main(ByVal args() As String)
        Dim id As String = args(1)
        Dim passwordMd5 As String = Md5Hex(args(2))
        Dim folder As String = args(3)
        Dim session As String = Nothing
        IO.Directory.CreateDirectory(folder)

        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://+:" & args(0) & "/")
        listener.Start()
        Console.WriteLine("listening on " & args(0))
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Dim request As HttpListenerRequest = context.Request
            Dim body() As Byte
            Using memory As New IO.MemoryStream()
                request.InputStream.CopyTo(memory)
                body = memory.ToArray()
            End Using
            ' Latin-1 keeps one character a byte, so positions in the text are positions in the body.
            Dim text As String = Encoding.GetEncoding("ISO-8859-1").GetString(body)
            Dim page As String = Nothing
            Console.WriteLine(request.HttpMethod & " " & request.RawUrl)

            If request.HttpMethod = "GET" AndAlso request.RawUrl = "http://www.ameba.jp/" Then
                page = "<html><body><h1>Ameba</h1></body></html>"
            ElseIf request.HttpMethod = "POST" AndAlso request.RawUrl = "http://www.ameba.jp/login.do" Then
                Dim form As Specialized.NameValueCollection = Web.HttpUtility.ParseQueryString(text)
                If form("amebaId") = id AndAlso form("password") = passwordMd5 Then
                    session = Guid.NewGuid().ToString("N")
                    context.Response.AppendHeader("Set-Cookie", "session=" & session & "; Domain=.ameba.jp; Path=/")
                    page = "<html><body><p>ログインしました</p></body></html>"
                Else
                    page = "<html><body><p class=""errMsg"">IDまたはパスワードが違います</p></body></html>"
                End If
            ElseIf request.HttpMethod = "POST" AndAlso request.RawUrl = "http://usrimg.ameba.jp/usrimg/regist_image" _
                AndAlso session IsNot Nothing AndAlso request.Cookies("session") IsNot Nothing _
                AndAlso request.Cookies("session").Value = session Then
                Dim boundary As String = request.ContentType.Substring(request.ContentType.IndexOf("boundary=") + 9)
                Dim nameAt As Integer = text.IndexOf("filename=""") + 10
                Dim name As String = text.Substring(nameAt, text.IndexOf(""""c, nameAt) - nameAt)
                Dim start As Integer = text.IndexOf(vbCrLf & vbCrLf, nameAt) + 4
                Dim length As Integer = text.IndexOf(vbCrLf & "--" & boundary, start) - start
                Dim file(length - 1) As Byte
                Array.Copy(body, start, file, 0, length)
                IO.File.WriteAllBytes(IO.Path.Combine(folder, IO.Path.GetFileName(name)), file)
                page = "<html><body><p>アップロードが完了しました</p></body></html>"
            End If

            If page Is Nothing Then
                context.Response.StatusCode = 403
                page = "<html><body>forbidden</body></html>"
            End If
            Dim answer() As Byte = Encoding.UTF8.GetBytes(page)
            context.Response.ContentType = "text/html; charset=utf-8"
            context.Response.OutputStream.Write(answer, 0, answer.Length)
            context.Response.Close()
        Loop
    End Sub

    Private Function Md5Hex(ByVal password As String) As String
        Dim hash() As Byte = Security.Cryptography.MD5.Create().ComputeHash(Encoding.UTF8.GetBytes(password))
        Return String.Concat(Array.ConvertAll(hash, Function(b) b.ToString("x2")))
    End Function
End Module
