' Captures screen regions into numbered image slots, lets the user crop every captured image with
' four sliders, and handles the form's startup, shutdown, resizing, tab and settings events. A
' still capture fills slot bmpOrg(n), stores an untrimmed copy in bmpTrim(n), and rescales the
' trim sliders from the size of slot 1. Slider moves call TrimLineDraw, which repaints the image
' and overlays XOR guide lines. ButtonTrimApply_Click then rebuilds every bmpTrim slot from bmpOrg
' with that rectangle. integerVal parses every numeric text box, and its lenient parsing sets how
' typed values are read everywhere here.
Imports System.Drawing.Imaging
Imports System.Threading


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Captured images indexed 1..IMAGESHEETS; the shown loops never use index 0. Nothing marks an
    ''' empty slot, and slot counting stops at the first Nothing, so captured slots are expected to
    ''' be contiguous from 1.
    ''' </summary>
    Dim bmpOrg(IMAGESHEETS) As Bitmap 'トリミング前データ
    ''' <summary>
    ''' Trimmed copies, one per bmpOrg slot. Each is rebuilt from bmpOrg rather than from the
    ''' previous trim, so applying a crop again never compounds earlier crops.
    ''' </summary>
    Dim bmpTrim(IMAGESHEETS) As Bitmap 'トリミング後データ

    Dim tmpAnimaGifName As String = ""
    Dim tmpStillGifName As String = ""
    Dim tmpStillPngName As String = ""
    Dim tmpStillJpgName As String = ""

    ''' <summary>
    ''' GDI+ property item IDs for a GIF's per-frame delay and loop count, used when reading or
    ''' writing animated GIF metadata.
    ''' </summary>
    Dim PropertyTagFrameDelay As Integer = &H5100
    Dim PropertyTagLoopCount As Integer = &H5101
    Dim LoopCnt As Integer = 1
    Dim FrameCount As Integer = 0

    ''' <summary>
    ''' Per-slot buffers with the same IMAGESHEETS + 1 length as bmpOrg, so one slot index addresses
    ''' all of them.
    ''' </summary>
    Dim compBmp(IMAGESHEETS) As Bitmap
    Dim animaGifBuf(IMAGESHEETS)() As Byte
    Dim animaGifBuf32(IMAGESHEETS)() As Int32
    Dim animaGifBufOk(IMAGESHEETS) As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Takes one still capture into a slot, then resets the trim sliders and preview to match. The
    ''' animation timer is stopped first, and the capture button is disabled until the end so that a
    ''' second click cannot start while this one runs.
    ''' </summary>
    Friend Sub ButtonStill_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonStill.Click
        Dim maxC As Integer
        Dim sheet As Integer
        Dim i As Integer

        ' タイマー停止
        TimerAnima.Enabled = False

        ButtonStill.Enabled = False
        PanelStill.BackColor = Color.Tomato
        Dialog1.ButtonCap.BackColor = Color.Red
        ' Pumps messages so the red/tomato busy colours are painted before the screen copy;
        ' otherwise they might only appear after the work is done.
        Application.DoEvents()

        ' 空いている画像番号を探す
        For sheet = 1 To IMAGESHEETS
            ' Picks the lowest empty slot. If all slots are full, imageCount keeps whatever value
            ' it already had.
            If bmpOrg(sheet) Is Nothing Then
                imageCount = sheet
                Exit For
            End If
        Next

        maxC = integerVal(TextStillNext.Text)
        ' A valid "next" number lower than the free slot overrides it and overwrites an existing
        ' capture; 0 or a non-number is ignored. Example: slots 1..5 full, text "3" → slot 3 is
        ' retaken.
        If imageCount > maxC AndAlso maxC >= 1 Then
            imageCount = maxC
        End If
        ' イメージデータはトリミング前の大型データとして一旦保存してから、
        ' そのデータをもとにトリミングデータを生成する
        ' この処理はディスクI/Oを極力抑えて処理効率を高めるため

        ' キャプチャする画像の設定
        rc.Width = integerVal(Text_width.Text)
        rc.Height = integerVal(Text_height.Text)
        rc.X = integerVal(Text_x.Text)
        rc.Y = integerVal(Text_y.Text)

        ' 撮影
        bmpOrg(imageCount) = New Bitmap(rc.Width, rc.Height, PixelFormat.Format32bppArgb)
        ' CopyFromScreen copies the screen pixels at the given offset into the new 32bpp ARGB
        ' bitmap, starting at its top-left corner.
        Using gh As Graphics = Graphics.FromImage(bmpOrg(imageCount))
            gh.CopyFromScreen(rc.X, rc.Y, 0, 0, rc.Size, CopyPixelOperation.SourceCopy)
        End Using
        '　撮影後bmpTrimの存在をチェックしbmpTrimのメモリを破棄
        bmpTrim(imageCount) = Nothing
        ' The trim slot starts as a full clone of the new capture, so an untrimmed image is
        ' available before any crop is applied.
        If bmpOrg(imageCount) Is Nothing = False Then
            bmpTrim(imageCount) = CType(bmpOrg(imageCount).Clone, Bitmap)
        End If

        ' 撮影済み枚数を数える
        For i = 1 To IMAGESHEETS
            If bmpOrg(i) Is Nothing Then
                imageCountMax = i - 1
                Exit For
            End If
        Next

        ' Advances to the slot after the one just taken and shows it as the suggested next number,
        ' which the user may edit before the next capture.
        imageCount += 1

        TextStillNext.Text = imageCount.ToString

        'スクロール再設定
        'TrackBarTrim
        TrackBarTrim.Minimum = 1
        ' imageCountMax is the last slot before the first gap. The trim scrubber covers only
        ' 1..imageCountMax.
        TrackBarTrim.Maximum = imageCountMax
        TrackBarTrim.SetRange(1, imageCountMax)
        ' Mono's SetRange does not pull Value into the new range, as .NET does.
        TrackBarTrim.Value = Math.Min(Math.Max(TrackBarTrim.Value, 1), imageCountMax)
        TrackBarTrim.TickFrequency = 1
        LabelTrimCountMax.Text = imageCountMax.ToString
        'TrackBarTrimLeft
        TrackBarTrimLeft.Width = bmpOrg(1).Width + 2 + 14 + 14
        TrackBarTrimLeft.Minimum = 0
        TrackBarTrimLeft.Maximum = bmpOrg(1).Width + 1
        TrackBarTrimLeft.SetRange(0, bmpOrg(1).Width + 1)
        TrackBarTrimLeft.TickFrequency = 1
        TrackBarTrimLeft.Value = 0
        'TrackBarTrimRight
        TrackBarTrimRight.Width = bmpOrg(1).Width + 2 + 14 + 14
        TrackBarTrimRight.Minimum = 0
        TrackBarTrimRight.Maximum = bmpOrg(1).Width + 1
        TrackBarTrimRight.SetRange(0, bmpOrg(1).Width + 1)
        TrackBarTrimRight.TickFrequency = 1
        TrackBarTrimRight.Value = bmpOrg(1).Width + 1
        ' Keeps the right-side label positioned relative to the slider's far end, which moves as
        ' the slider's width follows the image width.
        LabelTrimRight.Location = New System.Drawing.Point(TrackBarTrimRight.Width - 264 + 325, 101)
        'TrackBarTrimTop
        TrackBarTrimTop.Height = bmpOrg(1).Height + 2 + 14 + 14
        TrackBarTrimTop.Minimum = 0
        TrackBarTrimTop.Maximum = bmpOrg(1).Height + 1
        TrackBarTrimTop.SetRange(0, bmpOrg(1).Height + 1)
        TrackBarTrimTop.TickFrequency = 1
        TrackBarTrimTop.Value = bmpOrg(1).Height + 1
        'TrackBarTrimBottom
        TrackBarTrimBottom.Height = bmpOrg(1).Height + 2 + 14 + 14
        TrackBarTrimBottom.Minimum = 0
        TrackBarTrimBottom.Maximum = bmpOrg(1).Height + 1
        TrackBarTrimBottom.SetRange(0, bmpOrg(1).Height + 1)
        TrackBarTrimBottom.TickFrequency = 1
        TrackBarTrimBottom.Value = 0
        ' Vertical sliders have their minimum at the bottom, so Top starts at H+1 (no crop) and
        ' Bottom at 0. The bottom label is placed from the slider's height.
        LabelTrimBottom.Location = New System.Drawing.Point(25, TrackBarTrimBottom.Height - 114 + 245)
        'サイズ
        LabelTrimSize.Text = "サイズ W:" & bmpOrg(1).Width.ToString & " H:" & bmpOrg(1).Height.ToString
        'ピクチャ
        PictureTrim.CreateGraphics().DrawImage(bmpOrg(TrackBarTrim.Value), 0, 0)
        ' CreateGraphics paints directly onto the control without persisting. A later repaint can
        ' erase this, which is why tab switches call TrimLineDraw again.
        PictureTrim.Width = bmpOrg(TrackBarTrim.Value).Width
        PictureTrim.Height = bmpOrg(TrackBarTrim.Value).Height

        editInitial()
        editEnable(True)
        ButtonAmebaUpload.Enabled = True
        ButtonFtpUpload.Enabled = True

        ' Keeps pumping messages for about 100 ms before the busy colours are reset, so the
        ' finished state is visible.
        stopwatchDoevent(100)

        Dialog1.ButtonCap.BackColor = Color.Transparent
        PanelStill.BackColor = Color.WhiteSmoke
        ButtonStill.Enabled = True
    End Sub

    Private Sub TrackBarTrim_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBarTrim.Scroll
        ' Changing the shown image also redraws the crop lines, because TrimLineDraw always
        ' repaints the current image first.
        LabelTrimCountCurrent.Text = TrackBarTrim.Value.ToString
        TrimLineDraw()

    End Sub

    Private Sub TrackBarTrimLeft_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBarTrimLeft.Scroll
        ' Left must stay at least 2 below Right so that the crop width Right − Left − 1 is never
        ' below 1.
        If TrackBarTrimLeft.Value > TrackBarTrimRight.Value - 2 Then
            TrackBarTrimLeft.Value = TrackBarTrimRight.Value - 2
        End If
        LabelTrimLeft.Text = "左側:" & TrackBarTrimLeft.Value.ToString
        TrimLineDraw()
    End Sub

    Private Sub TrackBarTrimRight_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBarTrimRight.Scroll
        ' The same 2-step gap rule as for Left, enforced from the other side.
        If TrackBarTrimRight.Value < TrackBarTrimLeft.Value + 2 Then
            TrackBarTrimRight.Value = TrackBarTrimLeft.Value + 2
        End If
        ' Shows the crop from the right edge. With W=100, Right=91 → 101 − 91 = 10 columns cut.
        LabelTrimRight.Text = "右側:" & (bmpOrg(1).Width + 1 - TrackBarTrimRight.Value).ToString
        TrimLineDraw()
    End Sub

    Private Sub TrackBarTrimTop_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBarTrimTop.Scroll
        ' Top must stay at least 2 above Bottom, so the height Top − Bottom − 1 is at least 1.
        If TrackBarTrimTop.Value < TrackBarTrimBottom.Value + 2 Then
            TrackBarTrimTop.Value = TrackBarTrimBottom.Value + 2
        End If
        ' Shows rows cut from the top, counted down from the H+1 "no crop" end. With H=80, Top=71
        ' → 10.
        LabelTrimTop.Text = (bmpOrg(1).Height + 1 - TrackBarTrimTop.Value).ToString
        TrimLineDraw()

    End Sub
    Private Sub TrackBarTrimBottom_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBarTrimBottom.Scroll
        ' Mirrors the Top rule, so Bottom can never reach within 2 of Top.
        If TrackBarTrimBottom.Value > TrackBarTrimTop.Value - 2 Then
            TrackBarTrimBottom.Value = TrackBarTrimTop.Value - 2
        End If
        LabelTrimBottom.Text = "下側:" & TrackBarTrimBottom.Value.ToString
        TrimLineDraw()
    End Sub

    Private Sub TrimLineDraw()
        ' Draws the current image in PictureTrim with XOR guide lines where each crop edge lies.
        ' It does nothing if the selected slot is empty.
        If bmpOrg(TrackBarTrim.Value) Is Nothing Then
        Else
            PictureTrim.Width = bmpOrg(TrackBarTrim.Value).Width
            PictureTrim.Height = bmpOrg(TrackBarTrim.Value).Height
            ' Lets the resize take effect before drawing, so the image is not painted onto the old
            ' client size.
            Application.DoEvents()
            ' ラインをクリア 
            Using g As Graphics = PictureTrim.CreateGraphics()
                ' Repainting the image wipes any earlier guide lines. Because DrawReversibleLine
                ' XORs, skipping this would let a second draw erase the lines instead.
                g.DrawImage(bmpOrg(TrackBarTrim.Value), 0, 0)
            End Using
            ' 縦左線 
            If TrackBarTrimLeft.Value <> 0 Then
                ' DrawReversibleLine takes screen coordinates, hence PointToScreen. The line sits
                ' at x = Left − 1, so the kept columns start at x = Left; Left=10 draws at x=9 and
                ' keeps column 10 onward.
                Dim lineFrom As Point = PictureTrim.PointToScreen(New Point(TrackBarTrimLeft.Value - 1, 0))
                Dim lineTo As Point = PictureTrim.PointToScreen(New Point(TrackBarTrimLeft.Value - 1, bmpOrg(1).Height))
                ControlPaint.DrawReversibleLine(lineFrom, lineTo, Color.Black)
            End If
            ' 縦右線 
            If TrackBarTrimRight.Value <> bmpOrg(1).Width + 1 Then
                ' At x = Right − 1 the line lies just past the last kept column: Left=10, Right=51
                ' keeps columns 10..49 and draws at 50.
                Dim lineFrom As Point = PictureTrim.PointToScreen(New Point(TrackBarTrimRight.Value - 1, 0))
                Dim lineTo As Point = PictureTrim.PointToScreen(New Point(TrackBarTrimRight.Value - 1, bmpOrg(1).Height))
                ControlPaint.DrawReversibleLine(lineFrom, lineTo, Color.Black)
            End If
            ' 横上線 
            If TrackBarTrimTop.Value <> bmpOrg(1).Height + 1 Then
                ' Slider value T maps to row H − T. With H=80, T=71 the line is at y=9, just above
                ' the first kept row 10.
                Dim lineFrom As Point = PictureTrim.PointToScreen(New Point(0, bmpOrg(1).Height - TrackBarTrimTop.Value))
                Dim lineTo As Point = PictureTrim.PointToScreen(New Point(bmpOrg(1).Width, bmpOrg(1).Height - TrackBarTrimTop.Value))
                ControlPaint.DrawReversibleLine(lineFrom, lineTo, Color.Black)
            End If
            ' 横下線 
            If TrackBarTrimBottom.Value <> 0 Then
                ' Bottom value B maps to row H − B. With H=80, B=20 the line is at y=60, just
                ' below the last kept row 59.
                Dim lineFrom As Point = PictureTrim.PointToScreen(New Point(0, bmpOrg(1).Height - TrackBarTrimBottom.Value))
                Dim lineTo As Point = PictureTrim.PointToScreen(New Point(bmpOrg(1).Width, bmpOrg(1).Height - TrackBarTrimBottom.Value))
                ControlPaint.DrawReversibleLine(lineFrom, lineTo, Color.Black)
            End If
            'サイズ
            LabelTrimSize.Text = "サイズ W:" & TrackBarTrimRight.Value - TrackBarTrimLeft.Value - 1 & " H:" & TrackBarTrimTop.Value - TrackBarTrimBottom.Value - 1
        End If

    End Sub

    ''' <summary>
    ''' Crops every captured slot to the slider rectangle and writes the result to bmpTrim. The
    ''' button is disabled while this runs because the loop pumps messages.
    ''' </summary>
    Private Sub ButtonTrimApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonTrimApply.Click
        Dim width As Integer
        Dim height As Integer
        Dim leftEnd As Integer
        Dim topEnd As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        ButtonTrimApply.Enabled = False

        Application.DoEvents()
        ' サイズ設定
        width = TrackBarTrimRight.Value - TrackBarTrimLeft.Value - 1
        ' Same formulas as the size label. Left=10, Right=51, Top=71, Bottom=20 give 40×50.
        height = TrackBarTrimTop.Value - TrackBarTrimBottom.Value - 1

        ' The first kept column equals Left, because the guide line sits at Left − 1.
        leftEnd = TrackBarTrimLeft.Value
        ' Converts the bottom-up Top value to a top-down row: H=80, Top=71 → 80 − 71 + 1 = 10.
        ' With no crop (Top=81) this gives row 0.
        topEnd = bmpOrg(1).Height - TrackBarTrimTop.Value + 1

        '複数枚数分ループ開始
        For i = 1 To IMAGESHEETS
            ' Empty source slots end up as Nothing here as well, so bmpTrim stays aligned with
            ' bmpOrg.
            bmpTrim(i) = Nothing
            If Not bmpOrg(i) Is Nothing Then
                LabelTrimProgress.Text = "トリミング: " & i.ToString
                Application.DoEvents()

                ' 自己参照エラーを回避するため、ひとまず代入を経由する
                bmpTrim(i) = New Bitmap(width, height)
                ' 画像の生成
                For j = 0 To height - 1
                    ' Copies pixel by pixel with GetPixel/SetPixel, which is slow for large
                    ' images. The rectangle comes from slot 1's size and is applied to every slot.
                    For k = 0 To width - 1
                        ' Output (k, j) comes from source (leftEnd + k, topEnd + j). With the
                        ' example values, output (0,0) is source (10,10).
                        bmpTrim(i).SetPixel(k, j, bmpOrg(i).GetPixel(leftEnd + k, topEnd + j))
                    Next
                Next
            End If
        Next
        ' Called after every slot has been rebuilt, so it sees the final trimmed set.
        editInitial()

        MessageBox.Show(Me, "トリミングしました", APPNAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        LabelTrimProgress.Text = " "

        ButtonTrimApply.Enabled = True


    End Sub


    ' 文字列かをチェックして整数を返す
    Private Function integerVal(ByVal stTarget As String) As Integer
        ' Parses the leading integer of a text box value and never throws. Leading whitespace
        ' (including the full-width space) is skipped, then one optional + or −. Digits follow,
        ' with whitespace between them ignored, and parsing stops at the first other character.
        ' Example: "  -0 1 2px" → −12. Nothing, empty, all-blank or digit-free input returns 0.
        Dim negativeFlag As Boolean ' マイナス符号
        Dim i As Integer    '各文字の処理位置
        Dim length As Integer   '処理文字数
        Dim number As Integer  '処理中の桁数
        Dim dblVal As Double ' 数値変換中変数
        ' ゼロバイト文字列の場合は0
        If stTarget Is Nothing Then
            ' Nothing and empty both give 0, so callers can pass any text box value directly.
            Return 0
        End If
        If stTarget = "" Then
            Return 0
        End If

        ' Read once. Both scanning loops compare the position against this length.
        length = stTarget.Length()

        ' 文字列の始めに続く空白類を読み飛ばし
        For i = 0 To length - 1
            '変換位置の文字で分岐
            Select Case stTarget.Chars(i)
                ' Besides space and tab, CR, LF and the full-width space also count as blanks.
                Case ControlChars.Tab, ControlChars.Lf, ControlChars.Cr, " "c, "　"c
                    '空白が続く間処理位置を送る
                Case Else
                    Exit For
            End Select
        Next

        ' 出来そうにないパターンは除外
        If i >= length Then
            ' Every character was blank, so there is nothing to parse.
            Return 0
        End If

        ' 頭の文字がマイナス記号ならば負数にする。
        Select Case stTarget.Chars(i)
            ' At most one sign is accepted. A second sign, as in "+-5", is not a digit and ends
            ' parsing with 0.
            Case Microsoft.VisualBasic.ChrW(&H2B)
                ' プラス符号
                i += 1
                Exit Select
            Case Microsoft.VisualBasic.ChrW(&H2D)
                ' マイナス符号
                negativeFlag = True
                i += 1
                Exit Select
        End Select
        ' 実際の数値データを変換部に反映

        number = 0
        ' number counts significant digits. While it is 0, a leading '0' is skipped, so "007"
        ' parses as 7.
        dblVal = 0.0
        ' Accumulates in a Double so that long digit strings cannot raise an Integer overflow
        ' inside the loop.
        While i < length
            Dim ch As Char = stTarget.Chars(i)
            ' 位置のデータによりケース分岐
            Select Case ch
                ' Blanks inside the digits are skipped rather than ending the number, so "1 000"
                ' reads as 1000.
                Case " "c, "　"c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf
                    ' 空白類を読み飛ばし
                    i += 1
                Case "0"c
                    i += 1
                    ' もし先頭の0を空読みして「数値なし」になっていなければ
                    If number <> 0 Then
                        ' A zero after the first significant digit is a real digit: "105" → 1, 10,
                        ' 105.
                        number += 1
                        dblVal = dblVal * 10 + Double.Parse(ch.ToString)
                    End If
                Case "1"c To "9"c
                    i += 1
                    number += 1
                    dblVal = dblVal * 10 + Double.Parse(ch.ToString)
                Case Else
                    ' 有効文字列読み込み終了
                    Exit While
            End Select
        End While
        ' 数値部分へマイナス符号を反映
        If Double.IsInfinity(dblVal) OrElse dblVal > Integer.MaxValue Then
            ' Values above Integer.MaxValue give 0, not a clamped value. The magnitude is checked
            ' before the sign is applied, so "-2147483648" also returns 0.
            Return 0
        Else
            If negativeFlag Then
                Return CInt(-dblVal)
            Else
                Return CInt(dblVal)
            End If
        End If
    End Function

    ' 引数msの時間、DoEventsする
    Private Sub stopwatchDoevent(ByVal msec As Integer)
        ' Runs a message-pumping wait of at least msec milliseconds. The stopwatch runs only
        ' across each loop body, and each pass sleeps about 10 ms, so 100 ms takes roughly 11
        ' passes.
        Dim sw As Stopwatch = New Stopwatch()

        ' The loop body always runs at least once, so even msec = 0 pumps messages and sleeps
        ' once.
        Do
            'タイマ開始
            sw.Start()

            'Windowイベントに処理時間を与える
            Application.DoEvents()

            'WindowsOS処理（基幹処理）に時間を与える
            Thread.Sleep(10)

            'タイマーストップ
            sw.Stop()
        Loop Until sw.ElapsedMilliseconds > msec
    End Sub

    ''' <summary>
    ''' Prepares the form on startup. It disables both capture buttons and leaves editing and upload
    ''' off until a first capture exists.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        TimerCapture.Enabled = False
        TimerWait.Enabled = False
        TimerWait.Interval = 1000

        Label_version.Text = "Version " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Build & "." & My.Application.Info.Version.Revision

        ' Makes sure the temp working folder exists before anything writes into it.
        tmpDirectory = System.IO.Path.GetTempPath & TMPSUBDIRECTORY
        If Not System.IO.Directory.Exists(tmpDirectory) Then
            System.IO.Directory.CreateDirectory(tmpDirectory)
        End If

        ' 設定
        Panel_3.BackColor = Color.DarkGray
        Panel_2.BackColor = Color.DarkGray
        Panel_1.BackColor = Color.DarkGray
        Panel_0.BackColor = Color.DarkGray

        RadioModeMovie.Checked = True
        ButtonStill.Enabled = False

        Text_fps.Text = "10"
        Text_sec.Text = "5"

        CheckEditRepeat.Checked = True

        ButtonCap.Enabled = False
        ButtonDownload.Visible = False
        ButtonPlayAnima.Visible = False
        ButtonStopAnima.Visible = False

        Call showInformation("")
        Call showTitle("")
        Label_filesize.Visible = False

        ' Starts at full opacity; LabelHarf_Click toggles this flag together with the form's
        ' Opacity.
        opacityflag = False

        editEnable(False)

        ' Index 1 of the still-save type list is the startup default.
        ComboBoxStillSave.SelectedIndex = 1

        TextAmebaPassword.UseSystemPasswordChar = True
        TextFtpPassword.UseSystemPasswordChar = True

        ButtonAmebaUpload.Enabled = False
        ButtonFtpUpload.Enabled = False

        ' GIF初期品質高設定
        ' GIF初期品質中設定
        ' GIF初期品質低設定
        Select Case My.Settings.radioinitgifquality
            ' The stored GIF quality is 1, 2 or 3. Any other value, such as a first run's unset
            ' setting, falls back to High, the same rule FormClosed uses when writing it.
            Case 1
                RadioInitGifQualityHigh.Checked = True

            Case 2
                RadioInitGifQualityMiddle.Checked = True

            Case 3
                RadioInitGifQualityLow.Checked = True

            Case Else
                RadioInitGifQualityHigh.Checked = True

        End Select

        ' Run after the temp folder is ensured to exist.
        unlinkTmpFilelog()

        ' Created on the form's components container, so the tooltip is disposed with the form.
        toolTip1 = New ToolTip(Me.components)
        toolTip1.InitialDelay = 2000
        toolTip1.ReshowDelay = 1000
        toolTip1.AutoPopDelay = 10000
        toolTip1.ShowAlways = True
        toolTip1.SetToolTip(ButtonWindow, "撮影窓を表示します。または撮影窓の位置と幅を設定します")
        toolTip1.SetToolTip(ButtonCap, "撮影を開始します")
        toolTip1.SetToolTip(Text_x, "撮影窓の横位置を表示または設定します")
        toolTip1.SetToolTip(Text_y, "撮影窓の縦位置を表示または設定します")
        toolTip1.SetToolTip(Text_width, "撮影窓の横幅を表示または設定します")
        toolTip1.SetToolTip(Text_height, "撮影窓の縦幅を表示または設定します")
        toolTip1.SetToolTip(Text_fps, "1秒間あたりの撮影コマ数を設定します")
        toolTip1.SetToolTip(Text_sec, "撮影秒数を設定します")
        toolTip1.SetToolTip(CheckTopMost, "撮影窓を常に前面に表示します")
        toolTip1.SetToolTip(CheckMinimum, "撮影中は自動的に最小化させます")
        toolTip1.SetToolTip(CheckWait, "撮影開始を指定秒数遅らせます")
        toolTip1.SetToolTip(RadioLate1, "撮影開始を遅らせる秒数を1秒とします")
        toolTip1.SetToolTip(RadioLate2, "撮影開始を遅らせる秒数を2秒とします")
        toolTip1.SetToolTip(RadioLate3, "撮影開始を遅らせる秒数を3秒とします")

        toolTip1.SetToolTip(TrackBarEdit, "トリミングした画像をスクラブまたは選択します")

        toolTip1.SetToolTip(TrackBarEditBackColor, "プレビューの背景色を選択します")

        toolTip1.SetToolTip(ButtonEditStart, "トラックバー(タイムライン)の現在値をスタートに設定します")
        toolTip1.SetToolTip(TextEditStart, "アニメーションのスタート値を設定します")
        toolTip1.SetToolTip(ButtonEditEnd, "トラックバー(タイムライン)の現在値をエンドに設定します")
        toolTip1.SetToolTip(TextEditEnd, "アニメーションのエンド値を設定します")
        toolTip1.SetToolTip(TextEditFPS, "アニメーションの1秒あたりのコマ数を設定(変更)します")
        toolTip1.SetToolTip(CheckEditRepeat, "アニメーションを無限リピートに設定します")
        toolTip1.SetToolTip(ButtonEditPreview, "撮影した画像をアニメーションでプレビューします")
        toolTip1.SetToolTip(ButtonEditPreviewStop, "撮影した画像のアニメーションプレビューを停止します")
        toolTip1.SetToolTip(ButtonEditMake, "撮影した画像のアニメーションGIFを作成します")
        toolTip1.SetToolTip(ButtonEditMakeComp, "最適化したアニメーションGIFを作成します")
        toolTip1.SetToolTip(ButtonStillSave, "トラックバー(タイムライン)の現在値を静止画で保存します")
        toolTip1.SetToolTip(ComboBoxStillSave, "静止画保存の画像タイプを選択します")
        toolTip1.SetToolTip(ButtonPlayAnima, "作成したアニメーションGIFを再生します")
        toolTip1.SetToolTip(ButtonStopAnima, "作成したアニメーションGIF再生を停止してエディットモードに戻ります")
        toolTip1.SetToolTip(ButtonDownload, "作成したアニメーションGIFをファイルに保存します")
        toolTip1.SetToolTip(ButtonInitInitialValue, "初期設定値に戻します")
        toolTip1.SetToolTip(ButtonEditTransparent, "プレビュー画像のクリックで透過色を読み取ります。")
        toolTip1.SetToolTip(ButtonTrimApply, "トリミング指定を適用します。")
        toolTip1.SetToolTip(TrackBarTrim, "撮影した画像をスクラブまたは選択します")
        toolTip1.SetToolTip(TrackBarTrimBackColor, "プレビューの背景色を選択します")


    End Sub

    ' 終了時の初期設定の保存
    Private Sub Form1_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        ' GIF初期品質画像設定
        ' GIF初期品質高設定
        ' GIF初期品質中設定
        ' GIF初期品質低設定
        If RadioInitGifQualityHigh.Checked = True Then
            ' Writes back the choice in the same 1/2/3 encoding that Form1_Load reads, falling
            ' back to 1 if no button is checked.
            My.Settings.radioinitgifquality = 1
        ElseIf RadioInitGifQualityMiddle.Checked = True Then
            My.Settings.radioinitgifquality = 2
        ElseIf RadioInitGifQualityLow.Checked = True Then
            My.Settings.radioinitgifquality = 3
        Else
            My.Settings.radioinitgifquality = 1
        End If
    End Sub

    ' タイトルバーのハーフ処理
    Private Sub LabelHarf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelHarf.Click
        ' Toggles between fully opaque and half transparent, and keeps opacityflag in step with
        ' Opacity.
        If opacityflag = True Then
            Me.Opacity = 1
            opacityflag = False
        Else
            Me.Opacity = 0.5
            opacityflag = True
        End If
    End Sub

    ' タイトルバーのオープン処理
    Private Sub LabelOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelOpen.Click

        ' Grows the form to show the lower panels, with easing steps.
        Dim openmax As Integer
        Dim i As Integer = Me.Height

        ' The target height grows with the trim preview's height, with 275 as the floor.
        openmax = Math.Max(265 + PictureTrim.Height, 275)
        ' Each step is a tenth of the remaining distance plus 1, so the step is never 0. From 194
        ' to 415 the first step is CInt(221/10 + 1) = 23, and later steps shrink.
        Do While i < openmax
            Me.Height = i
            i += CInt((openmax - Me.Height) / 10 + 1)
        Loop
        Me.Height = openmax

    End Sub
    ' closeボタンクリック時の処理
    Private Sub LabelClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelClose.Click
        ' Shrinks the form back to its 194-pixel collapsed height with the same easing as
        ' LabelOpen_Click.
        Dim i As Integer = Me.Height

        Do While i > 194
            Me.Height = i
            ' The +1 keeps the step positive, so the loop always reaches 194 or below. The final
            ' assignment then sets exactly 194.
            i -= CInt((Me.Height - 194) / 10 + 1)
        Loop
        Me.Height = 194

    End Sub


    ''' <summary>
    ''' Tabs 1 through 5 need the expanded form, so selecting any of them runs the open animation.
    ''' Tabs 0 and 6 leave the height unchanged.
    ''' </summary>
    Private Sub TabControl1_Selecting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabControl1.Selecting
        ' タイムラインをオープン
        Select Case e.TabPageIndex()
            Case 0
            Case 1, 2, 3, 4, 5
                LabelOpen_Click(Nothing, Nothing)
            Case 6
        End Select
    End Sub

    ''' <summary>
    ''' Runs after a tab click so that previews painted straight onto controls, which a repaint
    ''' erases, are drawn again for the tab now shown.
    ''' </summary>
    Private Sub TabControl1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TabControl1.MouseUp

        Select Case TabControl1.SelectedIndex
            Case 0
            Case 1
                ' Tab 1 redraws the trim image and its guide lines.
                TrimLineDraw()
            Case 2
                ' Tab 2 refreshes the edit preview by simulating a scrub.
                TrackBarEdit_Scroll(Nothing, Nothing)
            Case 3
            Case 4
            Case 5
        End Select

    End Sub

    ''' <summary>
    ''' Only resets the settings text boxes and the quality radio. initialSetting copies those
    ''' values into the capture fields.
    ''' </summary>
    Private Sub ButtonInitInitialValue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonInitInitialValue.Click
        ' GIF初期品質画像設定
        ' GIF初期品質高設定
        ' GIF初期品質中設定
        ' GIF初期品質低設定
        RadioInitGifQualityHigh.Checked = True
        '
        TextInitGifRepeat.Text = "0"
        TextInitJpgQuality.Text = "100"
        '
        TextInitWindowWidth.Text = "200"
        TextInitWindowHeight.Text = "150"
        TextInitFps.Text = "10"
        TextInitSecond.Text = "5"
    End Sub
    '初期設定値の反映
    Private Sub initialSetting()

        ' 整数バリデートチェックのため
        If integerVal(TextInitWindowWidth.Text) < 1 Then
            ' The guard checks the parsed value, but the original text is copied if it passes. For
            ' example "12abc" parses as 12 and is copied unchanged. fps and seconds below are
            ' copied without any check.
            TextInitWindowWidth.Text = "1"
        End If
        Text_width.Text = TextInitWindowWidth.Text
        If integerVal(TextInitWindowHeight.Text) < 1 Then
            TextInitWindowHeight.Text = "1"
        End If
        Text_height.Text = TextInitWindowHeight.Text

        ' 秒間コマ数
        Text_fps.Text = TextInitFps.Text
        '1つのアニメーションで表示する時間(秒)
        Text_sec.Text = TextInitSecond.Text
    End Sub

    ''' <summary>
    ''' Movie mode enables only the movie capture button. Together with
    ''' RadioModeStill_CheckedChanged this keeps exactly one of the two capture buttons usable.
    ''' </summary>
    Private Sub RadioModeMovie_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioModeMovie.CheckedChanged
        ' ラジオボタン選択動作 動画
        If RadioModeMovie.Checked = True Then
            ' The checked test means the handler only acts for the button being selected, not for
            ' the one being cleared.
            ButtonCap.Enabled = True
            ButtonStill.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Still mode enables only ButtonStill, the still capture handler above.
    ''' </summary>
    Private Sub RadioModeStill_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioModeStill.CheckedChanged
        ' ラジオボタン選択動作 静止画
        If RadioModeStill.Checked = True Then
            ButtonCap.Enabled = False
            ButtonStill.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Slider values 1..8 map to fixed preview background colours. Any other value leaves the
    ''' colour unchanged.
    ''' </summary>
    Private Sub TrackBarEditBackColor_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBarEditBackColor.Scroll

        'プレビュー背景色の設定
        Select Case TrackBarEditBackColor.Value
            Case 1
                TabPageEdit.BackColor = System.Drawing.Color.White
                LabelEditBackColor.Text = "背景色：1"
            Case 2
                TabPageEdit.BackColor = System.Drawing.Color.Gainsboro
                LabelEditBackColor.Text = "背景色：2"
            Case 3
                TabPageEdit.BackColor = System.Drawing.Color.Silver
                LabelEditBackColor.Text = "背景色：3"
            Case 4
                TabPageEdit.BackColor = System.Drawing.Color.DimGray
                LabelEditBackColor.Text = "背景色：4"
            Case 5
                TabPageEdit.BackColor = System.Drawing.Color.Black
                LabelEditBackColor.Text = "背景色：5"
            Case 6
                TabPageEdit.BackColor = System.Drawing.Color.Red
                LabelEditBackColor.Text = "背景色：6"
            Case 7
                TabPageEdit.BackColor = System.Drawing.Color.Green
                LabelEditBackColor.Text = "背景色：7"
            Case 8
                TabPageEdit.BackColor = System.Drawing.Color.Blue
                LabelEditBackColor.Text = "背景色：8"
        End Select

        ' Lets the new background paint first, then redraws the edit preview on top of it.
        Application.DoEvents()
        TrackBarEdit_Scroll(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Same 1..8 colour mapping as the edit tab, applied to the trim tab.
    ''' </summary>
    Private Sub TrackBarTrimBackColor_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBarTrimBackColor.Scroll

        'プレビュー背景色の設定
        Select Case TrackBarTrimBackColor.Value
            Case 1
                TabPageTrim.BackColor = System.Drawing.Color.White
                LabelTrimBackColor.Text = "背景色：1"
            Case 2
                TabPageTrim.BackColor = System.Drawing.Color.Gainsboro
                LabelTrimBackColor.Text = "背景色：2"
            Case 3
                TabPageTrim.BackColor = System.Drawing.Color.Silver
                LabelTrimBackColor.Text = "背景色：3"
            Case 4
                TabPageTrim.BackColor = System.Drawing.Color.DimGray
                LabelTrimBackColor.Text = "背景色：4"
            Case 5
                TabPageTrim.BackColor = System.Drawing.Color.Black
                LabelTrimBackColor.Text = "背景色：5"
            Case 6
                TabPageTrim.BackColor = System.Drawing.Color.Red
                LabelTrimBackColor.Text = "背景色：6"
            Case 7
                TabPageTrim.BackColor = System.Drawing.Color.Green
                LabelTrimBackColor.Text = "背景色：7"
            Case 8
                TabPageTrim.BackColor = System.Drawing.Color.Blue
                LabelTrimBackColor.Text = "背景色：8"
        End Select

        ' Lets the background repaint, then redraws the trim image and guide lines, which the
        ' repaint would otherwise have erased.
        Application.DoEvents()
        TrackBarTrim_Scroll(Nothing, Nothing)
    End Sub

    ' 撮影するウィンドウを生成・表示する
    Private Sub ButtonWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonWindow.Click
        ' Shows the capture window and fits it to the x, y, width and height fields, which
        ' describe the inner capture area without borders.
        Dim x As Integer
        Dim y As Integer
        Dim width As Integer
        Dim height As Integer

        ' 未生成なら作成
        Static ini_once As Boolean = False
        ' The Static flag keeps its value across calls, so the first-time setup runs only once per
        ' form instance.
        If ini_once Then

        Else
            ini_once = True
            ' フォームを作り窓を表示
            Dialog1.Show()
            ' フォームの位置を調整し、即時反映
            Dialog1.Left = Me.Left - 50
            Dialog1.Top = Me.Top + 80


            ' 枠幅取得
            border_left = (Dialog1.Width - Dialog1.Panel1.Width) / 2
            border_right = border_left
            border_bottom = border_left
            ' Example: window 220×190 with panel 200×150 → side and bottom borders 10, top border
            ' 190 − 150 − 10 = 30.
            border_up = (Dialog1.Height - Dialog1.Panel1.Height - border_bottom)

            CheckTopMost.Checked = True
            Call initialSetting()

        End If

        ' Converts the inner capture rectangle to the window's outer bounds. With the example
        ' borders, x=100, y=100, 200×150 gives bounds (90, 70, 220, 190).
        x = integerVal(Text_x.Text) - border_left
        y = integerVal(Text_y.Text) - border_up
        width = integerVal(Text_width.Text) + border_left + border_right
        height = integerVal(Text_height.Text) + border_up + border_bottom
        ' 位置調整
        Dialog1.Hide()
        ' All four bounds are set together while the window is hidden, then it is shown again.
        Dialog1.SetBounds(x, y, width, height, BoundsSpecified.All)
        Dialog1.Show()
        ' 
        Text_x.Text = (Dialog1.Location.X + border_left).ToString
        ' Reads the actual bounds back, so the fields show what the window accepted rather than
        ' what was asked for.
        Text_y.Text = (Dialog1.Location.Y + border_up).ToString
        Text_width.Text = (Dialog1.Width - border_left - border_right).ToString
        Text_height.Text = (Dialog1.Height - border_up - border_bottom).ToString
        ' The border style is set after the size has been read back.
        Dialog1.FormBorderStyle = FormBorderStyle.Sizable
        '
        Call CheckTopMost_CheckedChanged(Nothing, Nothing)
        ' 撮影方式動画/静止画の初期選択変更。強制反映
        Call RadioModeMovie_CheckedChanged(Nothing, Nothing)
        ' Both mode handlers are run by hand, so the capture buttons follow whichever radio button
        ' is currently checked.
        Call RadioModeStill_CheckedChanged(Nothing, Nothing)


    End Sub


End Class
