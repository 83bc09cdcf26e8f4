Imports System.Threading

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "フォーム処理"
    ''' <summary>
    ''' Runs the outline step on every queued frame at once. It starts one background thread per
    ''' queue entry and returns only when each entry's done flag is set. It does not set the queue
    ''' flags itself, so the caller must first mark the entries in queueFlag as True; each thread
    ''' claims one of them. cnt appears only in the status text.
    ''' </summary>
    Private Sub FuchidoriPass(ByVal cnt As Integer)
        Dim i As Integer
        For i = 0 To queueFrame.Length - 1
            ' The flag is cleared before the thread starts, so the wait loop below cannot see a
            ' True left over from an earlier pass or from GIF building, which uses the same flags.
            animaGifBufOk(i) = False
            Dim tImaging As New Thread(AddressOf FuchidoriThread) With {.IsBackground = True}
            tImaging.Start()
            Call showInformation("ふちどり処理中(" & cnt.ToString & "): " & i.ToString)
            ' The argument is 50 here and 200 in the polling loop; this call between starts keeps
            ' the form responsive while the threads are launched one by one.
            Call stopwatchDoevent(50)
        Next
        ' Polls until every entry in animaGifBufOk is True. There is no timeout, so this returns
        ' only after each started thread has claimed an entry and finished it.
        Do
            Call stopwatchDoevent(200)
            Dim f As Boolean = True
            Dim i2 As Integer
            For i2 = 0 To queueFrame.Length - 1
                If animaGifBufOk(i2) = False Then
                    f = False
                End If
            Next
            If f = True Then Exit Do
        Loop
    End Sub
    ''' <summary>
    ''' Adds a one-pixel outline around the opaque parts of one frame. A transparent pixel is marked
    ''' when any of its eight neighbours is not transparent; for example, a transparent pixel at
    ''' (4,4) next to an opaque pixel at (5,5) is marked. Marks go to a separate bitmap and are
    ''' applied in a second pass. Otherwise a pixel colored during the scan would count as an opaque
    ''' neighbour for the next pixel, and the outline would spread across the whole transparent
    ''' area. The frame in compBmp is changed in place.
    ''' </summary>
    Private Sub FuchidoriThread()
        Dim i As Integer
        Dim tFrame As Integer = 0
        Dim tQueue As Integer = 0
        ' The threads run at the same time, so each claims its entry under the lock.
        SyncLock queueFlag
            For i = 0 To queueFlag.Length - 1
                If queueFlag(i) = True Then
                    queueFlag(i) = False
                    tFrame = queueFrame(i)
                    tQueue = i
                    Exit For
                End If
            Next
        End SyncLock
        ' After the loop, i holds the claimed index because Exit For leaves it there. If no flag
        ' was True, the loop runs to the end and i equals queueFlag.Length, so a thread that found
        ' nothing does no work and sets no done flag.
        If i < queueFlag.Length Then
            Dim comp As Bitmap = compBmp(tFrame)
            ' A new Bitmap starts with every pixel at ARGB 0,0,0,0, so only pixels explicitly set
            ' to red count as marks.
            Dim tBmp As New Bitmap(comp.Width, comp.Height)
            Dim x, y As Integer
            For y = 0 To comp.Height - 1
                For x = 0 To comp.Width - 1
                    If comp.GetPixel(x, y) = setGifTransparent Then
                        If IsRange(comp, x - 1, y - 1) AndAlso Not comp.GetPixel(x - 1, y - 1) = setGifTransparent Then tBmp.SetPixel(x, y, Color.Red)
                        If IsRange(comp, x, y - 1) AndAlso Not comp.GetPixel(x, y - 1) = setGifTransparent Then tBmp.SetPixel(x, y, Color.Red)
                        If IsRange(comp, x + 1, y - 1) AndAlso Not comp.GetPixel(x + 1, y - 1) = setGifTransparent Then tBmp.SetPixel(x, y, Color.Red)
                        If IsRange(comp, x + 1, y) AndAlso Not comp.GetPixel(x + 1, y) = setGifTransparent Then tBmp.SetPixel(x, y, Color.Red)
                        If IsRange(comp, x + 1, y + 1) AndAlso Not comp.GetPixel(x + 1, y + 1) = setGifTransparent Then tBmp.SetPixel(x, y, Color.Red)
                        If IsRange(comp, x, y + 1) AndAlso Not comp.GetPixel(x, y + 1) = setGifTransparent Then tBmp.SetPixel(x, y, Color.Red)
                        If IsRange(comp, x - 1, y + 1) AndAlso Not comp.GetPixel(x - 1, y + 1) = setGifTransparent Then tBmp.SetPixel(x, y, Color.Red)
                        If IsRange(comp, x - 1, y) AndAlso Not comp.GetPixel(x - 1, y) = setGifTransparent Then tBmp.SetPixel(x, y, Color.Red)
                    End If
                Next x
            Next y
            For y = 0 To comp.Height - 1
                For x = 0 To comp.Width - 1
                    ' The mark is tested with Color.FromArgb rather than Color.Red. GetPixel
                    ' returns a color built from ARGB values, and Color equality also compares
                    ' whether a color is a named known color, so a comparison with Color.Red would
                    ' never match.
                    If tBmp.GetPixel(x, y) = Color.FromArgb(255, 255, 0, 0) Then
                        ' Running the pass again grows the outline by one more pixel, as long as
                        ' this color differs from setGifTransparent, because pixels colored here
                        ' are no longer transparent.
                        comp.SetPixel(x, y, LabelEditFuchidori.ForeColor)
                    End If
                Next x
            Next y
            ' Each thread writes only its own claimed index, so the done flags are set without a
            ' lock.
            animaGifBufOk(tQueue) = True
        End If
    End Sub
    ''' <summary>
    ''' Bounds test used by the outline scan, so neighbours that fall off the edge are skipped
    ''' instead of being passed to GetPixel, which would throw. For a 10x8 bitmap, (9,7) is in range
    ''' while (-1,0) and (10,3) are not.
    ''' </summary>
    Private Function IsRange(ByVal bm As Bitmap, ByVal x As Integer, ByVal y As Integer) As Boolean
        Dim inRange As Boolean
        Dim bmWidth As Integer = bm.Width
        Dim bmHeight As Integer = bm.Height
        If x >= 0 AndAlso x < bmWidth Then
            If y >= 0 AndAlso y < bmHeight Then
                inRange = True
            Else
                inRange = False
            End If
        Else
            inRange = False
        End If
        Return inRange
    End Function
    ''' <summary>
    ''' Crops every frame in the range to the smallest rectangle that holds every non-transparent
    ''' pixel of any frame, so all frames keep the same size and alignment. It runs only when both
    ''' the transparency and the trimming check boxes are ticked. The first loop narrows the four
    ''' edges frame by frame; the second copies that rectangle out of each frame and replaces the
    ''' frame with the copy.
    ''' </summary>
    Private Sub AutoTrimming()
        If Me.CheckEditTransparentFlag.Checked = True AndAlso _
            Me.CheckEditTrimmingFlag.Checked = True Then
            'トリミング処理（透過色）
            Dim trimLeft As Integer = compBmpW - 2
            ' The edges start near the opposite sides and only move outward as frames are scanned,
            ' so the result is the union of the opaque areas of all frames.
            Dim trimTop As Integer = compBmpH - 2
            Dim trimRight As Integer = 1
            Dim trimBottom As Integer = 1
            Dim x As Integer
            Dim y As Integer
            Dim frame As Integer
            For frame = fStart To fEnd Step stepNum
                Call showInformation("自動透過トリミング処理中(1): " & frame.ToString)
                Dim flag As Boolean = False
                ' Each column scan stops at the current trimLeft, since columns further right
                ' could not lower it. If no opaque pixel is found, x ends one past trimLeft and
                ' the test below leaves the edge unchanged. Example: if the leftmost opaque column
                ' is 5 in the first frame and 3 in the next, trimLeft ends at 3.
                For x = 0 To trimLeft
                    For y = 0 To compBmpH - 1
                        If compBmp(frame).GetPixel(x, y) <> setGifTransparent Then
                            flag = True
                            Exit For
                        End If
                    Next
                    If flag = True Then Exit For
                Next
                If trimLeft > x Then trimLeft = x
                flag = False
                For y = 0 To trimTop
                    For x = 0 To compBmpW - 1
                        If compBmp(frame).GetPixel(x, y) <> setGifTransparent Then
                            flag = True
                            Exit For
                        End If
                    Next
                    If flag = True Then Exit For
                Next
                If trimTop > y Then trimTop = y
                flag = False
                ' Scans from the right edge down to the current trimRight. When nothing is found,
                ' x ends at trimRight - 1 and the edge is kept.
                For x = compBmpW - 1 To trimRight Step -1
                    For y = 0 To compBmpH - 1
                        If compBmp(frame).GetPixel(x, y) <> setGifTransparent Then
                            flag = True
                            Exit For
                        End If
                    Next
                    If flag = True Then Exit For
                Next
                If trimRight < x Then trimRight = x
                flag = False
                For y = compBmpH - 1 To trimBottom Step -1
                    For x = 0 To compBmpW - 1
                        If compBmp(frame).GetPixel(x, y) <> setGifTransparent Then
                            flag = True
                            Exit For
                        End If
                    Next
                    If flag = True Then Exit For
                Next
                If trimBottom < y Then trimBottom = y
            Next
            ' Width and height include both edges: left 3 and right 12 give a width of 10.
            Dim rectComp As New Rectangle(trimLeft, trimTop, trimRight - trimLeft + 1, trimBottom - trimTop + 1)
            Dim rectTmp As New Rectangle(0, 0, rectComp.Width, rectComp.Height)
            For frame = fStart To fEnd Step stepNum
                Call showInformation("自動透過トリミング処理中(2): " & frame.ToString)
                Dim tBmp As New Bitmap(rectComp.Width, rectComp.Height)
                Dim tGra As Graphics = Graphics.FromImage(tBmp)
                ' Copies only the found rectangle from the source frame onto the new bitmap at
                ' (0,0), one source pixel per target pixel.
                tGra.DrawImage(compBmp(frame), rectTmp, rectComp, GraphicsUnit.Pixel)
                tGra.Dispose()
                ' The old frame is disposed before its slot is replaced, and the temporary bitmap
                ' is disposed after cloning, so each slot keeps only the cropped clone.
                compBmp(frame).Dispose()
                compBmp(frame) = tBmp.Clone
                tBmp.Dispose()
            Next
            ' AddFrameThread reads this size for its encoder, so it must be set before
            ' MakeGifAnimation runs.
            setGifImagesize = rectComp.Size
        End If
    End Sub
    ''' <summary>
    ''' Builds the animated GIF file from the frames between fStart and fEnd, stepped by stepNum.
    ''' One queue entry is flagged per frame, one thread is started per entry, and each thread
    ''' encodes its frame into its own byte buffer. When every buffer is done, they are written to
    ''' the file in queue order, so the frame order does not depend on which thread finishes first.
    ''' </summary>
    Private Sub MakeGifAnimation()
        Dim i As Integer
        'キューフラグを設定
        Dim t1 As Integer = 0
        ' Counts the frames in the range: with fStart 0, fEnd 9 and stepNum 3, entries 0 to 3 are
        ' flagged, for frames 0, 3, 6 and 9. queueFrame supplies the frame number for each entry,
        ' and every loop below runs over its length, so that length must match this count.
        For i = fStart To fEnd Step stepNum
            queueFlag(t1) = True
            t1 += 1
        Next
        'スレッド起動
        For t1 = 0 To queueFrame.Length - 1
            animaGifBufOk(t1) = False
            Dim tImaging As New Thread(AddressOf AddFrameThread) With {.IsBackground = True}
            tImaging.Start()
            Call showInformation("アニメーション作成(1): " & t1.ToString)
            Call stopwatchDoevent(50)
        Next
        Do
            Call stopwatchDoevent(200)
            Dim f As Boolean = True
            For t1 = 0 To queueFrame.Length - 1
                If animaGifBufOk(t1) = False Then
                    f = False
                End If
            Next
            If f = True Then Exit Do
        Loop
        'ストリームにファイル書き込み
        Dim stream As IO.Stream = New IO.FileStream(tmpAnimaGifName, IO.FileMode.OpenOrCreate, IO.FileAccess.Write, IO.FileShare.None)
        For t1 = 0 To queueFrame.Length - 1
            Call showInformation("アニメーション作成(2): " & t1.ToString)
            stream.Write(animaGifBuf(t1), 0, animaGifBuf(t1).Length)
            animaGifBuf(t1) = Nothing
        Next
        ' 0x3B is the GIF trailer byte. It is written once, after all frame buffers, to end the
        ' file.
        stream.Write(New Byte() {&H3B}, 0, 1)
        stream.Flush()
        stream.Close()
    End Sub
    ''' <summary>
    ''' Encodes one claimed frame with its own encoder instance, so threads share no encoder state;
    ''' only claiming an entry is locked. Entry 0 is the only one started with True, and its buffer
    ''' is the first one written to the file.
    ''' </summary>
    Private Sub AddFrameThread()
        Dim i As Integer
        Dim tFrame As Integer = 0
        Dim tQueue As Integer = 0
        ' The threads run at the same time, so each claims its entry under the lock.
        SyncLock queueFlag
            For i = 0 To queueFlag.Length - 1
                If queueFlag(i) = True Then
                    queueFlag(i) = False
                    tFrame = queueFrame(i)
                    tQueue = i
                    Exit For
                End If
            Next
        End SyncLock
        If i < queueFlag.Length Then
            'アニメーションGIFヘッダー設定とフレーム追加作業
            Dim gif As New animatedGif.AnimatedGifEncoder2
            ' These shared settings are copied into each encoder, so they must not change while
            ' the threads run.
            gif.imgSize = setGifImagesize
            gif.Quality = setGifQuality
            gif.RepeatTimes = setGifRepeat
            gif.DelayTime = setGifDelaytime
            gif.TransparentColor = setGifTransparent
            If tQueue = 0 Then
                gif.Start(True)
            Else
                gif.Start(False)
            End If
            animaGifBuf(tQueue) = gif.AddFrame(compBmp(tFrame))
            gif.Finish()
            animaGifBufOk(tQueue) = True
        End If
    End Sub

    ''' <summary>
    ''' Replaces each pixel that is unchanged from the previous frame with the transparent color,
    ''' leaving only the changed pixels in each frame. It walks from the last queued frame down to
    ''' the second, so when frame i is compared with frame i-1, frame i-1 has not been altered yet.
    ''' With three frames it compares 2 with 1, then 1 with 0; the first frame is never changed. All
    ''' queued frames must be the same size, since bmp2 is read at bmp1's coordinates.
    ''' </summary>
    Private Sub CompressThinOut()
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        For i = queueFrame.Length - 1 To 1 Step -1
            Call showInformation("最適化処理: " & (queueFrame.Length - i).ToString)
            Dim bmp1 As Bitmap = compBmp(queueFrame(i))
            Dim bmp2 As Bitmap = compBmp(queueFrame(i - 1))
            For k = 0 To bmp1.Height - 1
                For j = 0 To bmp1.Width - 1
                    If bmp1.GetPixel(j, k) = bmp2.GetPixel(j, k) Then
                        bmp1.SetPixel(j, k, setGifTransparent)
                    End If
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Uses the same queue, thread and file-writing scheme as MakeGifAnimation, but encodes the
    ''' frames with the 256-color encoder.
    ''' </summary>
    Private Sub MakeGifAnimation256()
        Dim i As Integer

        'キューフラグを設定
        Dim t1 As Integer = 0
        For i = fStart To fEnd Step stepNum
            queueFlag(t1) = True
            t1 += 1
        Next

        'スレッド起動
        For t1 = 0 To queueFrame.Length - 1
            animaGifBufOk(t1) = False
            Dim tImaging As New Thread(AddressOf addFrameThread256) With {.IsBackground = True}
            tImaging.Start()
            Call showInformation("アニメーション作成(1): " & t1.ToString)
            Call stopwatchDoevent(50)
        Next
        Do
            Call stopwatchDoevent(200)
            Dim f As Boolean = True
            For t1 = 0 To queueFrame.Length - 1
                If animaGifBufOk(t1) = False Then
                    f = False
                End If
            Next
            If f = True Then Exit Do
        Loop

        'ストリームにファイル書き込み
        Dim stream As IO.Stream = New IO.FileStream(tmpAnimaGifName, _
                                                    IO.FileMode.OpenOrCreate, _
                                                    IO.FileAccess.Write, _
                                                    IO.FileShare.None)
        For t1 = 0 To queueFrame.Length - 1
            Call showInformation("アニメーション作成(2): " & t1.ToString)
            stream.Write(animaGifBuf(t1), 0, animaGifBuf(t1).Length)
            ' Each frame bitmap is dropped as soon as its buffer is written, so after this method
            ' compBmp no longer holds the queued frames.
            compBmp(queueFrame(t1)) = Nothing
            animaGifBuf(t1) = Nothing
        Next
        stream.Write(New Byte() {&H3B}, 0, 1)
        stream.Flush()
        stream.Close()
    End Sub

    ''' <summary>
    ''' Claims an entry the same way as AddFrameThread. This encoder is given no image size or
    ''' quality, only repeat count, delay and transparent color.
    ''' </summary>
    Private Sub addFrameThread256()
        Dim i As Integer
        Dim tFrame As Integer = 0
        Dim tQueue As Integer = 0
        ' The threads run at the same time, so each claims its entry under the lock.
        SyncLock queueFlag
            For i = 0 To queueFlag.Length - 1
                If queueFlag(i) = True Then
                    queueFlag(i) = False
                    tFrame = queueFrame(i)
                    tQueue = i
                    Exit For
                End If
            Next
        End SyncLock
        If i < queueFlag.Length Then

            'アニメーションGIFヘッダー設定とフレーム追加作業
            Dim gif As New animatedGif.AnimatedGifEncoder256
            gif.RepeatTimes = setGifRepeat
            gif.DelayTime = setGifDelaytime
            gif.TransparentColor = setGifTransparent
            If tQueue = 0 Then
                gif.Start(True)
            Else
                gif.Start(False)
            End If
            animaGifBuf(tQueue) = gif.AddFrame(compBmp(tFrame))
            gif.Finish()
            animaGifBufOk(tQueue) = True
        End If
    End Sub

    ''' <summary>
    ''' Prepares the chosen image as a file, then signs in to Ameba and uploads it in three steps
    ''' that share one cookie container: fetch the top page, post the login, post the image. Each
    ''' helper shows its own error and returns an empty string, so on an empty result this handler
    ''' only resets the status and the button. If no radio button is checked, the animated GIF path
    ''' is used without the existence check.
    ''' </summary>
    Private Sub ButtonAmebaUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAmebaUpload.Click
        Call showInformationAmeba("画像準備中")

        'アップロードファイル情報
        Dim upFilename As String = tmpAnimaGifName      'ファイル名(絶対パス)
        Dim upContentType As String = "image/gif"       'コンテンツ形式(MIMEタイプ)

        If Me.RadioAmebaAnima.Checked = True Then
            'アニメーションGIF
            If IO.File.Exists(tmpAnimaGifName) = True Then
                Dim fi As New IO.FileInfo(tmpAnimaGifName)
                ' The limit is in bytes. A 612,345-byte file is over it, and the prompt shows
                ' "612,345B"; choosing Cancel stops before anything is sent.
                If fi.Length > 500000 Then
                    '500KBを超えている場合
                    If MessageBox.Show(Me, "ファイルサイズは " & fi.Length.ToString("#,##0") & "B です。500KBを超えていますが続行しますか？", APPNAME, MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
                    Else
                        Call showInformationAmeba("---")
                        Exit Sub
                    End If
                End If
                upFilename = tmpAnimaGifName      'ファイル名(絶対パス)
                upContentType = "image/gif"       'コンテンツ形式(MIMEタイプ)
            Else
                MessageBox.Show(Me, "アニメーションGIFファイルが準備できていません", APPNAME, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Call showInformationAmeba("---")
                Exit Sub
            End If
        ElseIf Me.RadioAmebaPNG.Checked = True Then
            'PNG
            Call makeTmpFilenameStillPNG()
            Me.bmpTrim(Me.TrackBarEdit.Value).Save(tmpStillPngName, System.Drawing.Imaging.ImageFormat.Png)
            If IO.File.Exists(tmpStillPngName) = True Then
                upFilename = tmpStillPngName    'ファイル名(絶対パス)
                upContentType = "image/png"     'コンテンツ形式(MIMEタイプ)
            Else
                MessageBox.Show(Me, "静止画PNGファイルが準備できていません", APPNAME, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Call showInformationAmeba("---")
                Exit Sub
            End If
        ElseIf Me.RadioAmebaGIF.Checked = True Then
            'GIF
            Call makeTmpFilenameStillGIF()
            Call saveGifFile(Me.bmpTrim(Me.TrackBarEdit.Value), Me.tmpStillGifName)
            If IO.File.Exists(tmpStillGifName) = True Then
                upFilename = tmpStillGifName    'ファイル名(絶対パス)
                upContentType = "image/gif"     'コンテンツ形式(MIMEタイプ)
            Else
                MessageBox.Show(Me, "静止画GIFファイルが準備できていません", APPNAME, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Call showInformationAmeba("---")
                Exit Sub
            End If
        ElseIf Me.RadioAmebaJPG.Checked = True Then
            'JPG
            Call makeTmpFilenameStillJPG()

            'Save by Quality
            Dim imageEncoderInfo As Imaging.ImageCodecInfo = GetEncoderInfo(System.Drawing.Imaging.ImageFormat.Jpeg)
            Dim imageEncoder As System.Drawing.Imaging.Encoder = System.Drawing.Imaging.Encoder.Quality
            Dim imageEncoderParam As New Imaging.EncoderParameters(1)
            Dim jpgQualityParam As New Imaging.EncoderParameter(imageEncoder, CLng(jpgQuality))
            imageEncoderParam.Param(0) = jpgQualityParam
            Me.bmpTrim(Me.TrackBarEdit.Value).Save(tmpStillJpgName, imageEncoderInfo, imageEncoderParam)

            If IO.File.Exists(tmpStillJpgName) = True Then
                upFilename = tmpStillJpgName    'ファイル名(絶対パス)
                upContentType = "image/jpeg"     'コンテンツ形式(MIMEタイプ)
            Else
                MessageBox.Show(Me, "静止画JPGファイルが準備できていません", APPNAME, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Call showInformationAmeba("---")
                Exit Sub
            End If
        End If

        Dim upTitle As String = Me.TextAmebaTitle.Text  'イメージ画像タイトル

        ' The default title uses the same timestamp form as the FTP file name, without the
        ' extension.
        If upTitle = "" Then
            Dim stamp As Date = Now
            upTitle = "STRIDER" & stamp.Year.ToString("0###") _
                    & stamp.Month.ToString("0#") _
                    & stamp.Day.ToString("0#") _
                    & stamp.Hour.ToString("0#") _
                    & stamp.Minute.ToString("0#") _
                    & stamp.Second.ToString("0#")
        End If

        ' The button is disabled only here, after the file is prepared, so the early exits above
        ' leave it untouched; every later exit path enables it again.
        Me.ButtonAmebaUpload.Enabled = False

        Application.DoEvents()

        'Amebaへアップロード
        Dim amebaCk As New System.Net.CookieContainer
        '1.アメーバトップページへアクセス
        Call showInformationAmeba("Amebaへアクセス中")
        Dim message As String
        message = Me.amebaAccess(amebaCk)
        If message = "" Then
            Me.ButtonAmebaUpload.Enabled = True
            Call showInformationAmeba("---")
            Exit Sub
        End If
        '2.ログイン実行
        Call showInformationAmeba("Amebaへログイン処理中")
        ' The password is sent as the MD5 hash of its UTF-8 bytes, written as 32 lowercase hex
        ' digits; "x2" gives two digits per byte, so the byte 10 becomes "0a".
        Dim bytSrc As Byte() = System.Text.Encoding.UTF8.GetBytes(Me.TextAmebaPassword.Text)
        'ハッシュ値を計算する
        Dim md5 As New System.Security.Cryptography.MD5CryptoServiceProvider()
        Dim bytDst As Byte() = md5.ComputeHash(bytSrc)
        'ByteをString型に変換する
        Dim resEncPass As New System.Text.StringBuilder()
        Dim b As Byte
        For Each b In bytDst
            resEncPass.Append(b.ToString("x2"))
        Next b

        message = Me.amebaLogin(Me.TextAmebaId.Text, resEncPass.ToString, amebaCk)
        If message = "" Then
            Me.ButtonAmebaUpload.Enabled = True
            Call showInformationAmeba("---")
            Exit Sub
        End If
        ' The login is treated as failed when the returned page contains the errMsg marker. The
        ' search starts at index 1, and only a hit past index 10 counts.
        If message.IndexOf("class=""errMsg""", 1) > 10 Then
            MessageBox.Show(Me, "アメーバIDまたはパスワードが間違っています。", APPNAME, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.ButtonAmebaUpload.Enabled = True
            Call showInformationAmeba("---")
            Exit Sub
        End If
        '3.ファイルアップロード実行
        Call showInformationAmeba("データアップロード開始")
        message = amebaUploadImage(upFilename, upContentType, upTitle, amebaCk)
        If message = "" Then
            Me.ButtonAmebaUpload.Enabled = True
            Call showInformationAmeba("---")
            Exit Sub
        End If
        ' Success is judged only by finding this completion text in the returned page; any other
        ' page, even one returned without an error, is reported as a possible failure.
        If message.IndexOf("アップロードが完了しました", 1) > 10 Then
            Call showInformationAmeba("データアップロード完了")
            MessageBox.Show(Me, "アップロードが完了しました。画像フォルダ内に追加されていますのでご確認下さい。", APPNAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show(Me, "アップロードに失敗した可能性があります。", APPNAME, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        Call showInformationAmeba("---")
        Me.ButtonAmebaUpload.Enabled = True
    End Sub

    ''' <summary>
    ''' GETs the top page with the given container, so cookies set by the site are kept for the
    ''' login and upload requests. It returns the page text, or an empty string after showing a
    ''' message when a WebException is thrown; other exceptions are not caught here.
    ''' </summary>
    Private Function amebaAccess(ByRef cc As System.Net.CookieContainer) As String
        Dim strUri As String = "http://www.ameba.jp/"

        Try
            Dim httpReq As System.Net.HttpWebRequest = CType(System.Net.WebRequest.Create(strUri), System.Net.HttpWebRequest)
            httpReq.Method = "GET"
            httpReq.Accept = "text/html"
            httpReq.CookieContainer = cc


            'サーバーからの応答を受信するためのStreamを取得
            Dim resStrm As System.IO.Stream
            resStrm = httpReq.GetResponse().GetResponseStream()
            'UTF-8で読み取る
            Dim sr As New System.IO.StreamReader(resStrm, System.Text.Encoding.GetEncoding("UTF-8"))
            'すべて読み取る
            Dim respStr As String = sr.ReadToEnd()
            '閉じる
            sr.Close()

            resStrm.Close()

            Return respStr

        Catch ex As Net.WebException
            MessageBox.Show(Me, "アメーバにアクセス出来ませんでした" & vbNewLine & vbNewLine & _
                            ex.Message, APPNAME, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Posts the ID and the hashed password as a form body, which starts with "&amp;" as built
    ''' here. The returned page text is searched by the caller for the error marker; an empty string
    ''' means the request failed and a message was already shown.
    ''' </summary>
    Private Function amebaLogin(ByVal id As String, ByVal password As String, ByRef cc As System.Net.CookieContainer) As String
        Dim reqStr As String = ""
        reqStr += "&amebaId=" & id
        reqStr += "&password=" & password

        'POST送信するデータを作成する
        Dim postData As Byte() = System.Text.Encoding.ASCII.GetBytes(reqStr)

        'URI
        Dim strUri As String = "http://www.ameba.jp/login.do"

        Try
            Dim httpReq As System.Net.HttpWebRequest = CType(System.Net.WebRequest.Create(strUri), System.Net.HttpWebRequest)
            httpReq.Method = "POST"
            httpReq.Accept = "text/html"
            httpReq.CookieContainer = cc
            httpReq.ContentType = "application/x-www-form-urlencoded"
            ' ContentLength is the byte count of the ASCII body, which is exactly what is written
            ' below.
            httpReq.ContentLength = postData.Length

            'データをPOST送信するためのStreamを取得
            Dim reqStrm As System.IO.Stream = httpReq.GetRequestStream()
            reqStrm.Write(postData, 0, postData.Length)
            reqStrm.Close()

            'サーバーからの応答を受信するためのStreamを取得
            Dim resStrm As System.IO.Stream
            resStrm = httpReq.GetResponse().GetResponseStream()
            'UTF-8で読み取る
            Dim sr As New System.IO.StreamReader(resStrm, System.Text.Encoding.GetEncoding("UTF-8"))
            'すべて読み取る
            Dim respStr As String = sr.ReadToEnd()
            '閉じる
            sr.Close()

            resStrm.Close()

            Return respStr

        Catch ex As System.Net.WebException
            MessageBox.Show(Me, "アメーバにログイン出来ませんでした" & vbNewLine & vbNewLine & _
                            ex.Message, APPNAME, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Builds a multipart/form-data request by hand: a text block with three fields and the header
    ''' of the file part, then the raw file bytes, then the closing boundary. The total length is
    ''' set before writing, so the bytes written must add up exactly to postData1Bytes, plus the
    ''' file length, plus postData2Bytes. It returns the response page, or an empty string after a
    ''' message on any exception.
    ''' </summary>
    Private Function amebaUploadImage(ByVal FilePath As String, ByVal contentType As String, ByVal imageTitle As String, ByVal cc As System.Net.CookieContainer) As String
        'ファイル名を取得
        Dim filename As String = System.IO.Path.GetFileName(FilePath)
        '待ち受けＵＲＬ
        Dim targetUrl As String = "http://usrimg.ameba.jp/usrimg/regist_image"
        'エンコード
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("UTF-8")

        'バウンダリー
        Dim boundary As String = System.Environment.TickCount.ToString()

        ' Progress counts header, file and closing bytes together. With a 400-byte header and a
        ' 10,000-byte file read in 4,097-byte blocks, the label shows 400, 4,497, 8,594 and
        ' 10,400, then 10,400 plus the closing part.
        Dim progressPosition As Integer = 0
        Dim fileStream As System.IO.FileStream = Nothing

        Try
            Dim req As System.Net.HttpWebRequest = CType(System.Net.WebRequest.Create(targetUrl), System.Net.HttpWebRequest)

            req.CookieContainer = cc

            '送信メソッドをPOSTに
            req.Method = "POST"
            'ContentTypeを"multipart/form-data"に
            req.ContentType = "multipart/form-data; boundary=" + boundary


            'POST用1行目
            Dim postData1 As String = ""
            ' Each part starts with "--" and the boundary, then a Content-Disposition line, a
            ' blank line and the value.
            postData1 += "--" + boundary + vbNewLine
            postData1 += "Content-Disposition: form-data; name=""service_id""" + vbNewLine + vbNewLine
            postData1 += "10" + vbNewLine
            'POST用2行目
            postData1 += "--" + boundary + vbNewLine
            postData1 += "Content-Disposition: form-data; name=""redirect_id""" + vbNewLine + vbNewLine
            postData1 += "0" + vbNewLine
            'POST用3行目
            postData1 += "--" + boundary + vbNewLine
            postData1 += "Content-Disposition: form-data; name=""image_title[0]""" + vbNewLine + vbNewLine
            postData1 += imageTitle + vbNewLine
            'POST用4行目
            postData1 += "--" + boundary + vbNewLine
            ' filename holds only the file name part of the path, so the local folder is not sent.
            postData1 += "Content-Disposition: form-data; name=""image_file[0]""; filename=""" + filename + """" + vbNewLine
            postData1 += "Content-Type: " + contentType + vbNewLine
            postData1 += "Content-Transfer-Encoding: binary" + vbNewLine + vbNewLine
            'バイナリデータに変換
            Dim postData1Bytes As Byte() = enc.GetBytes(postData1)


            'POST用5行目
            Dim postData2 As String = ""
            ' The closing boundary has "--" on both sides. It is preceded by a line break that
            ' ends the file bytes.
            postData2 += vbNewLine + "--" + boundary + "--" + vbNewLine
            'バイナリデータに変換
            Dim postData2Bytes As Byte() = enc.GetBytes(postData2)


            'アップロードするファイルを開く
            fileStream = New System.IO.FileStream(FilePath, System.IO.FileMode.Open, System.IO.FileAccess.Read)


            'POSTデータ全体のサイズを指定
            req.ContentLength = postData1Bytes.Length + postData2Bytes.Length + fileStream.Length

            'データをPOST送信するためのStreamを取得
            Dim reqStrm As System.IO.Stream = req.GetRequestStream()

            'POSTデータの１行目を書き込み
            reqStrm.Write(postData1Bytes, 0, postData1Bytes.Length)
            progressPosition += postData1Bytes.Length
            Call showInformationAmeba("データアップロード " & progressPosition.ToString("#,##0"))

            'ファイルを送信
            Dim readBytes As Byte() = New Byte(4096) {}
            ' New Byte(4096) {} declares an upper bound of 4096, so the buffer holds 4,097 bytes.
            ' Read may return fewer, and only readBytesSize bytes are written each time.
            Dim readBytesSize As Integer = 0
            Do
                readBytesSize = fileStream.Read(readBytes, 0, readBytes.Length)
                If readBytesSize = 0 Then
                    Exit Do
                End If
                reqStrm.Write(readBytes, 0, readBytesSize)
                progressPosition += readBytesSize
                Call showInformationAmeba("データアップロード " & progressPosition.ToString("#,##0"))
            Loop
            fileStream.Close()

            'POSTデータの２行目を書き込み
            reqStrm.Write(postData2Bytes, 0, postData2Bytes.Length)
            progressPosition += postData2Bytes.Length
            Call showInformationAmeba("データアップロード " & progressPosition.ToString("#,##0"))
            'ストリームを閉じる
            reqStrm.Close()

            'サーバーからの応答を受信するためのStreamを取得
            Dim resStrm As System.IO.Stream = CType(req.GetResponse(), System.Net.HttpWebResponse).GetResponseStream()
            'UTF-8で読み取る
            Dim sr As New System.IO.StreamReader(resStrm, enc)
            'すべて読み取る
            Dim sourceCode As String = sr.ReadToEnd()
            '閉じる
            sr.Close()

            Return sourceCode
        Catch err As Exception
            If fileStream IsNot Nothing Then fileStream.Close()
            MessageBox.Show(Me, "アメーバにアップロード出来ませんでした" & vbNewLine & _
                            err.Message, APPNAME, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Opens the site's image list page with the system's default handler for the URL.
    ''' </summary>
    Private Sub ButtonAmebaImageFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAmebaImageFolder.Click
        Try
            System.Diagnostics.Process.Start("http://blog.ameba.jp/ucs/upload/srvimagelist.do")
        Catch ex As System.ComponentModel.Win32Exception
            ' Mono 6.8 finds xdg-open for a URL but does not start it, so it is started here.
            System.Diagnostics.Process.Start("xdg-open", "http://blog.ameba.jp/ucs/upload/srvimagelist.do")
        End Try
    End Sub

    ''' <summary>
    ''' Status helper for the Ameba tab. The upload handler calls it with "---" on its exit paths to
    ''' reset the label.
    ''' </summary>
    Private Sub showInformationAmeba(ByVal str As String)
        LabelAmebaProgress.Text = str
        Application.DoEvents()
    End Sub

#End Region 'Forms

End Class
