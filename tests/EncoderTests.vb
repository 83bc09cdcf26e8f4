Imports System.Drawing.Imaging
Imports strider.animatedGif

''' <summary>The rules of the GIF writer that 作成, 最適化作成 and the still GIF rest on.</summary>
Public Class EncoderTests
    ''' <summary>
    ''' Only the first encoder is started with True, and the 3B trailer is added once at the end, so
    ''' the frames join into one GIF stream.
    ''' </summary>
    Private Shared Function Encode(ByVal repeat As Integer, ByVal transparent As Color, ByVal ParamArray frames() As Bitmap) As Byte()
        Dim data As New List(Of Byte)
        For i As Integer = 0 To frames.Length - 1
            ' A DelayTime of 70 ms is written as 7 hundredths of a second.
            Dim gif As New AnimatedGifEncoder2 With {.imgSize = frames(0).Size, .RepeatTimes = repeat, .DelayTime = 70, .TransparentColor = transparent}
            gif.Start(i = 0)
            data.AddRange(gif.AddFrame(frames(i)))
            gif.Finish()
        Next
        data.Add(&H3B)
        Return data.ToArray()
    End Function

    Private Shared Function Decode(ByVal data As Byte()) As Bitmap
        Return New Bitmap(New MemoryStream(data))
    End Function

    ''' <summary>The loop block, if any: its count.</summary>
    Private Shared Function LoopCount(ByVal data As Byte()) As Integer?
        Dim at As Integer = Text.Encoding.ASCII.GetString(data).IndexOf("NETSCAPE2.0")
        If at < 0 Then Return Nothing
        ' After the 11-byte identifier come the sub-block size and a 1. The count follows at
        ' offsets 13 and 14, low byte first.
        Return data(at + 13) Or (CInt(data(at + 14)) << 8)
    End Function

    <Fact>
    Public Sub RepeatMinusOneWritesNoLoopBlockZeroLoopsForeverAndNLoopsNTimes()
        Dim frame As Bitmap = Picture(8, 8, Color.White, Color.Black, New Rectangle(0, 0, 4, 4))
        Assert.Null(LoopCount(Encode(-1, Color.Empty, frame, frame)))
        Assert.Equal(0, LoopCount(Encode(0, Color.Empty, frame, frame)))
        Assert.Equal(3, LoopCount(Encode(3, Color.Empty, frame, frame)))
        Using gif As Bitmap = Decode(Encode(3, Color.Empty, frame, frame))
            Assert.Equal(2, gif.GetFrameCount(FrameDimension.Time))
            ' Property &H5100 gives each frame's delay, 7 from the 70 ms above.
            Assert.Equal(7, BitConverter.ToInt32(gif.GetPropertyItem(&H5100).Value, 0))
        End Using
    End Sub

    <Fact>
    Public Sub TransparentColourIsMarkedOnlyWhenGiven()
        Dim frame As Bitmap = Picture(8, 8, Color.White, Color.FromArgb(1, 254, 1), New Rectangle(0, 0, 4, 4))
        Using gif As Bitmap = Decode(Encode(0, Color.FromArgb(1, 254, 1), frame))
            ' The block drawn in the transparent colour reads back with alpha 0, and white is
            ' untouched.
            Assert.Equal(0, gif.GetPixel(1, 1).A)
            Assert.Equal(Color.White.ToArgb(), gif.GetPixel(6, 6).ToArgb())
        End Using
        Using gif As Bitmap = Decode(Encode(0, Color.Empty, frame))
            Assert.Equal(Color.FromArgb(1, 254, 1).ToArgb(), gif.GetPixel(1, 1).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub FrameOfMoreThan256ColoursIsReducedToNearColours()
        Dim frame As New Bitmap(64, 64)
        For y As Integer = 0 To 63
            For x As Integer = 0 To 63
                ' 64 by 64 distinct colours give 4096 colours. Pixel 40,20 started as 160,80,128,
                ' and the sum of its channel errors must stay within 24.
                frame.SetPixel(x, y, Color.FromArgb(x * 4, y * 4, 128))
            Next
        Next
        Using gif As Bitmap = Decode(Encode(0, Color.Empty, frame))
            Dim pixel As Color = gif.GetPixel(40, 20)
            Assert.InRange(Math.Abs(pixel.R - 160) + Math.Abs(pixel.G - 80) + Math.Abs(pixel.B - 128), 0, 24)
        End Using
    End Sub

    <Fact>
    Public Sub TransparentColourKeepsItsEntryAmongMoreThan256Colours()
        ' The transparent colour is used once, less than any other, so it would be merged first were
        ' it not kept. With 500 colours the tables are packed while it is kept.
        For Each count As Integer In {300, 500}
            Dim frame As New Bitmap(32, 32)
            For i As Integer = 0 To 32 * 32 - 1
                ' Each colour fills two pixels, and n is capped at count - 2. So there are count -
                ' 1 grey-blue colours plus the transparent one, which fills a single pixel.
                Dim n As Integer = Math.Min(i \ 2, count - 2)
                frame.SetPixel(i Mod 32, i \ 32, Color.FromArgb((n Mod 25) * 10, (n \ 25) * 10, 100))
            Next
            frame.SetPixel(31, 31, Color.FromArgb(10, 20, 255))
            Using gif As Bitmap = Decode(Encode(0, Color.FromArgb(10, 20, 255), frame))
                Assert.Equal(0, gif.GetPixel(31, 31).A)
            End Using
        Next
    End Sub

    <Fact>
    Public Sub FrameThatFillsTheCodeTableIsDecodedWhole()
        ' Noise of 256 colours over 300 x 300 pixels needs far more than 4096 codes, so the table fills and starts again.
        Dim random As New Random(7)
        Dim frame As New Bitmap(300, 300)
        Dim colours(255) As Color
        For i As Integer = 0 To 255
            ' R equals i, so all 256 colours differ and fit the palette without loss, which lets
            ' the pixels be compared exactly.
            colours(i) = Color.FromArgb(i, (i * 37) And 255, (i * 91) And 255)
        Next
        For y As Integer = 0 To 299
            For x As Integer = 0 To 299
                frame.SetPixel(x, y, colours(random.Next(256)))
            Next
        Next
        Dim file As String = Path.Combine(Path.GetTempPath(), "strider-test-lzw.gif")
        Dim encoder As New AnimatedGifEncoder()
        Assert.True(encoder.Start(file))
        encoder.AddFrame(frame)
        encoder.Finish()
        Using gif As New Bitmap(file)
            For y As Integer = 0 To 299 Step 7
                For x As Integer = 0 To 299 Step 11
                    Assert.Equal(frame.GetPixel(x, y).ToArgb(), gif.GetPixel(x, y).ToArgb())
                Next
            Next
            ' The last pixel is encoded after many table resets, so it checks the clear and
            ' restart path through to the end code.
            Assert.Equal(frame.GetPixel(299, 299).ToArgb(), gif.GetPixel(299, 299).ToArgb())
        End Using
        ' Start returns False when the target folder does not exist.
        Assert.False(New AnimatedGifEncoder().Start(Path.Combine(Path.GetTempPath(), "no-such-folder", "x.gif")))
    End Sub
End Class
