Imports System.Drawing.Imaging
Namespace animatedGif
''' <summary>
''' GIF89a のブロックを作る。AnimatedGifEncoder、AnimatedGifEncoder2、AnimatedGifEncoder256 が共用する。
''' 色は OptimumColor で 256 色以下に減らし、各コマに局所カラーテーブルを付けて LZW で符号化する。
''' </summary>
Friend Class GifWriter

    ''' <summary>
    ''' ファイルの先頭：ヘッダー、論理画面記述子（大域カラーテーブルなし）、
    ''' repeat が 0 以上ならループブロック（0 は無限、n は n 回）。
    ''' </summary>
    Public Shared Function Header(ByVal screen As Size, ByVal repeat As Integer) As Byte()
        ' The header goes into a MemoryStream and comes back as bytes.
        Dim s As New IO.MemoryStream()
        WriteText(s, "GIF89a")
        WriteShort(s, screen.Width)
        WriteShort(s, screen.Height)
        ' The screen descriptor's packed field, background index and aspect byte are all zero. So
        ' there is no global colour table, and each frame must carry its own.
        s.Write(New Byte() {0, 0, 0}, 0, 3)
        ' A negative repeat writes no loop block at all.
        If repeat >= 0 Then
            ' Extension introducer &H21, application label &HFF, and block size 11 for the
            ' 11-character identifier. The sub-block after it holds 1 and then the loop count;
            ' repeat 3 gives 03 01 03 00 00.
            s.Write(New Byte() {&H21, &HFF, 11}, 0, 3)
            WriteText(s, "NETSCAPE2.0")
            s.Write(New Byte() {3, 1}, 0, 2)
            WriteShort(s, repeat)
            s.WriteByte(0)
        End If
        Return s.ToArray()
    End Function

    ''' <summary>
    ''' 1 コマ：グラフィック制御拡張、イメージ記述子、局所カラーテーブル、画像データ。
    ''' delayTime はミリ秒、transparent が Color.Empty なら透過なし。
    ''' disposal は 1（そのまま残す）か 2（背景に戻す）。
    ''' </summary>
    Public Shared Function Frame(ByVal image As Image, ByVal sample As Integer, ByVal delayTime As Integer, _
                                 ByVal transparent As Color, ByVal disposal As Integer) As Byte()
        Dim w As Integer = image.Width
        Dim h As Integer = image.Height

        ' ピクセルを B,G,R の 3 バイトずつに並べる（OptimumColor の並び）
        Dim argb(w * h * 4 - 1) As Byte
        ' Copying into a new Bitmap gives a lockable bitmap whatever the source Image is, and
        ' Using disposes the copy.
        Using bmp As New Bitmap(image)
            ' Format32bppArgb lays each pixel out in memory as B,G,R,A, so argb(i*4) is blue. Rows
            ' of 4-byte pixels are copied as one block of w*h*4 bytes.
            Dim locked As BitmapData = bmp.LockBits(New Rectangle(0, 0, w, h), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
            Runtime.InteropServices.Marshal.Copy(locked.Scan0, argb, 0, argb.Length)
            bmp.UnlockBits(locked)
        End Using
        ' Alpha (argb(i*4+3)) is dropped. Transparency comes only from the transparent colour.
        Dim bgr(w * h * 3 - 1) As Byte
        For i As Integer = 0 To w * h - 1
            bgr(i * 3) = argb(i * 4)
            bgr(i * 3 + 1) = argb(i * 4 + 1)
            bgr(i * 3 + 2) = argb(i * 4 + 2)
        Next

        ' 減色してパレット番号に置き換える
        Dim oc As New OptimumColor(bgr, bgr.Length, sample, transparent)
        Dim palette() As Byte = oc.Process()
        ' The palette comes back as B,G,R triples.
        Dim colors As Integer = palette.Length \ 3
        Dim indices(w * h - 1) As Byte
        ' The cache is keyed by the packed colour, so oc.Map runs once per distinct colour. B=1,
        ' G=2, R=3 gives key &H010203.
        Dim mapped As New Dictionary(Of Integer, Byte)
        For i As Integer = 0 To w * h - 1
            Dim key As Integer = (CInt(bgr(i * 3)) << 16) Or (CInt(bgr(i * 3 + 1)) << 8) Or bgr(i * 3 + 2)
            Dim index As Byte
            If Not mapped.TryGetValue(key, index) Then
                index = CByte(oc.Map(bgr(i * 3), bgr(i * 3 + 1), bgr(i * 3 + 2)))
                mapped(key) = index
            End If
            indices(i) = index
        Next

        ' 透過色のパレット番号
        Dim transparentIndex As Integer = -1
        ' The match needs exact B,G,R equality, and the first match wins. If no entry matches,
        ' transparentIndex stays -1 and the frame gets no transparency flag.
        If Not transparent.IsEmpty Then
            For i As Integer = 0 To colors - 1
                If palette(i * 3) = transparent.B AndAlso palette(i * 3 + 1) = transparent.G AndAlso palette(i * 3 + 2) = transparent.R Then
                    transparentIndex = i
                    Exit For
                End If
            Next
        End If

        ' カラーテーブルは 2 の (bits) 乗の大きさ
        Dim bits As Integer = 1
        Do While (1 << bits) < colors
            bits += 1
        Loop

        Dim s As New IO.MemoryStream()
        s.Write(New Byte() {&H21, &HF9, 4}, 0, 3)
        ' Disposal goes in bits 2 to 4 and the transparency flag in bit 0. Disposal 2 with
        ' transparency gives 9.
        s.WriteByte(CByte((disposal << 2) Or If(transparentIndex >= 0, 1, 0)))
        ' The delay is stored in hundredths. CInt rounds half to even: 70 ms gives 7, 15 ms gives
        ' 2, 25 ms also gives 2.
        WriteShort(s, CInt(delayTime / 10))
        ' With no transparency the index byte is 0 and the clear flag tells readers to ignore it.
        ' The 0 after it ends the block.
        s.WriteByte(CByte(Math.Max(transparentIndex, 0)))
        s.WriteByte(0)

        ' Image descriptor: each frame is placed at 0,0 and covers its full w by h.
        s.WriteByte(&H2C)
        WriteShort(s, 0)
        WriteShort(s, 0)
        WriteShort(s, w)
        WriteShort(s, h)
        ' &H80 marks a local colour table of 2^bits entries; bits 3 gives &H82.
        s.WriteByte(CByte(&H80 Or (bits - 1)))
        ' パレットは B,G,R の順なので、R,G,B に並べ替えて書く
        For i As Integer = 0 To colors - 1
            s.Write(New Byte() {palette(i * 3 + 2), palette(i * 3 + 1), palette(i * 3)}, 0, 3)
        Next
        ' Zero bytes pad the table up to 2^bits entries. 5 colours with bits 3 need 24 - 15 = 9
        ' bytes; an exact fit writes none.
        s.Write(New Byte((1 << bits) * 3 - palette.Length - 1) {}, 0, (1 << bits) * 3 - palette.Length)

        ' GIF needs a minimum code size of at least 2, so tables with 1 bit are still coded with
        ' 2.
        WriteLzw(s, indices, Math.Max(2, bits))
        Return s.ToArray()
    End Function

    ''' <summary>
    ''' パレット番号の列を GIF の LZW で符号化し、255 バイト以下のサブブロックに分けて書く。
    ''' 符号は 4096 個まで、満ちたらクリア符号を出して表を作り直す。
    ''' </summary>
    Public Shared Sub WriteLzw(ByVal s As IO.Stream, ByVal indices() As Byte, ByVal minCodeSize As Integer)
        ' Minimum size 2 gives clear code 4, end code 5, first free code 6, and codes starting at
        ' 3 bits.
        Dim clearCode As Integer = 1 << minCodeSize
        Dim endCode As Integer = clearCode + 1
        Dim codeSize As Integer = minCodeSize + 1
        Dim nextCode As Integer = endCode + 1
        ' The key is a prefix code (below 4096) shifted over one 8-bit index, mapped to the code
        ' for that string.
        Dim table As New Dictionary(Of Integer, Integer)
        Dim packed As New IO.MemoryStream()
        Dim bitBuffer As Integer = 0
        Dim bitCount As Integer = 0

        ' Codes are packed low bit first, and whole bytes are moved out as soon as 8 bits are
        ' waiting.
        Dim emit = Sub(code As Integer)
                       bitBuffer = bitBuffer Or (code << bitCount)
                       bitCount += codeSize
                       Do While bitCount >= 8
                           packed.WriteByte(CByte(bitBuffer And &HFF))
                           bitBuffer >>= 8
                           bitCount -= 8
                       Loop
                   End Sub

        emit(clearCode)
        ' indices needs at least one entry.
        Dim prefix As Integer = indices(0)
        For i As Integer = 1 To indices.Length - 1
            Dim key As Integer = (prefix << 8) Or indices(i)
            Dim code As Integer
            If table.TryGetValue(key, code) Then
                prefix = code
                Continue For
            End If
            ' The key is unknown, so the code for the longest known string goes out before its
            ' extension is added.
            emit(prefix)
            If nextCode < 4096 Then
                ' 復号側は次の符号からこの幅で読む
                If nextCode = (1 << codeSize) Then codeSize += 1
                table(key) = nextCode
                nextCode += 1
            Else
                ' Once all 4096 codes are used, the current pair is not stored. A clear code at
                ' the full width restarts the table and the width.
                emit(clearCode)
                table.Clear()
                codeSize = minCodeSize + 1
                nextCode = endCode + 1
            End If
            ' The pixel that broke the match starts the next string on its own.
            prefix = indices(i)
        Next
        emit(prefix)
        ' The width step above is repeated so the end code is written at the width the decoder has
        ' reached by then.
        If nextCode < 4096 AndAlso nextCode = (1 << codeSize) Then codeSize += 1
        emit(endCode)
        ' The last partial byte is flushed, with its unused high bits left as zero.
        If bitCount > 0 Then packed.WriteByte(CByte(bitBuffer And &HFF))

        s.WriteByte(CByte(minCodeSize))
        Dim data() As Byte = packed.ToArray()
        ' Data goes out in sub-blocks, each after a length byte: 600 bytes become 255, 255 and 90,
        ' then the 0 terminator.
        For pos As Integer = 0 To data.Length - 1 Step 255
            Dim size As Integer = Math.Min(255, data.Length - pos)
            s.WriteByte(CByte(size))
            s.Write(data, pos, size)
        Next
        s.WriteByte(0)
    End Sub

    Private Shared Sub WriteShort(ByVal s As IO.Stream, ByVal value As Integer)
        ' The value is written little-endian, and bits above 16 are lost; 300 is written as 2C 01.
        s.WriteByte(CByte(value And &HFF))
        s.WriteByte(CByte((value >> 8) And &HFF))
    End Sub

    Private Shared Sub WriteText(ByVal s As IO.Stream, ByVal value As String)
        Dim bytes() As Byte = System.Text.Encoding.ASCII.GetBytes(value)
        s.Write(bytes, 0, bytes.Length)
    End Sub
End Class
End Namespace
