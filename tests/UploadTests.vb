Imports System.Net

''' <summary>Starts Debian's FTP server and the Ameba stand-in (stubs/ameba) on loopback for the upload tests.</summary>
Public Class Servers
    Implements IDisposable
    ''' <summary>
    ''' These are fixed loopback ports; FtpLogin builds the host box from FtpPort, and the web proxy
    ''' is built from ProxyPort.
    ''' </summary>
    Public Const FtpPort As Integer = 2631
    Public Const ProxyPort As Integer = 18631
    ''' <summary>
    ''' Both folders are deleted and recreated whenever the fixture is built, so anything found
    ''' there afterwards came from this class's tests.
    ''' </summary>
    Public ReadOnly FtpFolder As String = Path.Combine(Path.GetTempPath(), "strider-test-ftp")
    Public ReadOnly AmebaFolder As String = Path.Combine(Path.GetTempPath(), "strider-test-ameba")
    Private ReadOnly processes As New List(Of Process)

    Public Sub New()
        For Each folder As String In {FtpFolder, AmebaFolder}
            If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Next
        ' The "up" subfolder must exist before the still JPEG test uploads into it.
        Directory.CreateDirectory(Path.Combine(FtpFolder, "up"))
        ' pyftpdlib serves FtpFolder as root with write access (-w) for user and pass, the login
        ' FtpLogin fills in.
        Start("/usr/bin/python3", "-m pyftpdlib -p " & FtpPort & " -u user -P pass -w -d " & FtpFolder, FtpPort)
        Dim stub As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/ameba/bin/Debug/net48/ameba.exe"))
        Start("mono", """" & stub & """ " & ProxyPort & " myid mypassword " & AmebaFolder, ProxyPort)
        ' The program's HttpWebRequests go through the stand-in, as with http_proxy; loopback FTP does not.
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & ProxyPort & "/", True)
    End Sub

    ''' <summary>
    ''' The server process starts, then WaitFor pumps messages until a TCP connect to the port
    ''' succeeds. A SocketException means not listening yet, and after WaitFor's default 30 seconds
    ''' a TimeoutException fails the fixture.
    ''' </summary>
    Private Sub Start(ByVal program As String, ByVal arguments As String, ByVal port As Integer)
        processes.Add(Process.Start(New ProcessStartInfo(program, arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}))
        WaitFor(Function()
                    Try
                        Using client As New Sockets.TcpClient("127.0.0.1", port)
                            Return True
                        End Using
                    Catch ex As Sockets.SocketException
                        Return False
                    End Try
                End Function)
    End Sub

    ''' <summary>
    ''' xunit calls this once, after the last test of the class, to kill each started server.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each p As Process In processes
            p.Kill()
        Next
    End Sub
End Class

''' <summary>
''' xunit builds one Servers for all tests in this class and hands it to the constructor.
''' </summary>
Public Class UploadTests
    Implements IClassFixture(Of Servers)
    Private ReadOnly servers As Servers

    Public Sub New(ByVal servers As Servers)
        Me.servers = servers
    End Sub

    ''' <summary>
    ''' Two 40 by 30 stills, a red square then a blue one, become the animated GIF whose path the
    ''' form keeps in tmpAnimaGifName.
    ''' </summary>
    Private Shared Function MadeClip() As strider.Form1
        Dim form As strider.Form1 = NewForm1()
        CaptureStills(form, Picture(40, 30, Color.White, Color.Red, New Rectangle(0, 0, 10, 10)),
                      Picture(40, 30, Color.White, Color.Blue, New Rectangle(10, 0, 10, 10)))
        Click(form, "ButtonEditMake_Click")
        Return form
    End Function

    <Fact>
    Public Sub AmebaUploadsTheMadeGif()
        Dim form As strider.Form1 = MadeClip()
        form.TextAmebaId.Text = "myid"
        form.TextAmebaPassword.Text = "mypassword"
        form.RadioAmebaAnima.Checked = True

        Dim texts As List(Of String) = Answering(Sub() Click(form, "ButtonAmebaUpload_Click"))

        Assert.Equal({"アップロードが完了しました。画像フォルダ内に追加されていますのでご確認下さい。"}, texts)
        Dim made As String = CStr(Field(form, "tmpAnimaGifName"))
        Assert.Equal(File.ReadAllBytes(made), File.ReadAllBytes(Path.Combine(servers.AmebaFolder, Path.GetFileName(made))))
    End Sub

    <Fact>
    Public Sub AmebaRefusesWrongPasswordMissingGifAndAsksAboveHalfAMegabyte()
        Dim form As strider.Form1 = NewForm1()
        form.TextAmebaId.Text = "myid"
        form.TextAmebaPassword.Text = "wrong"
        form.RadioAmebaAnima.Checked = True
        ' With no GIF made yet, the form refuses with the missing-GIF message, so the wrong
        ' password is not reached.
        Assert.Equal({"アニメーションGIFファイルが準備できていません"}, Answering(Sub() Click(form, "ButtonAmebaUpload_Click")))

        Dim big As String = Path.Combine(Path.GetTempPath(), "strider-test-big.gif")
        ' An upper bound of 500000 gives 500001 bytes, shown as 500,001B, which is over 500 KB, so
        ' the program asks; answering Cancel stops the upload.
        File.WriteAllBytes(big, New Byte(500000) {})
        SetField(form, "tmpAnimaGifName", big)
        Dim texts As List(Of String) = Answering(Sub() Click(form, "ButtonAmebaUpload_Click"), Function(text) DialogResult.Cancel)
        Assert.Equal({"ファイルサイズは 500,001B です。500KBを超えていますが続行しますか？"}, texts)

        texts = Answering(Sub() Click(form, "ButtonAmebaUpload_Click"))
        ' Answering OK to the size question lets the upload go on to the login, which refuses the
        ' wrong password, so no file reaches the folder.
        Assert.Equal("アメーバIDまたはパスワードが間違っています。", texts.Last())
        Assert.False(File.Exists(Path.Combine(servers.AmebaFolder, Path.GetFileName(big))))
    End Sub

    <Fact>
    Public Sub ImageFolderOpensThePageInTheBrowser()
        Dim opened As String = Path.Combine(Path.GetTempPath(), "strider-test-browser.txt")
        Dim browser As String = Path.Combine(Path.GetTempPath(), "strider-test-browser.sh")
        File.Delete(opened)
        ' The script writes its first argument into the opened file; with BROWSER pointing at it,
        ' the URL the form opens lands there.
        File.WriteAllText(browser, "#!/bin/sh" & vbLf & "echo ""$1"" > " & opened & vbLf)
        Process.Start("chmod", "+x " & browser).WaitForExit()
        Environment.SetEnvironmentVariable("BROWSER", browser)
        Dim form As strider.Form1 = NewForm1()

        Click(form, "ButtonAmebaImageFolder_Click")

        ' The script runs as a separate process, so the test polls until the file has content.
        WaitFor(Function() File.Exists(opened) AndAlso File.ReadAllText(opened).Length > 0)
        Assert.Equal("http://blog.ameba.jp/ucs/upload/srvimagelist.do", File.ReadAllText(opened).Trim())
    End Sub

    Private Shared Sub FtpLogin(ByVal form As strider.Form1)
        form.TextFtpHost.Text = "127.0.0.1:" & Servers.FtpPort
        form.TextFtpUser.Text = "user"
        form.TextFtpPassword.Text = "pass"
    End Sub

    <Fact>
    Public Sub FtpUploadsStillJpegPassiveIntoTheFixedDirectory()
        Dim form As strider.Form1 = NewForm1()
        CaptureStills(form, Picture(40, 30, Color.White, Color.Red, New Rectangle(0, 0, 10, 10)))
        FtpLogin(form)
        form.TextFtpDirectory.Text = "up"
        ' The slashes are expected to be normalised, turning "up" into "/up/" and "/shot.jpg/"
        ' into "shot.jpg".
        form.TextFtpFilename.Text = "/shot.jpg/"
        form.CheckFtpPasv.Checked = True
        form.RadioFtpJPG.Checked = True

        Dim texts As List(Of String) = Answering(Sub() Click(form, "ButtonFtpUpload_Click"))

        ' Exactly one message box is expected, and its text must start with FTP reply 226,
        ' transfer complete.
        Assert.StartsWith("226:", texts.Single())
        Assert.Equal("/up/", form.TextFtpDirectory.Text)
        Assert.Equal("shot.jpg", form.TextFtpFilename.Text)
        Assert.Equal(File.ReadAllBytes(CStr(Field(form, "tmpStillJpgName"))), File.ReadAllBytes(Path.Combine(servers.FtpFolder, "up", "shot.jpg")))
    End Sub

    <Fact>
    Public Sub FtpUploadsMadeGifActiveUnderTheDefaultName()
        Dim form As strider.Form1 = MadeClip()
        FtpLogin(form)
        ' An empty directory becomes "/", and an empty name is replaced by STRIDER followed by 14
        ' digits.
        form.TextFtpDirectory.Text = ""
        form.TextFtpFilename.Text = ""
        form.CheckFtpPasv.Checked = False
        form.RadioFtpAnima.Checked = True

        Dim texts As List(Of String) = Answering(Sub() Click(form, "ButtonFtpUpload_Click"))

        Assert.StartsWith("226:", texts.Single())
        Assert.Equal("/", form.TextFtpDirectory.Text)
        ' Single needs exactly one STRIDER gif in the FTP root; the still test writes into "up"
        ' under another name.
        Dim uploaded As String = Directory.GetFiles(servers.FtpFolder, "STRIDER*.gif").Single()
        Assert.Matches("^STRIDER\d{14}\.gif$", Path.GetFileName(uploaded))
        Assert.Equal(File.ReadAllBytes(CStr(Field(form, "tmpAnimaGifName"))), File.ReadAllBytes(uploaded))
    End Sub

    <Fact>
    Public Sub FtpRefusesShortHostEmptyUserOrPasswordAndMissingGif()
        Dim form As strider.Form1 = NewForm1()
        form.RadioFtpAnima.Checked = True
        Dim upload As Action = Sub() Click(form, "ButtonFtpUpload_Click")
        ' The checks run in order: host, user, password, then the GIF. Each one is fixed in turn
        ' so that the next refusal shows, starting with "ab" as a short host.
        form.TextFtpHost.Text = "ab"
        form.TextFtpUser.Text = "user"
        form.TextFtpPassword.Text = "pass"
        Assert.Equal({"FTPホスト名が不正です"}, Answering(upload))
        form.TextFtpHost.Text = "127.0.0.1:" & Servers.FtpPort
        form.TextFtpUser.Text = ""
        Assert.Equal({"FTPユーザー名が不正です"}, Answering(upload))
        form.TextFtpUser.Text = "user"
        form.TextFtpPassword.Text = ""
        Assert.Equal({"FTPパスワードが不正です"}, Answering(upload))
        form.TextFtpPassword.Text = "pass"
        Assert.Equal({"アニメーションGIFファイルが準備できていません"}, Answering(upload))
        ' After all four refusals the upload button must still be enabled.
        Assert.True(form.ButtonFtpUpload.Enabled)
    End Sub
End Class
