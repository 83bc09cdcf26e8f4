' Reduces an image's colours to a palette of at most 256 entries and repaints each pixel with a
' palette colour close to it. CompressColor reads the image's pixels as packed 24-bit RGB integers
' and hands them to OptimumColor. It asks OptimumColor first for the palette (Process) and then
' for a palette index per pixel (Map). OptimumColor builds a table of distinct colours with their
' pixel counts; when there are more than 256, it keeps folding the rarest colour into a close
' neighbour until 255 remain. Map searches tables that only Process fills, so Process must run
' first.
Imports System.Collections, System.Drawing.Imaging
Namespace compColor
Public Class OptimumColor

    Private ReadOnly tableR As Byte()
    Private ReadOnly tableG As Byte()
    Private ReadOnly tableB As Byte()
    ''' <summary>
    ''' Pixel count per distinct colour; during Process a zero marks an entry already merged away.
    ''' </summary>
    Private ReadOnly tableC As Integer()
    Private tableCount As Integer
    Private transparentColor As Color = Color.Empty
    ''' <summary>
    ''' Distance threshold taken from the sample argument. A neighbour within this distance ends the
    ''' search early, so larger values accept a near match instead of the nearest one.
    ''' </summary>
    Private ReadOnly together As Integer = 1
    ''' <summary>
    ''' Final palette channels, filled by Process and read by Map. They are sized for 256 entries,
    ''' the most either branch of Process produces.
    ''' </summary>
    Private ReadOnly tableRresult(255) As Byte
    Private ReadOnly tableGresult(255) As Byte
    Private ReadOnly tableBresult(255) As Byte


    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="pixels">画像のピクセル情報</param>
    ''' <param name="pixelLen">ピクセル数</param>
    Public Sub New(pixels() As Integer, pixelLen As Integer, sample As Integer, transparent As Color)
        transparentColor = transparent
        Me.together = sample

        ReDim tableB(pixelLen - 1)
        ReDim tableG(pixelLen - 1)
        ReDim tableR(pixelLen - 1)
        ReDim tableC(pixelLen - 1)

        ' The sort works on a copy, so the caller's pixel order is kept. Sorting puts equal
        ' colours next to each other, so one pass can count them.
        Dim tmpTable() As Integer = DirectCast(pixels.Clone(), Integer())
        Array.Sort(tmpTable)

        Me.tableCount = 0
        tableR(0) = CByte((tmpTable(0) And &HFF0000) >> 16)
        tableG(0) = CByte((tmpTable(0) And &HFF00) >> 8)
        tableB(0) = CByte(tmpTable(0) And &HFF)
        tableC(0) = 1

        ' Example: sorted values 5,5,9 give entry 0 with count 2 and entry 1 with count 1.
        ' tableCount ends as the index of the last entry, and the increment after the loop turns
        ' it into the entry count of 2.
        For i As Integer = 1 To pixelLen - 1
            If tmpTable(i) = tmpTable(i - 1) Then
                tableC(Me.tableCount) += 1
            Else
                Me.tableCount += 1
                tableR(Me.tableCount) = CByte((tmpTable(i) And &HFF0000) >> 16)
                tableG(Me.tableCount) = CByte((tmpTable(i) And &HFF00) >> 8)
                tableB(Me.tableCount) = CByte(tmpTable(i) And &HFF)
                tableC(Me.tableCount) = 1
            End If
        Next i

        Me.tableCount += 1
        ' Trims the arrays, which were sized for the case where every pixel is distinct.
        ReDim Preserve tableR(Me.tableCount - 1)
        ReDim Preserve tableG(Me.tableCount - 1)
        ReDim Preserve tableB(Me.tableCount - 1)
        ReDim Preserve tableC(Me.tableCount - 1)
    End Sub


    ''' <summary>
    ''' カラーテーブルを作る
    ''' </summary>
    Public Function Process() As Byte()
        Dim mindist As Integer
        Dim mincnt As Integer
        ' With at most 256 distinct colours, each one becomes a palette entry as is, stored as
        ' R,G,B triples. tableCount is left unchanged, so Map searches exactly these entries.
        If Me.tableCount <= 256 Then
            Dim result() As Byte
            result = New Byte(Me.tableCount * 3 - 1) {}
            Dim j As Integer = 0
            For i As Integer = 0 To Me.tableCount - 1
                tableRresult(i) = tableR(i)
                tableGresult(i) = tableG(i)
                tableBresult(i) = tableB(i)
                result(j) = tableR(i)
                j += 1
                result(j) = tableG(i)
                j += 1
                result(j) = tableB(i)
                j += 1
            Next i
            Return result
        Else
            Dim mincol2 As Integer
            Dim mincol As Integer
            Dim transparentIndex As Integer = -1


            For i As Integer = 0 To Me.tableCount - 1
                ' transparentIndex stays -1 when no entry matches. With Color.Empty the channels are 0, so pure
                ' black is the colour protected.
                If transparentColor.R = tableR(i) AndAlso transparentColor.G = tableG(i) AndAlso transparentColor.B = tableB(i) Then
                    transparentIndex = i
                    Exit For
                End If
            Next i

            mincol = 0
            mindist = 0
            mincol2 = 0
            ' remaining counts the live entries; the loop stops at 255, one below the palette
            ' limit.
            Dim remaining As Integer = Me.tableCount

            ' Each pass merges the least frequent colour into its nearest neighbour. Entry transparentIndex is
            ' never picked as the source, so the transparent colour always survives.
            Do
                ' The search for the rarest live entry starts at the last merged position and
                ' wraps to the front. Because the test is strict less-than, ties go to the first
                ' entry met in that order.
                mincnt = 99999999
                For i As Integer = mincol To Me.tableCount - 1
                    If tableC(i) <> 0 AndAlso tableC(i) < mincnt AndAlso i <> transparentIndex Then
                        mincnt = tableC(i)
                        mincol = i
                    End If
                Next i
                For i As Integer = 0 To mincol - 1
                    If tableC(i) <> 0 AndAlso tableC(i) < mincnt AndAlso i <> transparentIndex Then
                        mincnt = tableC(i)
                        mincol = i
                    End If
                Next i

                ' Manhattan distance over the three channels. Example: (10,20,30) against
                ' (12,18,30) gives 4; with together at 1 that is not close enough to stop, so the
                ' scan goes on looking for a nearer entry.
                mindist = 99999999
                For i As Integer = mincol To Me.tableCount - 1
                    If tableC(i) <> 0 Then
                        Dim dist As Integer = Math.Abs(CInt(tableR(mincol)) - tableR(i)) + Math.Abs(CInt(tableG(mincol)) - tableG(i)) + Math.Abs(CInt(tableB(mincol)) - tableB(i))
                        If dist < mindist AndAlso mincol <> i Then
                            mindist = dist
                            mincol2 = i
                            If mindist <= Me.together Then
                                Exit For
                            End If
                        End If
                    End If
                Next i

                ' Entries before mincol are scanned only when no entry from mincol onward came
                ' within together.
                If mindist > Me.together Then
                    For i As Integer = 0 To mincol - 1
                        If tableC(i) <> 0 Then
                            Dim dist As Integer = Math.Abs(CInt(tableR(mincol)) - tableR(i)) + Math.Abs(CInt(tableG(mincol)) - tableG(i)) + Math.Abs(CInt(tableB(mincol)) - tableB(i))
                            If dist < mindist AndAlso mincol <> i Then
                                mindist = dist
                                mincol2 = i
                                If mindist <= Me.together Then
                                    Exit For
                                End If
                            End If
                        End If
                    Next i
                End If

                ' The merged colour's pixels are credited to the neighbour, so later passes treat
                ' that neighbour as more frequent.
                tableC(mincol2) += tableC(mincol)
                tableC(mincol) = 0
                remaining -= 1

                ' Every 200 merges, the live entries are packed to the front so later scans are
                ' shorter. transparentIndex is moved with its entry, and the tail counts are zeroed so no stale
                ' entry reads as live.
                If remaining Mod 200 = 0 Then
                    Dim num As Integer = 0
                    For i As Integer = 0 To Me.tableCount - 1
                        If tableC(i) <> 0 Then
                            If i = transparentIndex Then
                                transparentIndex = num
                            End If
                            tableR(num) = tableR(i)
                            tableG(num) = tableG(i)
                            tableB(num) = tableB(i)
                            tableC(num) = tableC(i)
                            num += 1
                        End If
                    Next i
                    For i As Integer = num To Me.tableCount - 1
                        tableC(i) = 0
                    Next i
                    Me.tableCount = num
                End If
            Loop While remaining > 255
            Dim entry As Integer

            entry = 0
            Dim palette() As Byte
            ' Exactly remaining entries still have a nonzero count, so palette is filled completely.
            palette = New Byte(remaining * 3 - 1) {}
            Dim pos As Integer
            pos = 0
            ' Live entries are copied in table order, so entry k of the palette and of the result
            ' tables is the same colour.
            For i As Integer = 0 To Me.tableCount - 1
                If tableC(i) <> 0 Then
                    tableRresult(entry) = tableR(i)
                    tableGresult(entry) = tableG(i)
                    tableBresult(entry) = tableB(i)
                    entry += 1

                    palette(pos) = tableR(i)
                    pos += 1
                    palette(pos) = tableG(i)
                    pos += 1
                    palette(pos) = tableB(i)
                    pos += 1
                End If
            Next i

            ' Map reads tableCount as the number of palette entries.
            Me.tableCount = remaining

            Return palette
        End If

    End Function

    ''' <summary>
    ''' Returns the index of the palette entry with the smallest Manhattan distance to the given
    ''' colour; on ties the lower index wins. Process must have run first, because it fills the
    ''' tables searched here.
    ''' </summary>
    Public Function Map(r As Integer, g As Integer, b As Integer) As Integer
        Dim dist As Integer
        Dim mindist As Integer = 99999999
        Dim mincol As Integer = 0
        For i As Integer = 0 To Me.tableCount - 1

            dist = Math.Abs(r - tableRresult(i)) + Math.Abs(g - tableGresult(i)) + Math.Abs(b - tableBresult(i))
            If dist < mindist Then
                mindist = dist
                mincol = i
            End If
        Next i
        Return mincol
    End Function
End Class

''' <summary>
''' Front end used per frame. Each AddFrame call replaces pixels, colorTable and resultPixels, so
''' one instance keeps only the last frame's state.
''' </summary>
Public Class CompressColor
    Private transparent As Color = Color.Empty

    Private pixels() As Integer

    ''' <summary>
    ''' color table
    ''' </summary>
    Private colorTable() As Byte

    ''' <summary>
    ''' reduced image
    ''' </summary>
    Private resultPixels() As Integer

    Private sample As Integer = 1

    ''' <summary>
    ''' 透過色を設定する
    ''' </summary>
    Public Property TransparentColor() As Color
        Get
            Return transparent
        End Get
        Set(value As Color)
            transparent = value
        End Set
    End Property


    ''' <summary>
    ''' 減色の品質
    ''' </summary>
    Public Property Quality() As GifQuality
        Get
            ' sample serves both as the stored quality and as the merge threshold passed to
            ' OptimumColor.
            Return CType(sample, GifQuality)
        End Get
        Set(value As GifQuality)
            Dim sampleValue As GifQuality = value
            ' Values below High are raised to 1, so the threshold is at least 1. Higher values
            ' such as Low (100) let Process stop at the first neighbour within 100, which gives
            ' coarser merges.
            If sampleValue < GifQuality.High Then
                sampleValue = GifQuality.High
            End If
            sample = CInt(sampleValue)
        End Set
    End Property

    ''' <summary>
    ''' アニメーションフレームを追加する
    ''' </summary>
    Public Function AddFrame(im As Image) As Integer()
        'get rgb from image 
        GetImagePixels(im)
        'reduce color in an image 
        AnalyzePixels()
        ' The result holds packed RGB colours taken from the palette, not palette indices.
        Return resultPixels
    End Function

    ''' <summary>
    ''' 画像のピクセル情報を取得する
    ''' </summary>
    Protected Sub GetImagePixels(im As Image)
        'ピクセルを格納する変数を用意する
        pixels = New Integer(im.Width * im.Height - 1) {}

        'ピクセル情報を取得する
        Dim bmp As New Bitmap(im)
        Dim col As Color
        Dim i As Integer = 0
        ' Pixels are stored row by row, so pixel (x, y) lands at index y * Width + x, and alpha is
        ' dropped. Example: R=1, G=2, B=3 packs to 66051 (65536 + 512 + 3).
        For y As Integer = 0 To im.Height - 1
            For x As Integer = 0 To im.Width - 1
                'ピクセルのカラーを取得
                col = bmp.GetPixel(x, y)

                'red, green and blue color
                pixels(i) = (CInt(col.R) << 16) + (CInt(col.G) << 8) + col.B
                i = i + 1
            Next x
        Next y
        ' Releases the copied bitmap only; im is left to the caller.
        bmp.Dispose()
    End Sub

    ''' <summary>
    ''' 画像を解析する
    ''' </summary>
    Protected Sub AnalyzePixels()
        Dim count As Integer = pixels.Length
        resultPixels = New Integer(count - 1) {}
        Dim paletteIndex As Integer
        ' A new OptimumColor is built on each call, so no palette carries over between frames.
        Dim oc As New OptimumColor(pixels, count, sample, transparent)
        colorTable = oc.Process()
        For i As Integer = 0 To count - 1
            ' Each pixel is unpacked back into channels and mapped to a palette index. That index
            ' times 3 locates its R,G,B triple in colorTable.
            paletteIndex = oc.Map(pixels(i) >> 16 And &HFF, pixels(i) >> 8 And &HFF, pixels(i) And &HFF)
            resultPixels(i) = (CInt(colorTable(paletteIndex * 3)) << 16) + (CInt(colorTable(paletteIndex * 3 + 1)) << 8) + CInt(colorTable(paletteIndex * 3 + 2))
        Next i
    End Sub

    ''' <summary>
    ''' The values are the merge threshold used by OptimumColor, a sum of channel distances, not a
    ''' percentage.
    ''' </summary>
    Public Enum GifQuality
        High = 1
        Middle = 50
        Low = 100
    End Enum
End Class
End Namespace
