Imports System.Drawing.Imaging

''' <summary>
''' Tests of the edit tab (trimming, preview, background, saving a still, JPEG quality and outline
''' colour) against a form filled with captured stills.
''' </summary>
Public Class EditTests
    Private Shared Function Numbered(ByVal ParamArray colours() As Color) As Bitmap()
        ' Each picture is 40 by 30 and white, with a 20 by 14 block of the given colour at 10,8.
        ' The block covers columns 10 to 29 and rows 8 to 21.
        Return colours.Select(Function(c) Picture(40, 30, Color.White, c, New Rectangle(10, 8, 20, 14))).ToArray()
    End Function

    <Fact>
    Public Sub TrimApplyCropsEveryFrameToTheSliderBounds()
        Dim form As strider.Form1 = NewForm1()
        CaptureStills(form, Numbered(Color.Red, Color.Blue))
        form.TrackBarTrimLeft.Value = 40
        CallPrivate(form, "TrackBarTrimLeft_Scroll", Nothing, EventArgs.Empty)
        ' A left bound of 40, the full width, is pulled back to 39, so at least one column is
        ' left.
        Assert.Equal(39, form.TrackBarTrimLeft.Value)
        ' These four values cut out exactly the coloured block, and the label reports it as 20 by
        ' 14.
        form.TrackBarTrimLeft.Value = 10
        form.TrackBarTrimRight.Value = 31
        form.TrackBarTrimTop.Value = 23
        form.TrackBarTrimBottom.Value = 8
        ' The Scroll handler is called by hand because setting Value does not refresh the size
        ' label.
        CallPrivate(form, "TrackBarTrimBottom_Scroll", Nothing, EventArgs.Empty)
        Assert.Equal("サイズ W:20 H:14", form.LabelTrimSize.Text)

        Assert.Equal({"トリミングしました"}, Answering(Sub() Click(form, "ButtonTrimApply_Click")))

        ' bmpTrim is indexed like bmpOrg. Both corners of each cropped frame have the block
        ' colour, so no white margin is left.
        Dim trimmed As Bitmap() = CType(Field(form, "bmpTrim"), Bitmap())
        For Each pair In {New With {.Index = 1, .Colour = Color.Red}, New With {.Index = 2, .Colour = Color.Blue}}
            Assert.Equal(New Size(20, 14), trimmed(pair.Index).Size)
            Assert.Equal(pair.Colour.ToArgb(), trimmed(pair.Index).GetPixel(0, 0).ToArgb())
            Assert.Equal(pair.Colour.ToArgb(), trimmed(pair.Index).GetPixel(19, 13).ToArgb())
        Next
        ' Trimming fills bmpTrim and leaves the originals at full size.
        Assert.Equal(New Size(40, 30), CType(Field(form, "bmpOrg"), Bitmap())(1).Size)
    End Sub

    <Fact>
    Public Sub PreviewStepsBackwardsFromStartToEndAndStopsWithoutRepeat()
        Dim form As strider.Form1 = NewForm1()
        CaptureStills(form, Numbered(Color.Red, Color.Green, Color.Blue))
        form.TrackBarEdit.Value = 3
        ' The start button copies the slider position, 3, into the start box (checked below).
        Click(form, "ButtonEditStart_Click")
        form.TextEditEnd.Text = "1"
        form.TextEditFPS.Text = "20"
        form.CheckEditRepeat.Checked = False
        Dim shown As New List(Of Integer)
        AddHandler form.TimerPreview.Tick, Sub() shown.Add(form.TrackBarEdit.Value)

        Click(form, "ButtonEditPreview_Click")
        ' 20 fps gives an interval of 1000 / 20 = 50 ms.
        Assert.Equal(50, form.TimerPreview.Interval)
        WaitFor(Function() Not form.TimerPreview.Enabled)

        Assert.Equal("3", form.TextEditStart.Text)
        ' The preview runs backwards from start 3 to end 1, then stops because repeat is off.
        Assert.Equal({3, 2, 1}, shown)
        form.TrackBarEditBackColor.Value = 5
        CallPrivate(form, "TrackBarEditBackColor_Scroll", Nothing, EventArgs.Empty)
        ' Slider value 5 turns the tab background black and the label shows the value.
        Assert.Equal(Color.Black, form.TabPageEdit.BackColor)
        Assert.Equal("背景色：5", form.LabelEditBackColor.Text)

        ' A start past the last frame begins at the last one, and an empty fps plays at 1.
        form.TextEditStart.Text = "50"
        form.TextEditFPS.Text = ""
        form.TrackBarEdit.Value = 1
        Click(form, "ButtonEditPreview_Click")
        ' The timer is stopped at once so the next tick can be driven by hand.
        form.TimerPreview.Enabled = False
        Assert.Equal(1000, form.TimerPreview.Interval)
        Assert.Equal("1", form.TextEditFPS.Text)
        CallPrivate(form, "TimerPreview_Tick", Nothing, EventArgs.Empty)
        ' One tick puts the slider on frame 3, the last frame, not on 50.
        Assert.Equal(3, form.TrackBarEdit.Value)
    End Sub

    <Fact>
    Public Sub CurrentFrameIsSavedInEachFormatWithItsExtension()
        Dim form As strider.Form1 = NewForm1()
        CaptureStills(form, Numbered(Color.Red))
        Dim folder As String = Path.Combine(Path.GetTempPath(), "strider-test-still")
        ' The folder is emptied first, so File.Exists only sees files saved in this run.
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Directory.CreateDirectory(folder)
        ' A typed name keeps its extension only when it already matches the format, and case is
        ' ignored ("b.PNG"). Otherwise the format's extension is added: "c.png" saved as GIF
        ' becomes "c.png.gif", and names without an extension get one.
        Dim cases = {New With {.Kind = "BMP", .Typed = "a", .Saved = "a.bmp", .Format = ImageFormat.Bmp},
                     New With {.Kind = "PNG", .Typed = "b.PNG", .Saved = "b.PNG", .Format = ImageFormat.Png},
                     New With {.Kind = "GIF", .Typed = "c.png", .Saved = "c.png.gif", .Format = ImageFormat.Gif},
                     New With {.Kind = "JPEG", .Typed = "d.jpeg", .Saved = "d.jpeg", .Format = ImageFormat.Jpeg},
                     New With {.Kind = "TIFF", .Typed = "e", .Saved = "e.tif", .Format = ImageFormat.Tiff},
                     New With {.Kind = "EMF", .Typed = "f", .Saved = "f.emf", .Format = ImageFormat.Emf},
                     New With {.Kind = "EXIF", .Typed = "g", .Saved = "g.exif", .Format = ImageFormat.Exif},
                     New With {.Kind = "WMF", .Typed = "h", .Saved = "h.wmf", .Format = ImageFormat.Wmf}}
        For Each c In cases
            form.ComboBoxStillSave.Text = c.Kind
            Dim texts As List(Of String) = Answering(Sub() Click(form, "ButtonStillSave_Click"), fileName:=Path.Combine(folder, c.Typed))
            Dim saved As String = Path.Combine(folder, c.Saved)
            Assert.Equal({saved & " で保存しました"}, texts)
            Assert.True(File.Exists(saved), saved)
            ' EXIF holds JPEG data. libgdiplus reads the header of a metafile but does not play its
            ' bitmap record, so EMF and WMF are checked as metafiles only.
            Using image As Image = Image.FromFile(saved)
                ' EXIF output is JPEG data, so it is checked against the JPEG Guid.
                Assert.Equal(If(c.Kind = "EXIF", ImageFormat.Jpeg, c.Format).Guid, image.RawFormat.Guid)
                If TypeOf image Is Bitmap Then
                    Assert.Equal(New Size(40, 30), image.Size)
                    ' R is checked against a range, not an exact value, so JPEG loss in the red
                    ' block still passes.
                    Assert.InRange(CType(image, Bitmap).GetPixel(20, 15).R, 200, 255)
                End If
            End Using
        Next
    End Sub

    <Fact>
    Public Sub JpegQualityIsClampedTo10Through100AndWrittenBack()
        Dim form As strider.Form1 = NewForm1()
        CaptureStills(form, Numbered(Color.Red))
        form.ComboBoxStillSave.Text = "JPEG"
        Dim folder As String = Path.GetTempPath()
        ' Old outputs are removed so the size comparison below uses files written in this run.
        File.Delete(Path.Combine(folder, "strider-test-q100.jpg"))
        File.Delete(Path.Combine(folder, "strider-test-q10.jpg"))
        form.TextInitJpgQuality.Text = "150"
        Answering(Sub() Click(form, "ButtonStillSave_Click"), fileName:=Path.Combine(folder, "strider-test-q100.jpg"))
        ' 150 is clamped to 100 and written back to the box; 5 below becomes 10.
        Assert.Equal("100", form.TextInitJpgQuality.Text)
        form.TextInitJpgQuality.Text = "5"
        Answering(Sub() Click(form, "ButtonStillSave_Click"), fileName:=Path.Combine(folder, "strider-test-q10.jpg"))
        Assert.Equal("10", form.TextInitJpgQuality.Text)
        ' The file at quality 10 must be smaller than the one at 100, which shows the quality
        ' setting reaches the encoder.
        Assert.True(New FileInfo(Path.Combine(folder, "strider-test-q10.jpg")).Length < New FileInfo(Path.Combine(folder, "strider-test-q100.jpg")).Length)
        form.TextInitJpgQuality.Text = "100"
    End Sub

    <Fact>
    Public Sub OutlineColourComesFromTheColourDialog()
        Dim form As strider.Form1 = NewForm1()
        Answering(Sub() Click(form, "ButtonEditFuchidori_Click"), color:=Color.FromArgb(&H11, &H22, &H33))
        ' The colour is shown as RRGGBB hex and also used as the label's text colour.
        Assert.Equal("112233", form.LabelEditFuchidoriText.Text)
        Assert.Equal(Color.FromArgb(&H11, &H22, &H33).ToArgb(), form.LabelEditFuchidori.ForeColor.ToArgb())
    End Sub
End Class

''' <summary>
''' Checks the make button's rules for outline and auto-trim, then the image it builds with both
''' switched on.
''' </summary>
Public Class MakeRuleTests
    <Fact>
    Public Sub OutlineAndAutoTrimNeedTransparencyAndAnOutlineEqualToItIsNudged()
        Dim form As strider.Form1 = NewForm1()
        CaptureStills(form, Picture(40, 30, Color.White, Color.Red, New Rectangle(10, 8, 20, 14)))
        form.CheckEditFuchidoriFlag.Checked = True
        ' Outline and auto-trim each need transparency. After either refusal no GIF is made, so
        ' tmpAnimaGifName stays empty.
        Assert.Equal({"ふちどりを行う場合は透過指定する必要が有ります"}, Answering(Sub() Click(form, "ButtonEditMake_Click")))
        form.CheckEditFuchidoriFlag.Checked = False
        form.CheckEditTrimmingFlag.Checked = True
        Assert.Equal({"自動透過トリミングを行う場合は透過指定する必要が有ります"}, Answering(Sub() Click(form, "ButtonEditMake_Click")))
        Assert.Equal("", CStr(Field(form, "tmpAnimaGifName")))

        form.CheckEditTransparentFlag.Checked = True
        form.CheckEditFuchidoriFlag.Checked = True
        form.LabelEditTransparentText.Text = "FFFFFF"
        form.LabelEditFuchidoriText.Text = "FFFFFF"
        form.LabelEditFuchidori.ForeColor = Color.White
        ' With the outline colour equal to the transparent colour, the form asks a question.
        ' Answering Cancel leaves no file made.
        Dim texts As List(Of String) = Answering(Sub() Click(form, "ButtonEditMake_Click"), Function(text) DialogResult.Cancel)
        Assert.Equal({"透過色とふちどり色が同じ場合はふちどりが無視されます。ふちどり色を自動調整しますか?"}, texts)
        Assert.Equal("", CStr(Field(form, "tmpAnimaGifName")))
        ' Answered without Cancel, the outline colour moves one step, from FFFFFF to FFFFFE.
        Answering(Sub() Click(form, "ButtonEditMake_Click"))
        Assert.Equal("FFFFFE", form.LabelEditFuchidoriText.Text)
    End Sub

    <Fact>
    Public Sub OutlineDrawsAroundTheShapeAndAutoTrimCutsToIt()
        Dim form As strider.Form1 = NewForm1()
        CaptureStills(form, Picture(40, 30, Color.White, Color.Red, New Rectangle(10, 8, 20, 14)),
                      Picture(40, 30, Color.White, Color.Red, New Rectangle(12, 8, 20, 14)))
        ' The transparent colour is set in the private field as well as in its label.
        SetField(form, "animaTransparentColor", &HFFFFFF)
        form.LabelEditTransparentText.Text = "FFFFFF"
        form.LabelEditFuchidoriText.Text = "0000FF"
        form.CheckEditTransparentFlag.Checked = True
        form.CheckEditFuchidoriFlag.Checked = True
        form.ComboEditFuchidoriNum.Text = "2"
        form.LabelEditFuchidori.ForeColor = Color.Blue
        form.CheckEditTrimmingFlag.Checked = True

        Click(form, "ButtonEditMake_Click")

        Using gif As New Bitmap(CStr(Field(form, "tmpAnimaGifName")))
            ' The shapes span columns 10 to 31 and rows 8 to 21; two outlines widen that by 2 on each side.
            Assert.Equal(New Size(26, 18), gif.Size)
            Assert.Equal(Color.Blue.ToArgb(), gif.GetPixel(0, 9).ToArgb())
            Assert.Equal(Color.Blue.ToArgb(), gif.GetPixel(1, 9).ToArgb())
            ' On row 9, columns 0 and 1 are the two outline pixels and column 2 is the red shape.
            Assert.Equal(Color.Red.ToArgb(), gif.GetPixel(2, 9).ToArgb())
            ' The corner is outline colour, so diagonal neighbours count when the outline grows.
            Assert.Equal(Color.Blue.ToArgb(), gif.GetPixel(0, 0).ToArgb())
            ' In the first frame the block ends at column 21 of the trimmed image. Column 25 lies
            ' past its two outline columns and is transparent.
            Assert.Equal(0, gif.GetPixel(25, 9).A)
        End Using
    End Sub
End Class
