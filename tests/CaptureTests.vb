''' <summary>
''' Drives the capture side of strider.Form1 through its controls and handlers: the capture window
''' that follows the position boxes, timed movie capture into the private bmpOrg array, the limits
''' the capture button enforces, and still capture into numbered slots. Each test starts from a
''' fresh form from NewForm1 and reads private state through Field. The movie test shows a
''' borderless teal form over the capture area and waits for the finish text in LabelInfo, so it
''' needs a live desktop to grab from.
''' </summary>
Public Class CaptureTests
    <Fact>
    Public Sub CaptureWindowFollowsTheBoxesAndWritesItsMovesBack()
        Dim form As strider.Form1 = NewForm1()
        Click(form, "ButtonWindow_Click")
        form.Text_x.Text = "300"
        form.Text_y.Text = "320"
        Click(form, "ButtonWindow_Click")
        Dim dialog As strider.Dialog1 = strider.My.MyProject.Forms.Dialog1
        Application.DoEvents()

        Assert.True(dialog.Visible)
        Assert.True(dialog.TopMost)
        ' The boxes hold the inner corner of the area, so the window sits border_left to the left
        ' of it and border_up above it.
        Assert.Equal(New Point(300 - form.border_left, 320 - form.border_up), dialog.Location)
        ' The test never types a width, yet after the clicks the width box reads 200.
        Assert.Equal("200", form.Text_width.Text)
        ' Moving the window writes back the other way: x becomes 400 plus border_left. DoEvents
        ' lets the move event run before the boxes are read.
        dialog.Location = New Point(400, 420)
        Application.DoEvents()
        Assert.Equal((400 + form.border_left).ToString(), form.Text_x.Text)
        Assert.Equal((420 + form.border_up).ToString(), form.Text_y.Text)
        ' Unchecking the box clears TopMost on the dialog at once, with no DoEvents in between.
        form.CheckTopMost.Checked = False
        Assert.False(dialog.TopMost)
    End Sub

    <Fact>
    Public Sub MovieCaptureCountsDownThenTakesFpsTimesSecondsFramesOfTheArea()
        Dim form As strider.Form1 = NewForm1()
        Dim dialog As strider.Dialog1 = strider.My.MyProject.Forms.Dialog1
        ' The scene covers exactly the 40 by 30 capture area at 700,500 and stays on top, so every
        ' captured pixel should be teal.
        Using scene As New Form() With {.FormBorderStyle = FormBorderStyle.None, .StartPosition = FormStartPosition.Manual,
                                         .Location = New Point(700, 500), .Size = New Size(40, 30), .BackColor = Color.Teal, .TopMost = True}
            scene.Show()
            form.Text_x.Text = "700"
            form.Text_y.Text = "500"
            form.Text_width.Text = "40"
            form.Text_height.Text = "30"
            ' 10 fps for 1 second gives the 10 frames counted below.
            form.Text_fps.Text = "10"
            form.Text_sec.Text = "1"
            form.CheckWait.Checked = True
            form.RadioLate1.Checked = True

            form.ButtonCap_Click(Nothing, EventArgs.Empty)

            ' With the wait on and RadioLate1 chosen, the click only starts a one-second
            ' countdown. The capture timer stays off and the button stays disabled until it ends.
            Assert.Equal("1秒前", form.LabelInfo.Text)
            Assert.False(form.TimerCapture.Enabled)
            Assert.False(form.ButtonCap.Enabled)
            WaitFor(Function() form.LabelInfo.Text = "撮影完了")
        End Using
        Dim frames As Bitmap() = CType(Field(form, "bmpOrg"), Bitmap())
        ' Ten slots are filled and slot 10 is one of them, so the frames are numbered from 1.
        Assert.Equal(10, frames.Count(Function(b) b IsNot Nothing))
        Assert.NotNull(frames(10))
        ' The centre pixel, 20,15, shows the teal scene.
        Assert.Equal(Color.Teal.ToArgb(), frames(10).GetPixel(20, 15).ToArgb())
        Assert.Equal(New Size(40, 30), frames(1).Size)
        Assert.Equal("10", form.LabelEditCountMax.Text)
        Assert.True(form.ButtonCap.Enabled)
        Assert.True(form.ButtonEditMake.Enabled)
    End Sub

    <Fact>
    Public Sub MovieCaptureRefusesOver1000FramesAndAnEmptyArea()
        Dim form As strider.Form1 = NewForm1()
        form.Text_width.Text = "40"
        form.Text_height.Text = "30"
        form.Text_fps.Text = "100"
        ' 100 fps for 11 seconds asks for 1100 frames, which is over the 1000 limit.
        form.Text_sec.Text = "11"
        Assert.Equal({"作成できるアニメーションは最大1000コマです"}, Answering(Sub() form.ButtonCap_Click(Nothing, EventArgs.Empty)))
        form.Text_sec.Text = "1"
        form.Text_width.Text = "0"
        Assert.Equal({"撮影する横幅および縦幅は1ピクセル以上である必要があります"}, Answering(Sub() form.ButtonCap_Click(Nothing, EventArgs.Empty)))
        ' After both refusals the fps box is still enabled and neither timer runs.
        Assert.True(form.Text_fps.Enabled)
        Assert.False(form.TimerCapture.Enabled)
        Assert.False(form.TimerWait.Enabled)
        ' An fps of 0 falls back to 15.
        form.Text_fps.Text = "0"
        Answering(Sub() form.ButtonCap_Click(Nothing, EventArgs.Empty))
        Assert.Equal("15", form.Text_fps.Text)
        ' 1000 ms divided by 15 is 66.67, shown here as 67.
        Assert.Equal(67, form.TimerCapture.Interval)
    End Sub

    <Fact>
    Public Sub StillCaptureFillsTheNextSlotOrTheTypedOne()
        Dim form As strider.Form1 = NewForm1()
        Dim red As Bitmap = Picture(40, 30, Color.Red, Color.Red, Rectangle.Empty)
        CaptureStills(form, red, red, red)
        ' Three red stills fill slots 1 to 3, so the next slot reads 4.
        Assert.Equal("4", form.TextStillNext.Text)

        ' A typed slot overwrites that slot. Here slot 2 turns blue while slot 3 keeps its red.
        form.TextStillNext.Text = "2"
        CaptureStills(form, Picture(40, 30, Color.Blue, Color.Blue, Rectangle.Empty))
        ' An empty box takes the next free slot.
        form.TextStillNext.Text = ""
        CaptureStills(form, Picture(40, 30, Color.Green, Color.Green, Rectangle.Empty))

        Dim frames As Bitmap() = CType(Field(form, "bmpOrg"), Bitmap())
        Assert.Equal(Color.Red.ToArgb(), frames(1).GetPixel(5, 5).ToArgb())
        Assert.Equal(Color.Blue.ToArgb(), frames(2).GetPixel(5, 5).ToArgb())
        Assert.Equal(Color.Red.ToArgb(), frames(3).GetPixel(5, 5).ToArgb())
        Assert.Equal(Color.Green.ToArgb(), frames(4).GetPixel(5, 5).ToArgb())
        ' Green went into slot 4, so the next slot is 5 and the trim tab counts 4 frames.
        Assert.Equal("5", form.TextStillNext.Text)
        Assert.Equal("4", form.LabelTrimCountMax.Text)
    End Sub
End Class
