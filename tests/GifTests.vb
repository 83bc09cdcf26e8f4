Imports System.Drawing.Imaging

Public Class GifTests
    Private Shared ReadOnly Frames As Bitmap() = {
        Picture(40, 30, Color.White, Color.Red, New Rectangle(0, 0, 10, 10)),
        Picture(40, 30, Color.White, Color.Blue, New Rectangle(10, 0, 10, 10)),
        Picture(40, 30, Color.White, Color.Green, New Rectangle(20, 0, 10, 10))}

    ''' <summary>Frame count, size, a pixel of each frame and its delay (1/100 s), read back with System.Drawing.</summary>
    Private Shared Sub AssertClip(ByVal fileName As String, ByVal spots As Color(), ByVal delay As Integer, Optional ByVal thinnedOut As Boolean = False)
        ' libgdiplus reads a frame left in place (disposal 1) with the previous frame's palette
        ' indices under its transparent pixels, so each frame is read as if disposed (2).
        Dim bytes As Byte() = File.ReadAllBytes(fileName)
        For i As Integer = 0 To bytes.Length - 4
            If bytes(i) = &H21 AndAlso bytes(i + 1) = &HF9 AndAlso bytes(i + 2) = 4 Then bytes(i + 3) = CByte((bytes(i + 3) And &HE3) Or 8)
        Next
        Using gif As New Bitmap(New MemoryStream(bytes))
            Assert.Equal(spots.Length, gif.GetFrameCount(FrameDimension.Time))
            Assert.Equal(New Size(40, 30), gif.Size)
            For i As Integer = 0 To spots.Length - 1
                gif.SelectActiveFrame(FrameDimension.Time, i)
                Assert.Equal(spots(i).ToArgb(), gif.GetPixel(i * 10 + 5, 5).ToArgb())
                If thinnedOut AndAlso i > 0 Then
                    Assert.Equal(0, gif.GetPixel(35, 25).A)
                Else
                    Assert.Equal(Color.White.ToArgb(), gif.GetPixel(35, 25).ToArgb())
                End If
                Assert.Equal(delay, BitConverter.ToInt32(gif.GetPropertyItem(&H5100).Value, 0))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub MakePlaysAndShowsSizeOfTheClip()
        Dim form As strider.Form1 = NewForm1()
        CaptureStills(form, Frames)
        form.TextEditFPS.Text = "5"
        form.TabControl1.SelectedTab = form.TabPageEdit
        Dim paintedFrames As New List(Of Integer)
        AddHandler form.PictureEdit.Paint, Sub() paintedFrames.Add(CInt(Field(form, "FrameCount")))

        Click(form, "ButtonEditMake_Click")

        Dim fileName As String = CStr(Field(form, "tmpAnimaGifName"))
        AssertClip(fileName, {Color.Red, Color.Blue, Color.Green}, 20)
        Assert.Equal("ファイルサイズ: " & Format(New FileInfo(fileName).Length, "#,##0") & " バイト", form.Label_filesize.Text)
        Assert.True(form.TimerAnima.Enabled)
        Assert.Equal(200, form.TimerAnima.Interval)
        ' The edit tab's picture is painted again with each later frame as the clip plays.
        Pump(700)
        Assert.Contains(2, paintedFrames)
        Assert.Contains(3, paintedFrames)
    End Sub

    <Fact>
    Public Sub OptimisedClipShowsWholeFramesOverThePreviousOnes()
        Dim form As strider.Form1 = NewForm1()
        CaptureStills(form, Frames)

        Click(form, "ButtonEditMakeComp_Click")

        Dim fileName As String = CStr(Field(form, "tmpAnimaGifName"))
        ' Pixels equal to the previous frame's are transparent, and each frame is left in place.
        AssertClip(fileName, {Color.Red, Color.Blue, Color.Green}, 10, thinnedOut:=True)
        Dim bytes As Byte() = File.ReadAllBytes(fileName)
        Dim disposals As New List(Of Integer)
        For i As Integer = 0 To bytes.Length - 4
            If bytes(i) = &H21 AndAlso bytes(i + 1) = &HF9 AndAlso bytes(i + 2) = 4 Then disposals.Add((bytes(i + 3) >> 2) And 7)
        Next
        Assert.Equal({1, 1, 1}, disposals)
    End Sub

    <Fact>
    Public Sub SaveCopiesTheClipAndAddsGif()
        Dim form As strider.Form1 = NewForm1()
        CaptureStills(form, Frames)
        ' A start past the last frame is made from the last one, here backwards to the first.
        form.TextEditStart.Text = "50"
        form.TextEditEnd.Text = "1"
        Click(form, "ButtonEditMake_Click")
        Using gif As New Bitmap(CStr(Field(form, "tmpAnimaGifName")))
            Assert.Equal(3, gif.GetFrameCount(FrameDimension.Time))
        End Using
        Dim target As String = Path.Combine(Path.GetTempPath(), "strider-test-save")
        File.Delete(target & ".gif")

        Dim texts As List(Of String) = Answering(Sub() Click(form, "ButtonDownload_Click"), fileName:=target)

        Assert.Equal(File.ReadAllBytes(CStr(Field(form, "tmpAnimaGifName"))), File.ReadAllBytes(target & ".gif"))
        Assert.Equal({target & ".gif で保存しました"}, texts)
    End Sub
End Class
