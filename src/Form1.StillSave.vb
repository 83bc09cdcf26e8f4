' Saves the currently displayed frame, taken from bmpTrim at the TrackBarEdit position, as a still
' image in the format chosen in ComboBoxStillSave. The click handler turns the combo text into a
' dialog filter and a format case, asks for a file name, and appends the format's extension when
' the chosen name lacks it. It then hands the image to Image.Save, to a JPEG encoder whose quality
' comes from jpgQuality via GetEncoderInfo, to a one-frame GIF encoder, or to saveMetafile, which
' writes EMF or WMF bytes by hand. The form's Dispose override also lives here.
Imports System.Drawing.Imaging

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " 静止画を保存 "

    '   **************************************************
    '   *                                                *
    '   *   現在の一コマを保存                           *
    '   *                                                *
    '   **************************************************
    Private Sub ButtonStillSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStillSave.Click

        showInformation("")

        '   まんいち失敗したときのデフォルト
        Dim defaultSaveFileName As String = "dummy.dat"
        ' If the combo text matches none of the cases, this stays 1 and no filter is set, so the
        ' file is saved through the BMP branch.
        Dim filterIndex As Integer = 1
        Dim selectedExt As String = ""

        Dim saveDialog As New SaveFileDialog()

        Select Case ComboBoxStillSave.Text
            Case "BMP"
                saveDialog.Filter = "BMPファイル(*.bmp)|*.bmp|すべてのファイル(*.*)|*.*"
                filterIndex = 1
            Case "PNG"
                saveDialog.Filter = "PNGファイル(*.png)|*.png|すべてのファイル(*.*)|*.*"
                filterIndex = 2
            Case "GIF"
                saveDialog.Filter = "GIFファイル(*.gif)|*.gif|すべてのファイル(*.*)|*.*"
                filterIndex = 3
            Case "JPEG"
                saveDialog.Filter = "JPGファイル(*.jpg)|*.jpg|すべてのファイル(*.*)|*.*"
                filterIndex = 4
            Case "TIFF"
                saveDialog.Filter = "TIFFファイル(*.tif)|*.tif|すべてのファイル(*.*)|*.*"
                filterIndex = 5
            Case "EMF"
                saveDialog.Filter = "EMFファイル(*.emf)|*.emf|すべてのファイル(*.*)|*.*"
                filterIndex = 6
            Case "EXIF"
                saveDialog.Filter = "EXIFファイル(*.exif)|*.exif|すべてのファイル(*.*)|*.*"
                filterIndex = 7
            Case "WMF"
                saveDialog.Filter = "WMFファイル(*.wmf)|*.wmf|すべてのファイル(*.*)|*.*"
                filterIndex = 8
        End Select

        If saveDialog.ShowDialog() = DialogResult.OK Then
            ' Only a dot after the first character counts; the text from the last dot on is
            ' lowercased, so "a.PNG" gives ".png".
            If saveDialog.FileName.IndexOf("."c) > 0 Then
                selectedExt = saveDialog.FileName.Substring(saveDialog.FileName.LastIndexOf("."c)).ToLower()
            End If

            ' Each case keeps the typed name when its extension already matches and otherwise
            ' appends one, so "shot" becomes "shot.bmp" in case 1.
            Select Case filterIndex
                Case 1
                    If selectedExt = ".bmp" Then
                        defaultSaveFileName = saveDialog.FileName
                    Else
                        defaultSaveFileName = saveDialog.FileName + ".bmp"
                    End If
                    bmpTrim(TrackBarEdit.Value).Save(defaultSaveFileName, ImageFormat.Bmp)
                Case 2
                    If selectedExt = ".png" Then
                        defaultSaveFileName = saveDialog.FileName
                    Else
                        defaultSaveFileName = saveDialog.FileName + ".png"
                    End If
                    bmpTrim(TrackBarEdit.Value).Save(defaultSaveFileName, ImageFormat.Png)
                Case 3
                    If selectedExt = ".gif" Then
                        defaultSaveFileName = saveDialog.FileName
                    Else
                        defaultSaveFileName = saveDialog.FileName + ".gif"
                    End If
                    saveGifFile(bmpTrim(TrackBarEdit.Value), defaultSaveFileName)
                Case 4
                    ' Both common JPEG extensions are accepted as they are; anything else gets
                    ' ".jpg".
                    If selectedExt = ".jpg" OrElse selectedExt = ".jpeg" Then
                        defaultSaveFileName = saveDialog.FileName
                    Else
                        defaultSaveFileName = saveDialog.FileName + ".jpg"
                    End If
                    Dim encodeParams As EncoderParameters
                    Dim encoderParam As EncoderParameter
                    Dim codecInfo As ImageCodecInfo = GetEncoderInfo(ImageFormat.Jpeg)
                    Dim qualityEncoder As Encoder = Encoder.Quality
                    encodeParams = New EncoderParameters(1)
                    ' The single parameter carries the clamped 10–100 quality, and CLng selects
                    ' the Long overload of EncoderParameter.
                    encoderParam = New EncoderParameter(qualityEncoder, CLng(jpgQuality()))
                    encodeParams.Param(0) = encoderParam
                    bmpTrim(TrackBarEdit.Value).Save(defaultSaveFileName, codecInfo, encodeParams)
                Case 5
                    If selectedExt = ".tif" OrElse selectedExt = ".tiff" Then
                        defaultSaveFileName = saveDialog.FileName
                    Else
                        defaultSaveFileName = saveDialog.FileName + ".tif"
                    End If
                    bmpTrim(TrackBarEdit.Value).Save(defaultSaveFileName, ImageFormat.Tiff)
                Case 6
                    If selectedExt = ".emf" Then
                        defaultSaveFileName = saveDialog.FileName
                    Else
                        defaultSaveFileName = saveDialog.FileName + ".emf"
                    End If
                    saveMetafile(bmpTrim(TrackBarEdit.Value), defaultSaveFileName, ImageFormat.Emf)
                Case 7
                    If selectedExt = ".exif" Then
                        defaultSaveFileName = saveDialog.FileName
                    Else
                        defaultSaveFileName = saveDialog.FileName + ".exif"
                    End If
                    ' EXIF files hold JPEG data, and there is no encoder for ImageFormat.Exif.
                    bmpTrim(TrackBarEdit.Value).Save(defaultSaveFileName, ImageFormat.Jpeg)
                Case 8
                    If selectedExt = ".wmf" Then
                        defaultSaveFileName = saveDialog.FileName
                    Else
                        defaultSaveFileName = saveDialog.FileName + ".wmf"
                    End If
                    saveMetafile(bmpTrim(TrackBarEdit.Value), defaultSaveFileName, ImageFormat.Wmf)
            End Select

            ' The message shows the final name, including any appended extension.
            MessageBox.Show(Me, defaultSaveFileName + " で保存しました", APPNAME, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Information)
        End If
    End Sub

    '   画像形式からエンコーダ情報を取得する
    Private Shared Function GetEncoderInfo(ByVal format As ImageFormat) As ImageCodecInfo
        Dim j As Integer
        Dim encoders As ImageCodecInfo()

        ' Linear search of the installed encoders by format GUID; Nothing comes back when none
        ' matches.
        encoders = ImageCodecInfo.GetImageEncoders()
        For j = 0 To encoders.Length - 1
            If encoders(j).FormatID = format.Guid Then
                Return encoders(j)
            End If
        Next j

        Return Nothing
    End Function

    '   GIF形式で保存
    Private Sub saveGifFile(ByVal inBmp As Bitmap, ByVal outGifName As String)

        Dim e As New animatedGif.AnimatedGifEncoder()
        ' The frame settings and AddFrame run only after Start reports success; otherwise nothing
        ' is written.
        If (e.Start(outGifName)) Then
            e.Quality = animatedGif.GifQuality.High
            e.RepeatTimes = -1
            e.DelayTime = 0
            e.AddFrame(inBmp)
            e.Finish()
        End If
    End Sub

    '   EMF・WMF形式で保存（エンコーダが無いので、画像を DIB として描く記録を書く）
    Private Shared Sub saveMetafile(ByVal inBmp As Bitmap, ByVal outName As String, ByVal format As ImageFormat)
        Dim w As Integer = inBmp.Width
        Dim h As Integer = inBmp.Height
        ' 24 ビットの DIB：行は 4 バイト境界、下の行から並ぶ
        Dim stride As Integer = ((w * 3 + 3) \ 4) * 4
        Dim bits(stride * h - 1) As Byte
        ' Locking as Format24bppRgb gives 3 bytes per pixel whatever the source format, which
        ' matches the stride above.
        Dim locked As BitmapData = inBmp.LockBits(New Rectangle(0, 0, w, h), ImageLockMode.ReadOnly, PixelFormat.Format24bppRgb)
        For y As Integer = 0 To h - 1
            ' Source row y lands at row h-1-y, so the top row is stored last, as the bottom-up DIB
            ' layout requires; only w*3 bytes are copied, leaving the padding zero.
            Runtime.InteropServices.Marshal.Copy(IntPtr.Add(locked.Scan0, y * locked.Stride), bits, (h - 1 - y) * stride, w * 3)
        Next
        ' The lock must be released before the bitmap is used again.
        inBmp.UnlockBits(locked)
        ' BITMAPINFOHEADER と画素：両形式の記録が同じものを持つ
        Dim dib() As Byte = New Integer() {40, w, h, &H180001, 0, bits.Length, 0, 0, 0, 0}.SelectMany(AddressOf BitConverter.GetBytes).Concat(bits).ToArray()

        Using bw As New IO.BinaryWriter(New IO.FileStream(outName, IO.FileMode.Create))
            If format.Equals(ImageFormat.Emf) Then
                ' EMR_HEADER, EMR_STRETCHDIBITS, EMR_EOF（枠は 0.01 mm 単位、96 dpi）
                Dim recordSize As Integer = 80 + dib.Length
                ' The first 22 values make the 88-byte header; the frame is in 0.01 mm units, e.g.
                ' w = 96 gives 96*2540\96-1 = 2539. A device of 960 by 254 mm is 10 inches,
                ' matching 96 dpi. The total byte count is 88 + recordSize + 20, across 3 records.
                For Each v As Integer In {1, 88, 0, 0, w - 1, h - 1, 0, 0, w * 2540 \ 96 - 1, h * 2540 \ 96 - 1, _
                                          &H464D4520, &H10000, 88 + recordSize + 20, 3, 1, 0, 0, 0, 960, 960, 254, 254, _
                                          81, recordSize, 0, 0, w - 1, h - 1, 0, 0, 0, 0, w, h, 80, 40, 120, bits.Length, 0, &HCC0020, w, h}
                    bw.Write(v)
                Next
                bw.Write(dib)
                ' The closing record is 5 Integers, 20 bytes, and its last value repeats that
                ' size.
                For Each v As Integer In {14, 20, 0, 16, 20}
                    bw.Write(v)
                Next
            Else
                ' 位置指定ヘッダ（96 単位／インチ）、META_HEADER、ウィンドウ原点と大きさ、META_STRETCHDIB、META_EOF
                Dim recordWords As Integer = (28 + dib.Length) \ 2
                ' The bounding box runs from 0,0 to w,h at 96 units per inch; the last two zeros
                ' form the reserved Integer.
                Dim placeable() As Short = {&HCDD7S, &H9AC6S, 0, 0, 0, CShort(w), CShort(h), 96, 0, 0}
                Dim checksum As Short = 0
                For Each v As Short In placeable
                    bw.Write(v)
                    checksum = checksum Xor v
                Next
                ' The checksum is the XOR of the ten preceding Shorts.
                bw.Write(checksum)
                bw.Write(CShort(1)) : bw.Write(CShort(9)) : bw.Write(CShort(&H300))
                ' The file size in words counts the 9-word header, two 5-word records, the stretch
                ' record and the 3-word end record, without the placeable header; recordWords is
                ' also the largest record.
                bw.Write(9 + 5 + 5 + recordWords + 3) : bw.Write(CShort(0)) : bw.Write(recordWords) : bw.Write(CShort(0))
                bw.Write(5) : bw.Write(CShort(&H20B)) : bw.Write(CShort(0)) : bw.Write(CShort(0))
                bw.Write(5) : bw.Write(CShort(&H20C)) : bw.Write(CShort(h)) : bw.Write(CShort(w))
                ' The record size goes first as an Integer, then the function number, raster op
                ' and usage; the eight Shorts that follow give the source and destination size and
                ' origin, height first.
                bw.Write(recordWords) : bw.Write(CShort(&HF43)) : bw.Write(&HCC0020) : bw.Write(CShort(0))
                For Each v As Short In {CShort(h), CShort(w), 0, 0, CShort(h), CShort(w), 0, 0}
                    bw.Write(v)
                Next
                bw.Write(dib)
                ' The end record is 3 words long: an Integer size and a zero function number.
                bw.Write(3) : bw.Write(CShort(0))
            End If
        End Using
    End Sub

    '   JPG保存画質
    Private Function jpgQuality() As Integer

        ' The text is clamped to 10–100, e.g. "150" gives 100 and "5" gives 10.
        jpgQuality = integerVal(TextInitJpgQuality.Text)
        If jpgQuality > 100 Then
            jpgQuality = 100
        End If
        If jpgQuality < 10 Then
            jpgQuality = 10
        End If
        ' Writing the clamped value back shows the user the quality actually used.
        TextInitJpgQuality.Text = jpgQuality.ToString()
    End Function

#End Region

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The base Dispose runs through Finally even if disposing the components throws, and
        ' components are disposed only on an explicit dispose.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
