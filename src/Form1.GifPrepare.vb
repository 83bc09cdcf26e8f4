' Prepares the chosen frame range of trimmed images for GIF output and reduces their colors on
' background threads. preMake must run first, because the other routines use the arrays and sizes
' it sets. It fills queueFrame with frame numbers from start to end, reads the output settings,
' and clones each queued bmpTrim image into compBmp at the same frame number. compressColor and
' compressThread use queueFlag as a shared work queue and write results to animaGifBuf32 and
' animaGifBufOk, all indexed by queue position, while compBmp stays indexed by frame number.
Imports System.Threading
Imports System.Runtime.InteropServices
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub preMake()
        Dim makingCnt As Integer
        Dim stp As Integer
        ' ----------------------
        '     パラメータ設定
        ' ----------------------
        Call showInformation("前処理開始")

        '選択されたフレーム数、領域を格納する。
        fStart = integerVal(TextEditStart.Text)
        fEnd = integerVal(TextEditEnd.Text)
        ' Only the upper end is clamped, so values below the first frame pass through unchanged.
        If fStart > imageCountMax Then fStart = imageCountMax
        If fEnd > imageCountMax Then fEnd = imageCountMax

        ' ReDim takes the upper bound, so there is one slot per frame in the range: start 3 and
        ' end 7 give slots 0 to 4.
        ReDim queueFrame(Math.Abs(fStart - fEnd))
        ReDim queueFlag(Math.Abs(fStart - fEnd))

        ' With step -1 the range runs backwards, so start 7 and end 3 queue frames 7, 6, 5, 4, 3.
        If fStart <= fEnd Then
            stepNum = 1
        Else
            stepNum = -1
        End If

        makingCnt = 0
        For stp = fStart To fEnd Step stepNum

            queueFrame(makingCnt) = stp
            makingCnt = makingCnt + 1
        Next


        '出力サイズは最初のトリム画像を基準に決定
        setGifImagesize = New Size(bmpTrim(1).Width, bmpTrim(1).Height)

        ' The choice is stored twice, once for the GIF writer and once for the color compressor.
        ' If no button is checked, both use High.
        If RadioInitGifQualityHigh.Checked Then
            setGifQuality = animatedGif.GifQuality.High
            setGifQualityCmp = compColor.CompressColor.GifQuality.High
        ElseIf RadioInitGifQualityMiddle.Checked Then
            setGifQuality = animatedGif.GifQuality.middle
            setGifQualityCmp = compColor.CompressColor.GifQuality.Middle
        ElseIf RadioInitGifQualityLow.Checked Then
            setGifQuality = animatedGif.GifQuality.Low
            setGifQualityCmp = compColor.CompressColor.GifQuality.Low
        Else
            setGifQuality = animatedGif.GifQuality.High
            setGifQualityCmp = compColor.CompressColor.GifQuality.High
        End If

        ' A negative repeat count becomes 0 and is written back to the box. An unchecked box
        ' stores -1.
        If CheckEditRepeat.Checked Then
            Dim tmpRepeat As Integer
            tmpRepeat = integerVal(TextInitGifRepeat.Text)
            If tmpRepeat < 0 Then
                tmpRepeat = 0
            End If
            TextInitGifRepeat.Text = tmpRepeat.ToString
            setGifRepeat = tmpRepeat
        Else
            setGifRepeat = -1
        End If

        '１枚の描画時間
        If Not IsNumeric(TextEditFPS.Text) OrElse CSng(TextEditFPS.Text) <= 0 Then TextEditFPS.Text = "1"
        ' The delay in milliseconds is 1000 divided by the rate, rounded by CInt: 10 fps gives 100
        ' and 3 fps gives 333. A non-numeric or non-positive rate is first reset to 1, which gives
        ' 1000.
        setGifDelaytime = CInt(1.0F / CSng(TextEditFPS.Text) * 1000.0F)

        '透過色
        If CheckEditTransparentFlag.Checked Then
            ' Red is read from the low byte, green from the next byte and blue from the third, so
            ' &HFF8000 gives red 0, green &H80 and blue &HFF.
            setGifTransparent = Color.FromArgb(animaTransparentColor And &HFF, (animaTransparentColor And &HFF00) >> 8, (animaTransparentColor And &HFF0000) >> 16)
        Else
            setGifTransparent = Color.Empty
        End If

        ' ----------------------
        '     バッファ確保
        ' ----------------------
        '処理に必要な画像バッファを確保
        For makingCnt = 0 To UBound(queueFrame)
            ' The copies are keyed by frame number, so later steps can change them without
            ' touching bmpTrim.
            compBmp(queueFrame(makingCnt)) = CType(bmpTrim(queueFrame(makingCnt)).Clone, Bitmap)
        Next

        compBmpW = compBmp(queueFrame(0)).Width
        compBmpH = compBmp(queueFrame(0)).Height


    End Sub

    Private Sub preMakeComp()
        Call showInformation("透過色設定開始")

        '透過色
        setGifTransparent = uniqueColor()
    End Sub

    Private Function uniqueColor() As Color
        Dim i As Integer
        Dim j As Integer
        Dim x As Integer
        Dim y As Integer
        Dim tmpColor As Color
        Dim checkColor() As Color = {Color.FromArgb(1, 254, 1), _
                              Color.FromArgb(1, 254, 2), _
                              Color.FromArgb(1, 254, 3), _
                              Color.FromArgb(1, 254, 4), _
                              Color.FromArgb(1, 254, 5), _
                              Color.FromArgb(254, 1, 254), _
                              Color.FromArgb(254, 2, 254), _
                              Color.FromArgb(254, 3, 254), _
                              Color.FromArgb(254, 4, 254), _
                              Color.FromArgb(254, 5, 254)}
        Dim count(9) As Integer


        ' Every pixel of every queued frame is compared with all ten candidates, and count keeps
        ' one tally per candidate.
        For i = 0 To UBound(queueFrame)
            Call showInformation("透過色設定中: " + i.ToString)
            For y = 0 To compBmpH - 1
                For x = 0 To compBmpW - 1
                    tmpColor = compBmp(queueFrame(i)).GetPixel(x, y)
                    For j = 0 To 9
                        If tmpColor = checkColor(j) Then
                            count(j) += 1
                        End If
                    Next
                Next
            Next
        Next

        ' The first candidate in list order with a zero tally is returned. If all ten occur, the
        ' fixed color below is returned without a check.
        For j = 0 To 9
            If count(j) = 0 Then
                Return checkColor(j)
            End If
        Next

        Return Color.FromArgb(1, 254, 254)
    End Function


    Private Sub compressColor()
        Dim makingCnt As Integer
        Dim stp As Integer
        Dim completeFlag As Boolean

        Dim tmpGifFrameOrder As Integer
        Dim tmpCompColor As Color
        Dim y As Integer
        Dim x As Integer

        Call showInformation("減色処理開始")

        ' One flag is set per queued frame. The loop repeats preMake's range, so the count matches
        ' queueFrame.
        makingCnt = 0
        For stp = fStart To fEnd Step stepNum

            queueFlag(makingCnt) = True
            makingCnt = makingCnt + 1
        Next

        ' One thread is started per queued frame. Each thread takes the lowest flag still set, so
        ' the slots taken always form a prefix. The thread started at position k therefore takes a
        ' slot no higher than k, and that slot's done flag has already been cleared here.
        For tmpGifFrameOrder = 0 To UBound(queueFrame)
            animaGifBufOk(tmpGifFrameOrder) = False    'False:作っていない　True:作ったよー
            Dim t As New Thread(AddressOf compressThread)
            t.IsBackground = True
            t.Start()
            Call showInformation("減色処理(1): " + tmpGifFrameOrder.ToString)
            Call stopwatchDoevent(50)
        Next

        ' This polls every 200 ms until every slot's done flag is set.
        Do
            Call stopwatchDoevent(200)
            completeFlag = True
            For tmpGifFrameOrder = 0 To UBound(queueFrame)
                If animaGifBufOk(tmpGifFrameOrder) = False Then completeFlag = False                    '全フレームが作成されているか?
            Next
        Loop Until completeFlag

        Dim countIndex As Integer
        For tmpGifFrameOrder = 0 To UBound(queueFrame)

            Call showInformation("減色処理(2): " + tmpGifFrameOrder.ToString)

            countIndex = 0
            For y = 0 To compBmpH - 1
                For x = 0 To compBmpW - 1
                    ' Each Integer holds one pixel as &HRRGGBB in its low 24 bits, in row-major
                    ' order. Alpha is not read, so the rebuilt pixels are opaque.
                    tmpCompColor = Color.FromArgb(animaGifBuf32(tmpGifFrameOrder)(countIndex) >> 16 And &HFF, _
                                                   animaGifBuf32(tmpGifFrameOrder)(countIndex) >> 8 And &HFF, _
                                                   animaGifBuf32(tmpGifFrameOrder)(countIndex) And &HFF)
                    ' Results are read by queue position and written to compBmp by frame number
                    ' through queueFrame, in the same row-major order as the buffer.
                    compBmp(queueFrame(tmpGifFrameOrder)).SetPixel(x, y, tmpCompColor)
                    countIndex += 1
                Next
            Next
            ' The buffer is released once its pixels have been copied back.
            animaGifBuf32(tmpGifFrameOrder) = Nothing

        Next

    End Sub

    Private Sub compressThread()
        Dim tmpGifFrameOrder As Integer
        Dim tmpQueueOrder As Integer   'キューから取り出したインデックス
        Dim qcnt As Integer

        tmpGifFrameOrder = 0    '何番目のGIF画像を作成するのかを管理

        tmpQueueOrder = 0

        ' The threads run at the same time, so each claims its entry under the lock.
        SyncLock queueFlag
            For qcnt = 0 To UBound(queueFlag)
                If queueFlag(qcnt) = True Then
                    queueFlag(qcnt) = False      'キューをクリア
                    tmpGifFrameOrder = queueFrame(qcnt)
                    tmpQueueOrder = qcnt          'GIF画像の作成を指示された
                    Exit For
                End If
            Next
        End SyncLock

        ' If no flag was left set, the loop ends with qcnt equal to the array length and the
        ' thread does nothing.
        If qcnt < queueFlag.Length Then
            Dim compressor As New compColor.CompressColor With {.Quality = setGifQualityCmp, _
                                                          .TransparentColor = setGifTransparent}
            ' Each thread builds its own compressor from the shared settings and stores the result
            ' in its own queue slot.
            animaGifBuf32(tmpQueueOrder) = compressor.AddFrame(compBmp(tmpGifFrameOrder))
            animaGifBufOk(tmpQueueOrder) = True                             'フレーム完成した
        End If
    End Sub

    Private Sub fuchidori()
        ' ふちどり処理
        If CheckEditTransparentFlag.Checked AndAlso CheckEditFuchidoriFlag.Checked Then
            Dim fuchidoriCount As Integer
            Dim fuchidoriTotal As Integer

            fuchidoriTotal = integerVal(ComboEditFuchidoriNum.Text)
            For fuchidoriCount = 1 To fuchidoriTotal

                Dim makingCnt As Integer = 0
                ' Before each pass every queue flag is set again, one per queued frame, in the
                ' same way as in compressColor.
                For stp As Integer = fStart To fEnd Step stepNum
                    queueFlag(makingCnt) = True
                    makingCnt = makingCnt + 1
                Next

                FuchidoriPass(fuchidoriCount)

            Next
        End If
    End Sub

End Class
