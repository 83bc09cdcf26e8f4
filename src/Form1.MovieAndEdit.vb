' Drives the main form's capture-and-edit workflow. The capture button starts an optional
' countdown, then a capture timer grabs a fixed-size screen region into bmpOrg at the chosen frame
' rate. After the last frame, the trim and edit controls are sized to the frames and bmpOrg is
' cloned into bmpTrim. The edit section previews a frame range of bmpTrim forward or backward on a
' timer, and its two make buttons run a fixed chain of processing steps that write a GIF to a new
' timestamped temporary file. A build counts as successful only if that file exists; the file is
' then played back using its own delay and loop-count properties, and can be copied to a chosen
' path. Form-level fields such as imageCount, imageCountMax, waitCount and the playback counters
' carry state between the handlers and timer ticks, and every temporary path is logged so
' unlinkTmpFilelog can delete it later.
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form
    '''主に操作ボタン

    'デスクトップのキャプチャーボタンを押す
    Sub ButtonCap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCap.Click

        ' Stops playback of any earlier GIF so its timer no longer advances frames while a new
        ' capture runs.
        TimerAnima.Enabled = False
        '各変数に値を設定する
        If Not IsNumeric(Text_fps.Text) OrElse CSng(Text_fps.Text) <= 0 Then Text_fps.Text = "15"
        If Not IsNumeric(Text_sec.Text) Then Text_sec.Text = "1"
        ' The interval is in milliseconds and rounded, so 15 fps gives 1/15*1000 = 66.67, stored
        ' as 67.
        TimerCapture.Interval = CInt(1 / CSng(Text_fps.Text) * 1000)        'キャプチャー間隔(ミリ秒)
        ' The total frame count is fps times seconds; for example, 15 fps for 2 seconds gives 30.
        ' This count bounds the bmpOrg indexes 1..imageCountMax and the ranges of both trackbars
        ' set later.
        imageCountMax = CInt(CSng(Text_fps.Text) * CSng(Text_sec.Text))     '最大生成数
        ' These checks reject the request before any control is disabled, so the form stays
        ' usable; 30 fps for 10 seconds asks for 300 frames and is refused if that exceeds
        ' IMAGESHEETS.
        If imageCountMax > IMAGESHEETS Then                             '作成できるアニメーションも最大コマ数以下
            MsgBox("作成できるアニメーションは最大" & IMAGESHEETS.ToString & "コマです", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' A width or height below 1 would make the Bitmap constructor in TimerCapture_Tick fail,
        ' so it is rejected here.
        If integerVal(Text_width.Text) < 1 OrElse integerVal(Text_height.Text) < 1 Then
            MsgBox("撮影する横幅および縦幅は1ピクセル以上である必要があります", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        '操作不能にする
        ButtonCap.Enabled = False
        ' The capture settings stay locked until the last frame is taken, because
        ' TimerCapture_Tick rereads Text_x and Text_y on every tick.
        ButtonWindow.Enabled = False
        ButtonDownload.Enabled = False
        Text_x.Enabled = False
        Text_y.Enabled = False
        Text_width.Enabled = False
        Text_height.Enabled = False
        Text_fps.Enabled = False
        Text_sec.Enabled = False

        '取得する範囲の大きさ
        rc.Width = integerVal(Text_width.Text)
        ' The capture size is fixed here for the whole run, while the position is read again on
        ' each tick.
        rc.Height = integerVal(Text_height.Text)
        '撮影画像の枚数
        imageCount = 1

        '本体を最小化する
        If CheckMinimum.Checked Then Me.WindowState = FormWindowState.Minimized

        '待機中のアニメーション開始
        If CheckWait.Checked Then
            '待ち時間を設定する
            If RadioLate3.Checked Then
                ' Each delay branch shows its first countdown step at once: with 3, the direct
                ' call draws step 3 and lowers waitCount to 2, the next two TimerWait ticks show
                ' steps 2 and 1, and the third tick, at 0, starts the capture.
                waitCount = 3
                TimerWait_Tick(Nothing, Nothing)
            ElseIf RadioLate2.Checked Then
                waitCount = 2
                TimerWait_Tick(Nothing, Nothing)
            ElseIf RadioLate1.Checked Then
                waitCount = 1
                TimerWait_Tick(Nothing, Nothing)
            Else
                ' With the wait option on but no delay chosen, nothing is drawn now and the first
                ' TimerWait tick starts the capture directly.
                waitCount = 0
            End If
            TimerWait.Enabled = True
        Else
            waitCount = 0
            ' Without the wait option, the handler is called once with waitCount 0, which starts
            ' TimerCapture immediately; TimerWait is never enabled on this path.
            TimerWait_Tick(Nothing, Nothing)
        End If

    End Sub

    'キャプチャー待ち時間タイマーのイベント
    Private Sub TimerWait_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerWait.Tick

        '待機中のアニメーション
        If waitCount = 3 Then
            ' Each step colors one more panel, so the indicators fill up as the countdown runs;
            ' Dialog1's capture button takes the color of the current step.
            Panel_3.BackColor = Color.Aqua
            showInformation("3秒前")
            showTitle("□---")
            Dialog1.ButtonCap.BackColor = Color.Aqua
        ElseIf waitCount = 2 Then
            Panel_3.BackColor = Color.Aqua
            Panel_2.BackColor = Color.Chartreuse
            showInformation("2秒前")
            showTitle("□□--")
            Dialog1.ButtonCap.BackColor = Color.Chartreuse
        ElseIf waitCount = 1 Then
            Panel_3.BackColor = Color.Aqua
            Panel_2.BackColor = Color.Chartreuse
            Panel_1.BackColor = Color.Yellow
            showInformation("1秒前")
            showTitle("□□□-")
            Dialog1.ButtonCap.BackColor = Color.Yellow
        ElseIf waitCount = 0 Then
            ' At zero the countdown timer turns itself off and hands over to TimerCapture;
            ' waitCount then drops to -1, which matches no branch.
            TimerWait.Enabled = False
            Panel_3.BackColor = Color.Red
            Panel_2.BackColor = Color.Red
            Panel_1.BackColor = Color.Red
            Panel_0.BackColor = Color.Red
            showInformation("撮影中")
            showTitle("■■■■")
            Dialog1.ButtonCap.BackColor = Color.Red
            PanelMovie.BackColor = Color.Tomato
            TimerCapture.Enabled = True
        End If
        waitCount -= 1
    End Sub

    'デスクトップのキャプチャーを行うタイマーのイベント
    Private Sub TimerCapture_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerCapture.Tick
        '指定範囲のスクリーンショットを撮る
        rc.X = integerVal(Text_x.Text)
        ' bmpOrg is 1-based because imageCount starts at 1, so the first tick fills bmpOrg(1).
        rc.Y = integerVal(Text_y.Text)
        ' Each tick allocates a new 32-bit ARGB bitmap in the current slot, replacing any bitmap a
        ' previous capture left there.
        bmpOrg(imageCount) = New Bitmap(rc.Width, rc.Height, Imaging.PixelFormat.Format32bppArgb)
        Using g As Graphics = Graphics.FromImage(bmpOrg(imageCount))
            ' Copies the screen region whose top-left corner is at (rc.X, rc.Y) into the bitmap
            ' starting at (0, 0).
            g.CopyFromScreen(rc.X, rc.Y, 0, 0, rc.Size, CopyPixelOperation.SourceCopy)
        End Using

        'キャプチャー終了
        imageCount += 1
        ' imageCount is raised after the frame is stored, so with imageCountMax 30 the tick that
        ' stores frame 30 raises it to 31 and ends the capture.
        If imageCount > imageCountMax Then
            TimerCapture.Enabled = False
            PanelMovie.BackColor = Color.WhiteSmoke
            showInformation("撮影完了")
            showTitle("")
            Panel_3.BackColor = Color.DarkGray
            Panel_2.BackColor = Color.DarkGray
            Panel_1.BackColor = Color.DarkGray
            Panel_0.BackColor = Color.DarkGray
            Dialog1.ButtonCap.BackColor = Color.Transparent

            '利用者の操作を許可する
            '動画プレビューの各用意
            'トリミング窓の初期化
            TrackBarTrim.Minimum = 1
            ' The trim bar spans exactly the captured frames, 1..imageCountMax.
            TrackBarTrim.Maximum = imageCountMax
            TrackBarTrim.SetRange(1, imageCountMax)
            ' Mono's SetRange does not pull Value into the new range, as .NET does.
            TrackBarTrim.Value = Math.Min(Math.Max(TrackBarTrim.Value, 1), imageCountMax)
            TrackBarTrim.TickFrequency = 1
            LabelTrimCountMax.Text = imageCountMax.ToString        'サンプル
            ' The left and right trim bars are sized from the frame width plus fixed margins and
            ' range over 0..width+1, with the left bar starting at 0 and the right bar at the far
            ' end. bmpOrg(1) is used as the size for every frame because all frames share rc.Size.
            TrackBarTrimLeft.Width = bmpOrg(1).Width + 2 + 14 + 14
            TrackBarTrimLeft.Minimum = 0
            TrackBarTrimLeft.Maximum = bmpOrg(1).Width + 1
            TrackBarTrimLeft.SetRange(0, bmpOrg(1).Width + 1)
            TrackBarTrimLeft.TickFrequency = 1
            TrackBarTrimLeft.Value = 0
            TrackBarTrimRight.Width = bmpOrg(1).Width + 2 + 14 + 14
            TrackBarTrimRight.Minimum = 0
            TrackBarTrimRight.Maximum = bmpOrg(1).Width + 1
            TrackBarTrimRight.SetRange(0, bmpOrg(1).Width + 1)
            TrackBarTrimRight.TickFrequency = 1
            TrackBarTrimRight.Value = bmpOrg(1).Width + 1
            ' The label follows the right end of the bar as the bar grows with the frame width.
            LabelTrimRight.Location = New Point(TrackBarTrimRight.Width - 264 + 325, 101)
            ' A vertical TrackBar shows its maximum at the top, so the top bar starts at height+1
            ' and the bottom bar at 0, which puts each bar at its own edge.
            TrackBarTrimTop.Height = bmpOrg(1).Height + 2 + 14 + 14
            TrackBarTrimTop.Minimum = 0
            TrackBarTrimTop.Maximum = bmpOrg(1).Height + 1
            TrackBarTrimTop.SetRange(0, bmpOrg(1).Height + 1)
            TrackBarTrimTop.TickFrequency = 1
            TrackBarTrimTop.Value = bmpOrg(1).Height + 1
            TrackBarTrimBottom.Height = bmpOrg(1).Height + 2 + 14 + 14
            TrackBarTrimBottom.Minimum = 0
            TrackBarTrimBottom.Maximum = bmpOrg(1).Height + 1
            TrackBarTrimBottom.SetRange(0, bmpOrg(1).Height + 1)
            TrackBarTrimBottom.TickFrequency = 1
            TrackBarTrimBottom.Value = 0
            ' The label is placed below the bottom bar, which grows with the frame height.
            LabelTrimBottom.Location = New Point(25, TrackBarTrimBottom.Height - 114 + 267)
            LabelTrimSize.Text = "サイズ W:" & bmpOrg(1).Width.ToString & " H:" & bmpOrg(1).Height.ToString
            ' TrackBarTrim.Value was clamped into 1..imageCountMax above, so this slot holds a
            ' frame.
            PictureTrim.CreateGraphics.DrawImage(bmpOrg(TrackBarTrim.Value), 0, 0)
            PictureTrim.Width = bmpOrg(TrackBarTrim.Value).Width
            PictureTrim.Height = bmpOrg(TrackBarTrim.Value).Height

            '編集部の初期化
            For i = 1 To IMAGESHEETS
                bmpTrim(i) = Nothing
                If Not bmpOrg(i) Is Nothing Then
                    bmpTrim(i) = CType(bmpOrg(i).Clone, Bitmap)
                End If
            Next
            ' editInitial must run after the copy because it draws from bmpTrim.
            editInitial()

            '操作可能にする
            ButtonCap.Enabled = True
            ButtonWindow.Enabled = True
            ButtonDownload.Enabled = True
            Text_x.Enabled = True
            Text_y.Enabled = True
            Text_width.Enabled = True
            Text_height.Enabled = True
            Text_fps.Enabled = True
            Text_sec.Enabled = True

            '編集の再生/再生停止/作成/作成最適化ボタンを有効にする
            editEnable(True)

            '本体を元に戻す
            If CheckMinimum.Checked Then Me.WindowState = FormWindowState.Normal

            'アップロードを可能にする
            ButtonAmebaUpload.Enabled = True
            ButtonFtpUpload.Enabled = True

        End If
    End Sub

    ''' <summary>
    ''' 編集部の初期設定を行う
    ''' </summary>
    Private Sub editInitial()
        ' Uses the same range setup as the trim bar, so the edit bar covers frames
        ' 1..imageCountMax.
        TrackBarEdit.Minimum = 1
        TrackBarEdit.Maximum = imageCountMax
        TrackBarEdit.SetRange(1, imageCountMax)
        ' Mono's SetRange does not pull Value into the new range, as .NET does.
        TrackBarEdit.Value = Math.Min(Math.Max(TrackBarEdit.Value, 1), imageCountMax)
        TrackBarEdit.TickFrequency = 1
        LabelEditCountMax.Text = imageCountMax.ToString        'サンプル

        ' 編集画面の初期値を設定する
        TextEditStart.Text = "1"
        ' By default the edit range is all captured frames, played at the capture frame rate.
        TextEditEnd.Text = imageCountMax.ToString
        TextEditFPS.Text = Text_fps.Text

        ' Draws directly onto the control surface, so the image is not kept by PictureEdit and a
        ' later repaint can replace it.
        PictureEdit.CreateGraphics.DrawImage(bmpTrim(TrackBarEdit.Value), 0, 0)
        PictureEdit.Width = bmpTrim(TrackBarEdit.Value).Width
        PictureEdit.Height = bmpTrim(TrackBarEdit.Value).Height

    End Sub

    ''' トラックバーの操作による編集部の処理-------------------------
    '編集部のトラックバーのイベント
    Private Sub TrackBarEdit_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBarEdit.Scroll
        ' The Nothing check skips drawing for slots that the capture did not fill.
        LabelEditCountCurrent.Text = TrackBarEdit.Value.ToString
        If Not bmpTrim(TrackBarEdit.Value) Is Nothing Then
            PictureEdit.Width = bmpTrim(TrackBarEdit.Value).Width
            PictureEdit.Height = bmpTrim(TrackBarEdit.Value).Height
            ' DoEvents lets the repaint caused by the resize run first, so it does not wipe the
            ' frame drawn on the next line.
            Application.DoEvents()
            PictureEdit.CreateGraphics.DrawImage(bmpTrim(TrackBarEdit.Value), 0, 0)
        End If
    End Sub
    '編集開始はここより
    Private Sub ButtonEditStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles ButtonEditStart.Click
        ' Only the text box is set here; the preview and make steps read the range back from
        ' TextEditStart and TextEditEnd.
        TextEditStart.Text = TrackBarEdit.Value.ToString
    End Sub
    '編集終了はここで
    Private Sub ButtonEditEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles ButtonEditEnd.Click
        TextEditEnd.Text = TrackBarEdit.Value.ToString
    End Sub
    '編集部のプレビューの開始
    Private Sub ButtonEditPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEditPreview.Click
        ' There is nothing to preview until a capture has filled bmpTrim.
        If bmpTrim(1) Is Nothing Then Exit Sub
        Dim imgNo As Integer = integerVal(TextEditStart.Text)
        'プレビュー開始コマの設定
        If imgNo < 1 Then imgNo = 1
        ' The start frame is clamped to 1..imageCountMax, while the end frame is read unclamped in
        ' TimerPreview_Tick.
        If imgNo > imageCountMax Then imgNo = imageCountMax
        Me.PictureEdit.Width = bmpTrim(imgNo).Width
        Me.PictureEdit.Height = bmpTrim(imgNo).Height
        'プレビュー表示間隔の設定
        Dim frameInterval As Integer
        If Not IsNumeric(TextEditFPS.Text) OrElse CSng(TextEditFPS.Text) <= 0 Then TextEditFPS.Text = "1"
        ' The interval is 1000 divided by fps, rounded, so 15 fps gives 67 ms; a rate of 2000 fps
        ' or more rounds to 0 ms and is reset to 1 fps, or 1000 ms.
        frameInterval = CInt(1000 / CSng(TextEditFPS.Text))
        If frameInterval < 1 Then
            frameInterval = 1000
            TextEditFPS.Text = "1"
        End If
        TimerPreview.Interval = frameInterval
        ' imageCountPreview holds the frame that the next TimerPreview tick draws.
        imageCountPreview = imgNo  '次に表示するコマを設定
        TimerPreview.Enabled = True
    End Sub
    '編集部のプレビューの停止
    Private Sub ButtonEditPreviewStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles ButtonEditPreviewStop.Click
        TimerPreview.Enabled = False
    End Sub
    '編集部のプレビューのイベント
    Private Sub TimerPreview_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerPreview.Tick

        ' Each tick draws the pending frame, moves the edit bar to it, and then steps toward
        ' TextEditEnd.
        If Not bmpTrim(imageCountPreview) Is Nothing Then
            Using g As Graphics = PictureEdit.CreateGraphics
                g.DrawImage(bmpTrim(imageCountPreview), 0, 0)
            End Using
            TrackBarEdit.Value = imageCountPreview
        End If

        ' A start below the end plays forward and a start above the end plays backward; equal
        ' values redraw the same frame on every tick until stopped. For example, start 3 and end 5
        ' draws 3, 4 and 5; the counter then reaches 6, past the end, so it jumps back to 3 if
        ' repeat is on and otherwise stops the timer.
        If integerVal(TextEditStart.Text) < integerVal(TextEditEnd.Text) Then
            imageCountPreview += 1
            If imageCountPreview > integerVal(TextEditEnd.Text) Then
                If CheckEditRepeat.Checked Then
                    imageCountPreview = integerVal(TextEditStart.Text)
                Else
                    TimerPreview.Enabled = False
                End If
            End If
        ElseIf integerVal(TextEditStart.Text) > integerVal(TextEditEnd.Text) Then
            ' This branch mirrors the forward case: start 5 and end 3 draws 5, 4 and 3, after
            ' which 2 falls below the end.
            imageCountPreview -= 1
            If imageCountPreview < integerVal(TextEditEnd.Text) Then
                If CheckEditRepeat.Checked Then
                    imageCountPreview = integerVal(TextEditStart.Text)
                Else
                    TimerPreview.Enabled = False
                End If
            End If
        End If

    End Sub
    '編集部の作成
    Private Sub ButtonEditMake_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEditMake.Click

        ' The Fuchidori and auto-trimming options both need a transparent color, so either option
        ' without the transparent flag stops here with a message.
        If Not (CheckEditTransparentFlag.Checked) AndAlso _
        (CheckEditFuchidoriFlag.Checked) Then
            MessageBox.Show(Me, "ふちどりを行う場合は透過指定する必要が有ります", APPNAME, _
            MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        ElseIf Not (CheckEditTransparentFlag.Checked) AndAlso _
        (CheckEditTrimmingFlag.Checked) Then
            MessageBox.Show(Me, "自動透過トリミングを行う場合は透過指定する必要が有ります", APPNAME, _
            MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub

        ElseIf CheckEditTransparentFlag.Checked AndAlso _
        CheckEditFuchidoriFlag.Checked AndAlso _
        LabelEditTransparentText.Text = LabelEditFuchidoriText.Text Then
            'ふちどり色と透過色が同じになり、自動調整を拒否された場合
            If MessageBox.Show(Me, "透過色とふちどり色が同じ場合はふちどりが無視されます。" & _
                "ふちどり色を自動調整しますか?", APPNAME, _
                MessageBoxButtons.OKCancel, MessageBoxIcon.Information) <> _
            Windows.Forms.DialogResult.OK Then
                Exit Sub
            Else
                ' Both labels hold RRGGBB hex text, so equal strings mean equal colors. The
                ' adjustment moves blue one step toward the middle: FF becomes FE and 00 becomes
                ' 01, so the two colors then differ by one blue step.
                Dim ncolor(2) As Integer
                ncolor(0) = LabelEditFuchidori.ForeColor.R
                ncolor(1) = LabelEditFuchidori.ForeColor.G
                ncolor(2) = LabelEditFuchidori.ForeColor.B
                If ncolor(2) > 128 Then
                    ncolor(2) -= 1
                Else
                    ncolor(2) += 1
                End If
                LabelEditFuchidori.ForeColor = Color.FromArgb(ncolor(0), ncolor(1), ncolor(2))
                ' The text is rebuilt in the same RRGGBB format that the comparison uses, and
                ' DoEvents shows the new color before the long build starts.
                LabelEditFuchidoriText.Text = ncolor(0).ToString("X2") & ncolor(1).ToString("X2") & _
                ncolor(2).ToString("X2")
                Application.DoEvents()
            End If
        End If

        ' Editing, playback and download are locked during the build. editGifAnimation re-enables
        ' editing only on failure; on success, playback keeps it locked until stop is pressed.
        editEnable(False)
        ButtonPlayAnima.Enabled = False
        ButtonStopAnima.Enabled = False
        ButtonDownload.Enabled = False

        ' The frame preview timer is stopped so it does not draw into PictureEdit during the build
        ' and playback.
        TimerPreview.Enabled = False
        '作成開始
        editGifAnimation()

    End Sub

    Private Sub editGifAnimation()
        '作成中
        showInformation("作成中")
        showTitle("----")

        ' A fresh timestamped name is made and logged first, so the existence check below reflects
        ' only this run's output. The steps then run in this fixed order on the shared form state.
        makeTmpFilenameAnimaGIF()
        preMake()
        compressColor()
        fuchidori()
        AutoTrimming()
        MakeGifAnimation()

        ' Success is judged only by whether the output file exists, because the steps return
        ' nothing here.
        If File.Exists(tmpAnimaGifName) Then
            ' gifPreview locks the edit controls and plays the new file, and viewFilesize reads
            ' the file's size.
            gifPreview()
            viewFilesize()

            showInformation("作成されました")
            ButtonDownload.Visible = True
            ButtonDownload.Enabled = True
            ButtonPlayAnima.Visible = True
            ButtonStopAnima.Visible = True
            ButtonPlayAnima.Enabled = True
            ButtonStopAnima.Enabled = True
            ButtonDownload.Enabled = True
        Else
            'エラーダイアログ
            MessageBox.Show(Me, "GIFアニメーションファイルが作成できませんでした。", _
            APPNAME, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' On failure the edit controls are enabled again so the settings can be changed and
            ' the build retried.
            editEnable(True)
        End If
        showTitle("")
    End Sub

    '編集部の最適化作成
    Private Sub ButtonEditMakeComp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEditMakeComp.Click
        ' The confirmation appears only when the transparent or Fuchidori option is on; cancelling
        ' leaves all controls as they were.
        If (CheckEditTransparentFlag.Checked OrElse CheckEditFuchidoriFlag.Checked) AndAlso _
        MessageBox.Show(Me, "最適化作成の場合は透過指定およびふちどりは無視されます。続行しますか?", APPNAME, _
        MessageBoxButtons.OKCancel, MessageBoxIcon.Information) <> Windows.Forms.DialogResult.OK Then Exit Sub

        editEnable(False)
        ButtonPlayAnima.Enabled = False
        ButtonStopAnima.Enabled = False
        ButtonDownload.Enabled = False

        TimerPreview.Enabled = False
        '作成開始
        editGifAnimationComp()
    End Sub

    Private Sub editGifAnimationComp()
        '作成中
        showInformation("作成中")
        showTitle("----")

        makeTmpFilenameAnimaGIF()

        ' Follows the same flow as editGifAnimation, but adds preMakeComp after preMake and
        ' CompressThinOut after compressColor, and uses MakeGifAnimation256 as the writer;
        ' fuchidori and AutoTrimming are not called.
        preMake()
        preMakeComp()
        compressColor()
        CompressThinOut()
        MakeGifAnimation256()

        If File.Exists(tmpAnimaGifName) Then
            gifPreview()
            viewFilesize()

            showInformation("作成されました")
            ButtonDownload.Visible = True
            ButtonDownload.Enabled = True
            ButtonPlayAnima.Visible = True
            ButtonStopAnima.Visible = True
            ButtonPlayAnima.Enabled = True
            ButtonStopAnima.Enabled = True
            ButtonDownload.Enabled = True
        Else
            'エラーダイアログ
            MessageBox.Show(Me, "GIFアニメーションファイルが作成できませんでした。", APPNAME, MessageBoxButtons.OK, MessageBoxIcon.Error)
            editEnable(True)
        End If
        showTitle("")
    End Sub

    Private Sub gifPreview()
        ' Editing stays disabled while the GIF plays, and ButtonStopAnima_Click enables it again.
        editEnable(False)
        playAnimation(tmpAnimaGifName)
    End Sub

    '自動アニメの再生
    Private Sub ButtonPlayAnima_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPlayAnima.Click
        ' The frame preview is stopped first because both it and GIF playback draw into
        ' PictureEdit.
        TimerPreview.Enabled = False
        editEnable(False)
        playAnimation(tmpAnimaGifName)
    End Sub

    'アニメーションの停止
    Private Sub ButtonStopAnima_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStopAnima.Click
        ' Stops advancing frames; the current frame stays visible because animatedImage is kept
        ' and still painted.
        TimerAnima.Enabled = False
        editEnable(True)
    End Sub

    '編集部の操作可/不可
    Private Sub editEnable(ByVal flag As Boolean)
        ' A single switch for every edit and trim control, used to lock them during builds and
        ' playback and unlock them afterward.
        TrackBarEdit.Enabled = flag
        ButtonEditStart.Enabled = flag
        ButtonEditEnd.Enabled = flag
        TextEditStart.Enabled = flag
        TextEditEnd.Enabled = flag
        TextEditFPS.Enabled = flag
        CheckEditRepeat.Enabled = flag
        ButtonEditPreview.Enabled = flag
        ButtonEditPreviewStop.Enabled = flag
        ButtonEditMake.Enabled = flag
        ButtonEditMakeComp.Enabled = flag
        ButtonStillSave.Enabled = flag
        ComboBoxStillSave.Enabled = flag
        ButtonEditTransparent.Enabled = flag
        ButtonEditFuchidori.Enabled = flag
        CheckEditTransparentFlag.Enabled = flag
        CheckEditFuchidoriFlag.Enabled = flag
        ComboEditFuchidoriNum.Enabled = flag
        CheckEditTrimmingFlag.Enabled = flag
        TrackBarTrim.Enabled = flag
        ButtonTrimApply.Enabled = flag
        TrackBarTrimLeft.Enabled = flag
        TrackBarTrimRight.Enabled = flag
        TrackBarTrimTop.Enabled = flag
        TrackBarTrimBottom.Enabled = flag
        TrackBarTrimBackColor.Enabled = flag
    End Sub

    ''------------------------------------------------------------------------
    '編集後のファイルサイズをラベルに張る
    Private Sub viewFilesize()
        Dim fini As New FileInfo(tmpAnimaGifName)
        Dim filesize As Long

        ' The size is formatted with thousands separators, so 1234567 becomes 1,234,567.
        filesize = fini.Length
        Label_filesize.Visible = True
        Label_filesize.Text = "ファイルサイズ: " & Format(filesize, "#,##0") & " バイト"
    End Sub

    'ダウンロードを押したとき  ---------------------------
    Private Sub ButtonDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDownload.Click
        Dim filename_tmp As String
        filename_tmp = "dummy.dat"
        Dim extName As String = ""

        ' 名前を付けて保存ダイアログボックスの作成
        showInformation("")
        Dim f As New SaveFileDialog()

        f.Filter = "GIFファイル(*.gif)|*.gif|すべてのファイル(*.*)|*.*"

        ' [名前を付けて保存]ダイアログボックスを表示する
        If f.ShowDialog() = DialogResult.OK Then

            ' The extension is taken from the last dot and lowercased: a.GIF is kept as is, a
            ' becomes a.gif, and a.png becomes a.png.gif.
            If f.FileName.IndexOf("."c) > 0 Then extName = f.FileName.Substring(f.FileName.LastIndexOf("."c)).ToLower
            If extName = ".gif" Then
                filename_tmp = f.FileName
            Else
                filename_tmp = f.FileName & ".gif"
            End If

            ' The temporary GIF is copied rather than moved, so playback and later downloads still
            ' use it; an existing target file is overwritten.
            File.Copy(tmpAnimaGifName, filename_tmp, True)
            '保存したファイル名をメッセージで表示する
            MessageBox.Show(Me, filename_tmp & " で保存しました", APPNAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    '情報メッセージの表示
    Private Sub showInformation(ByVal str As String)
        ' Both info labels show the same message, and DoEvents lets them repaint while long
        ' synchronous work such as the GIF build holds the UI thread.
        LabelInfo.Text = str
        LabelInfoEdit.Text = str
        Application.DoEvents()
    End Sub

    'タイトルバーの表示
    Private Sub showTitle(ByVal str As String)
        ' The title bar shows the message in front of APPNAME, and an empty message leaves only a
        ' leading space before it.
        Me.Text = str & " " & APPNAME
        Application.DoEvents()
    End Sub

    '常に手前に表示します clicked
    Private Sub CheckTopMost_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckTopMost.CheckedChanged
        If CheckTopMost.Checked Then
            ' Dialog1's always-on-top setting follows the checkbox.
            Dialog1.TopMost = True
        Else
            Dialog1.TopMost = False
        End If
    End Sub

    ''アニメーションgifの一時保存ファイル名を作成する
    Private Sub makeTmpFilenameAnimaGIF()
        Dim stamp As Date = Now
        ' The name is built from the current time using fixed-width fields: a four-digit year, two
        ' digits each for month through second, and three digits for milliseconds. Names therefore
        ' sort by time, and two calls at least a millisecond apart get different names. The path
        ' is logged so unlinkTmpFilelog can remove it.
        tmpAnimaGifName = tmpDirectory & "\anima" & stamp.Year.ToString("0###") & stamp.Month.ToString("0#") & stamp.Day.ToString("0#") & stamp.Hour.ToString("0#") & stamp.Minute.ToString("0#") & stamp.Second.ToString("0#") & stamp.Millisecond.ToString("0##") & ".gif"
        '一時テンポラリファイルの記録
        makeTmpFilelog(tmpAnimaGifName)
    End Sub

    ''静止gifの一時保存ファイル名を作成する
    Private Sub makeTmpFilenameStillGIF()
        Dim stamp As Date = Now
        ' Uses the same scheme with a still prefix; the GIF, PNG and JPG variants differ only in
        ' extension and in the field they set.
        tmpStillGifName = tmpDirectory & "\still" & stamp.Year.ToString("0###") & stamp.Month.ToString("0#") & stamp.Day.ToString("0#") & stamp.Hour.ToString("0#") & stamp.Minute.ToString("0#") & stamp.Second.ToString("0#") & stamp.Millisecond.ToString("0##") & ".gif"
        '一時テンポラリファイルの記録
        makeTmpFilelog(tmpStillGifName)
    End Sub

    ''PNG保存における静止画一時保存ファイル名を作成する
    Private Sub makeTmpFilenameStillPNG()
        Dim stamp As Date = Now
        tmpStillPngName = tmpDirectory & "\still" & stamp.Year.ToString("0###") & stamp.Month.ToString("0#") & stamp.Day.ToString("0#") & stamp.Hour.ToString("0#") & stamp.Minute.ToString("0#") & stamp.Second.ToString("0#") & stamp.Millisecond.ToString("0##") & ".png"
        '一時テンポラリファイルの記録
        makeTmpFilelog(tmpStillPngName)
    End Sub

    ''JPEG保存における静止画一時保存ファイル名を作成する
    Private Sub makeTmpFilenameStillJPG()
        Dim stamp As Date = Now
        tmpStillJpgName = tmpDirectory & "\still" & stamp.Year.ToString("0###") & stamp.Month.ToString("0#") & stamp.Day.ToString("0#") & stamp.Hour.ToString("0#") & stamp.Minute.ToString("0#") & stamp.Second.ToString("0#") & stamp.Millisecond.ToString("0##") & ".jpg"
        '一時テンポラリファイルの記録
        makeTmpFilelog(tmpStillJpgName)
    End Sub

    '一時ファイルを記録する
    Private Sub makeTmpFilelog(ByVal tmpfilePath As String)
        ' Opens the log in append mode, creating it if it is missing, and adds one path per line.
        Dim sw As New StreamWriter(tmpDirectory & "\" & TMPFILELOG _
                , True)    'アペンド
        sw.WriteLine(tmpfilePath)
        sw.Close()
    End Sub

    '一時ファイルを記録をもとに削除する
    Private Sub unlinkTmpFilelog()
        ' Deletes each logged path that still exists, skipping missing ones, and then deletes the
        ' log itself, so the next run starts with an empty list.
        If File.Exists(tmpDirectory & "\" & TMPFILELOG) Then
            Using sr As New StreamReader(tmpDirectory & "\" & TMPFILELOG)
                While sr.Peek() >= 0
                    Dim tmpfile As String = sr.ReadLine()
                    If File.Exists(tmpfile) Then File.Delete(tmpfile)
                End While
            End Using
            If File.Exists(tmpDirectory & "\" & TMPFILELOG) Then File.Delete(tmpDirectory & "\" & TMPFILELOG)
        End If
    End Sub

    '--------------------------------------------------
    ''アニメーションGIFの再生------------------
    Private Sub playAnimation(ByVal giffilename As String)
        ' Playback stops before the old image is disposed, so IncreaseFrame cannot select a frame
        ' on a disposed bitmap.
        TimerAnima.Enabled = False
        If Not animatedImage Is Nothing Then
            'Dispose メソッドを呼び出して、animatedImage が保持しているリソースを解放する
            animatedImage.Dispose()
            ' The counters restart for the new file: LoopCnt counts passes from 1, and FrameCount
            ' is the 1-based number of the frame on screen.
            LoopCnt = 1
            FrameCount = 0
            AnimationFlag = False
            Dimension = Nothing
        End If
        Try
            ' On a load error animatedImage stays Nothing, so the paint handler draws nothing and
            ' the later steps are skipped.
            animatedImage = New Bitmap(giffilename)
        Catch ex As Exception
            animatedImage = Nothing
            MessageBox.Show(Me, "アニメーションGIFファイルが再生できません。" & ex.Message, APPNAME, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        'FrameDimensionsList プロパティから、フレームディメンション ID を取得する
        Dimension = New System.Drawing.Imaging.FrameDimension(animatedImage.FrameDimensionsList(0))

        'Bitmap.GetFrameCount で指定されたディメンションのフレーム数を取得する
        MaxFrameCount = animatedImage.GetFrameCount(Dimension)

        'FrameDelays(フレームの数 - 1) As Integer を宣言する
        ReDim FrameDelays(MaxFrameCount - 1)

        'Bitmap.GetPropertyItem に PropertyTagFrameDelay、PropertyTagLoopCount を渡し、
        'PropertyItem.Value 配列を取得する
        'Delay by 1/100 sec　before proceding to next page.
        PItemDelay = animatedImage.GetPropertyItem(PropertyTagFrameDelay)
        PItemLenDelay = PItemDelay.Len
        'Loop count  0:LOOP forever
        PItemLoopCnt = animatedImage.GetPropertyItem(PropertyTagLoopCount) 'Get Loop count
        PItemLenLoop = PItemLoopCnt.Len

        '配列番号 0 からフレームの数 - 1 までループ LoopCounter で処理を繰り返す
        '途中、(LoopCounter * 4) の値に変数を宣言し (ここでは curOffset とします)、
        'BitConverter.ToXxx で、各フレームのディレイ値を FrameDelays 配列に格納する
        For LoopCounter As Integer = 0 To MaxFrameCount - 1
            Dim curOffset As Integer = LoopCounter * 4
            ' Each frame delay is a 4-byte integer in hundredths of a second, so frame n starts at
            ' byte n*4. Where the item holds only the selected frame's delay (libgdiplus), that
            ' frame is selected and its item read.
            If curOffset + 4 > PItemDelay.Value.Length Then
                animatedImage.SelectActiveFrame(Dimension, LoopCounter)
                PItemDelay = animatedImage.GetPropertyItem(PropertyTagFrameDelay)
                curOffset = 0
            End If
            ' For example, with all delays in one item, frame 2's delay is the Int32 at bytes
            ' 8..11.
            FrameDelays(LoopCounter) = BitConverter.ToInt32(PItemDelay.Value, curOffset)
        Next LoopCounter
        'PItemLoopCnt.Value を Short 型変数に取得する。
        MaxLoopCnt = BitConverter.ToInt16(PItemLoopCnt.Value, 0)

        '選択されたフレームの表示
        animatedImage.SelectActiveFrame(Dimension, 0)
        ' The first frame is drawn at once, and FrameCount = 1 records it so the first tick moves
        ' to frame 2.
        Me.PictureEdit.CreateGraphics.DrawImage(animatedImage, 0, 0)
        Me.PictureEdit.Width = animatedImage.Width
        Me.PictureEdit.Height = animatedImage.Height
        FrameCount = 1
        ' Delays are in hundredths of a second, so multiplying by 10 gives milliseconds: a delay
        ' of 10 becomes 100 ms.
        TimerAnima.Interval = FrameDelays(0) * 10
        TimerAnima.Enabled() = True
        ' AnimationFlag gates TimerAnima_Tick and is cleared when a finite loop count runs out.
        AnimationFlag = True
    End Sub

    Private Sub IncreaseFrame()
        ' With a nonzero loop count, playback stops on the last frame of the last pass. For
        ' example, 3 frames with a loop count of 2 show 1, 2 and 3, then LoopCnt becomes 2 and 1,
        ' 2 and 3 play again, and then this check stops the timer. A loop count of 0 never stops.
        If MaxLoopCnt <> 0 AndAlso LoopCnt = MaxLoopCnt _
        AndAlso FrameCount = MaxFrameCount Then
            TimerAnima.Enabled = False
            AnimationFlag = False
            Return
        End If

        If FrameCount = MaxFrameCount Then
            LoopCnt += 1
            FrameCount = 1
        Else
            FrameCount += 1
        End If

        ' If frame selection fails, the exception is ignored and the previously selected frame is
        ' painted again.
        Try
            animatedImage.SelectActiveFrame(Dimension, FrameCount - 1)
        Catch ex As Exception
        End Try
        ' Each frame's own delay sets the wait before the next advance.
        TimerAnima.Interval = FrameDelays(FrameCount - 1) * 10
        '再描画
        Me.Invalidate(True)
        ' Invalidating the control makes previewBoxPaint draw the newly selected frame.
        Me.PictureEdit.Invalidate()
    End Sub

    'タイマーコントロールの設定
    Private Sub TimerAnima_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerAnima.Tick
        ' Ticks that arrive after a finite loop has ended do nothing.
        If AnimationFlag = True Then
            IncreaseFrame()
        End If
    End Sub
    'ペイントイベント
    Private Sub previewBoxPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureEdit.Paint
        If Not animatedImage Is Nothing Then
            ' Draws the active frame of the loaded GIF on every repaint, which is how
            ' IncreaseFrame's frame changes reach the screen.
            e.Graphics.DrawImage(animatedImage, 0, 0)
        End If
    End Sub
    ''-------------------
    '透過色を指定する
    Private Sub ButtonEditTransparent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEditTransparent.Click
        ' The red label marks that color picking is active, and picking continues until
        ' PictureEdit is clicked.
        LabelEditTransparentText.BackColor = Color.Red
        TimerEditTransparent.Enabled = True
    End Sub
    'タイマーイベント
    Private Sub TimerEditTransparent_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerEditTransparent.Tick
        Dim hDCw As IntPtr

        ' Samples the desktop pixel under the cursor on each tick. GetPixel returns a COLORREF
        ' with red in the low byte, green in the next and blue in the third, so &H00FF8000 gives
        ' red 00, green 80 and blue FF, shown as 0080FF.
        hDCw = GetWindowDC(GetDesktopWindow())
        animaTransparentColor = GetPixel(hDCw, _
        Cursor.Position.X, Cursor.Position.Y)
        ReleaseDC(GetDesktopWindow(), hDCw)
        LabelEditTransparent.ForeColor = _
        Color.FromArgb(animaTransparentColor And &HFF, _
        (animaTransparentColor And &HFF00) >> 8, _
        (animaTransparentColor And &HFF0000) >> 16)
        LabelEditTransparentText.Text = (animaTransparentColor And &HFF).ToString("X2") & _
        ((animaTransparentColor And &HFF00) >> 8).ToString("X2") & _
        ((animaTransparentColor And &HFF0000) >> 16).ToString("X2")
    End Sub
    'クリックイベント
    Private Sub PictureEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureEdit.Click
        ' Clicking ends picking, so the color kept is the one sampled at the last tick under the
        ' cursor.
        TimerEditTransparent.Enabled = False
        LabelEditTransparentText.BackColor = Color.Transparent
    End Sub

    'ふちどり色を指定する
    Private Sub ButtonEditFuchidori_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEditFuchidori.Click

        If ColorDialog1.ShowDialog = DialogResult.OK Then
            ' The chosen color is shown as RRGGBB text, the same layout as the transparent color
            ' text that ButtonEditMake_Click compares against.
            LabelEditFuchidori.ForeColor = ColorDialog1.Color
            LabelEditFuchidoriText.Text = ColorDialog1.Color.R.ToString("X2") & _
            ColorDialog1.Color.G.ToString("X2") & _
            ColorDialog1.Color.B.ToString("X2")
        End If

    End Sub


End Class
