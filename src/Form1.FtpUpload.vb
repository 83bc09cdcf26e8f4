Partial Public Class Form1
	Inherits System.Windows.Forms.Form

#Region "FTPファイルアップロード"
	Private Sub ButtonFtpUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonFtpUpload.Click

		'Host チェック
		If TextFtpHost.Text.Length < 3 Then
			MessageBox.Show(Me, "FTPホスト名が不正です", APPNAME, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Exit Sub
		End If
		'User チェック
		If TextFtpUser.Text.Length < 1 Then
			MessageBox.Show(Me, "FTPユーザー名が不正です", APPNAME, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Exit Sub
		End If
		'Pass チェック
		If TextFtpPassword.Text.Length < 1 Then
			MessageBox.Show(Me, "FTPパスワードが不正です", APPNAME, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Exit Sub
		End If

		'UI操作禁止
		ButtonFtpUpload.Enabled = False
		' Lets the disabled button repaint before the blocking work starts.
		Application.DoEvents()

		'進捗状況表示
		showInformationFtp("画像準備中")

		'アップするファイル名、拡張子の準備
		Dim uploadName As String = tmpAnimaGifName
		' These defaults are kept if no format radio button is checked, and then the animated GIF
		' path is used without an existence check.
		Dim ext As String = ".gif"

		'アニメGIF
		If RadioFtpAnima.Checked Then
			If System.IO.File.Exists(tmpAnimaGifName) Then
				uploadName = tmpAnimaGifName
				ext = ".gif"
			Else
				MessageBox.Show(Me, "アニメーションGIFファイルが準備できていません", APPNAME, MessageBoxButtons.OK, MessageBoxIcon.Error)
				ButtonFtpUpload.Enabled = True
				showInformationFtp("---")
				Exit Sub
			End If

			'静止画PNG
		ElseIf RadioFtpPNG.Checked Then
			makeTmpFilenameStillPNG()
			' The existence check afterwards catches a save that produced no file.
			bmpTrim(TrackBarEdit.Value).Save(tmpStillPngName, System.Drawing.Imaging.ImageFormat.Png)
			If System.IO.File.Exists(tmpStillPngName) Then
				uploadName = tmpStillPngName
				ext = ".png"
			Else
				MessageBox.Show(Me, "静止画PNGファイルが準備できていません", APPNAME, MessageBoxButtons.OK, MessageBoxIcon.Error)
				ButtonFtpUpload.Enabled = True
				showInformationFtp("---")
				Exit Sub
			End If

			'静止画GIF
		ElseIf RadioFtpGIF.Checked Then
			makeTmpFilenameStillGIF()
			saveGifFile(bmpTrim(TrackBarEdit.Value), tmpStillGifName)
			If System.IO.File.Exists(tmpStillGifName) Then
				uploadName = tmpStillGifName
				ext = ".gif"
			Else
				MessageBox.Show(Me, "静止画GIFファイルが準備できていません", APPNAME, MessageBoxButtons.OK, MessageBoxIcon.Error)
				ButtonFtpUpload.Enabled = True
				showInformationFtp("---")
				Exit Sub
			End If

			'静止画JPG
		ElseIf RadioFtpJPG.Checked Then
			makeTmpFilenameStillJPG()
			'コーデック情報
			Dim myImageCodecInfo As System.Drawing.Imaging.ImageCodecInfo = GetEncoderInfo(System.Drawing.Imaging.ImageFormat.Jpeg)
			'クオリティ設定
			Dim myEncoderQuality As System.Drawing.Imaging.Encoder = System.Drawing.Imaging.Encoder.Quality
			Dim myEncoderParameter As System.Drawing.Imaging.EncoderParameter
			Dim myEncoderParameters As New System.Drawing.Imaging.EncoderParameters(1)
			' The quality comes from jpgQuality() and is passed as a Long, because the Quality
			' encoder parameter takes a 64-bit value.
			myEncoderParameter = New System.Drawing.Imaging.EncoderParameter(myEncoderQuality, CLng(jpgQuality()))
			myEncoderParameters.Param(0) = myEncoderParameter
			'保存処理
			bmpTrim(TrackBarEdit.Value).Save(tmpStillJpgName, myImageCodecInfo, myEncoderParameters)
			If System.IO.File.Exists(tmpStillJpgName) Then
				uploadName = tmpStillJpgName
				ext = ".jpg"
			Else
				MessageBox.Show(Me, "静止画JPGファイルが準備できていません", APPNAME, MessageBoxButtons.OK, MessageBoxIcon.Error)
				ButtonFtpUpload.Enabled = True
				showInformationFtp("---")
				Exit Sub
			End If

		End If


		'ディレクトリの文字列をチェック
		If TextFtpDirectory.Text = "" Then
			' An empty directory means the server root.
			TextFtpDirectory.Text = "/"
			Application.DoEvents()
		Else
			'文字列の先頭が"/"じゃなかったら追加
			If TextFtpDirectory.Text.Substring(0, 1) <> "/" Then
				' For example, "test" becomes "/test" here and "/test/" below, so the URI is host
				' + directory + filename with exactly one slash at each join.
				TextFtpDirectory.Text = "/" & TextFtpDirectory.Text
				Application.DoEvents()
			End If
			'文字列の末尾が"/"じゃなかったら追加
			If TextFtpDirectory.Text.Substring(TextFtpDirectory.Text.Length - 1, 1) <> "/" Then
				' Writing back to the text box keeps the normalized value for the next upload.
				TextFtpDirectory.Text = TextFtpDirectory.Text & "/"
				Application.DoEvents()
			End If
			'結果： "/test/"のように前後が"/"で挟まれた状態
		End If


		'文字列のfilenameチェック
		Dim targetFilename As String = "dummy.dat"

		If TextFtpFilename.Text = "" Then
			'空だった場合に ファイル名をつける
			Dim stamp As Date = Now
			' Each date part is zero-padded ("0#" turns 3 into "03"), so the name is always
			' STRIDER, 14 digits and the extension.
			targetFilename = "STRIDER" & stamp.Year.ToString("0###") & stamp.Month.ToString("0#") & stamp.Day.ToString("0#") & stamp.Hour.ToString("0#") & stamp.Minute.ToString("0#") & stamp.Second.ToString("0#") & ext

		Else
			'文字列の先頭が"/"だったら削除
			If TextFtpFilename.Text.Substring(0, 1) = "/" Then
				' Only one leading slash is removed, so "//a.gif" becomes "/a.gif".
				TextFtpFilename.Text = TextFtpFilename.Text.Substring(1)
				Application.DoEvents()
			End If
			'文字列の末尾が"/"だったら削除
			If TextFtpFilename.Text.EndsWith("/") Then
				TextFtpFilename.Text = TextFtpFilename.Text.Substring(0, TextFtpFilename.Text.Length - 1)
				Application.DoEvents()
			End If
			'結果：　"filename/dir/strider.gif"のように前後に"/"が無い状態
			targetFilename = TextFtpFilename.Text

		End If
		'アップロードファイルのURLを設定
		Dim uri As New Uri("ftp://" & TextFtpHost.Text & TextFtpDirectory.Text & targetFilename)

		'転送バイト数の宣言
		Dim totalBytes As Integer = 0
		' Declared outside the Try so the Catch can close the file and abort the request.
		Dim ftpReq As System.Net.FtpWebRequest = Nothing
		Dim fs As System.IO.FileStream = Nothing

		Try
			'進捗状況表示
			showInformationFtp("FTPログイン処理中")

			'FtpWebRequestの作成
			ftpReq = DirectCast(System.Net.WebRequest.Create(uri), System.Net.FtpWebRequest)
			'ログイン情報を設定
			ftpReq.Credentials = New System.Net.NetworkCredential(TextFtpUser.Text, TextFtpPassword.Text)
			'ファイルのアップロードを指定
			ftpReq.Method = System.Net.WebRequestMethods.Ftp.UploadFile
			'KeepAliveは不要なのでfalse
			ftpReq.KeepAlive = False
			'転送タイプをバイナリに
			ftpReq.UseBinary = True

			'PASVモードを設定
			If CheckFtpPasv.Checked Then
				' In passive mode the client opens the data connection to the server.
				ftpReq.UsePassive = True
			Else
				ftpReq.UsePassive = False
			End If

			'要求するストリームを取得
			Dim reqStrm As System.IO.Stream = ftpReq.GetRequestStream()
			'ファイルを開く
			fs = New System.IO.FileStream(uploadName, System.IO.FileMode.Open, System.IO.FileAccess.Read)

			'ファイルから読み込み、送信する
			Dim bytes(1023) As Byte
			Dim res As System.Net.FtpWebResponse
			Dim statusMsg As String
			Do
				' Read returns 0 at end of file, which ends the loop; the last chunk may be
				' shorter than 1024, so only count bytes are written.
				Dim count As Integer = fs.Read(bytes, 0, bytes.Length)
				If count = 0 Then Exit Do
				reqStrm.Write(bytes, 0, count)
				totalBytes += count
				' Shows the running byte total with thousands separators, e.g. 2,048 after two
				' full chunks.
				showInformationFtp("データアップロード " & totalBytes.ToString("#,##0"))
			Loop

			'閉じる
			fs.Close()
			' The request stream must be closed before GetResponse so the server sees the end of
			' the upload.
			reqStrm.Close()

			'要求に対する応答を取得
			res = DirectCast(ftpReq.GetResponse(), System.Net.FtpWebResponse)
			'サーバーから送信された文字列を取得する（失敗のときは例外が発生する）
			statusMsg = CStr(res.StatusCode) & ":" & res.StatusDescription
			'閉じる
			res.Close()

			'進捗状況表示
			showInformationFtp("データアップロード完了")

			'成功時メッセージ
			MessageBox.Show(Me, statusMsg, APPNAME, MessageBoxButtons.OK, MessageBoxIcon.Information)

		Catch ex As Exception
			' On any failure the open file is released and the request is aborted before the error
			' is shown.
			If fs IsNot Nothing Then fs.Close()
			If ftpReq IsNot Nothing Then ftpReq.Abort()
			'エラー時メッセージ
			MessageBox.Show(Me, "FTPアップロード出来ませんでした" & vbCrLf & ex.Message, APPNAME, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try

		'進捗状況表示
		showInformationFtp("---")

		'UI操作を許可
		ButtonFtpUpload.Enabled = True

	End Sub

	'進捗状況表示
	Private Sub showInformationFtp(ByVal str As String)
		' DoEvents forces the label to repaint even though the upload loop blocks the UI thread.
		LabelFtpProgress.Text = str '進捗状況表示
		Application.DoEvents()      '更新した状況を描画する
	End Sub


#End Region


End Class
