Imports System.Drawing.Imaging

Public Class PickColourTests
    <Fact>
    Public Sub PickReadsTheScreenPixelUnderTheMouseAndMakeUsesItAsTransparent()
        Dim form As strider.Form1 = NewForm1()
        ' The label is expected to show the colour's red, green and blue bytes in hex, so &H12,
        ' &H34, &H56 read as "123456".
        Dim spot As Color = Color.FromArgb(&H12, &H34, &H56)
        CaptureStills(form, Picture(40, 30, Color.White, spot, New Rectangle(0, 0, 20, 30)),
                      Picture(40, 30, Color.White, spot, New Rectangle(20, 0, 20, 30)))
        ' This is a borderless, topmost window of the spot colour, 50 by 50 at 900,100, so the
        ' cursor at 925,125 sits on its centre; Pump lets it paint before the screen is sampled.
        Using scene As New Form() With {.FormBorderStyle = FormBorderStyle.None, .StartPosition = FormStartPosition.Manual,
                                         .Location = New Point(900, 100), .Size = New Size(50, 50), .BackColor = spot, .TopMost = True}
            scene.Show()
            Pump(200)
            Cursor.Position = New Point(925, 125)
            Click(form, "ButtonEditTransparent_Click")
            WaitFor(Function() form.LabelEditTransparentText.Text = "123456")
            Click(form, "PictureEdit_Click")
        End Using
        ' The picture click must stop the sampling timer and leave the picked colour as the
        ' label's fore colour.
        Assert.False(form.TimerEditTransparent.Enabled)
        Assert.Equal(spot.ToArgb(), form.LabelEditTransparent.ForeColor.ToArgb())

        form.CheckEditTransparentFlag.Checked = True
        Click(form, "ButtonEditMake_Click")

        Using gif As New Bitmap(CStr(Field(form, "tmpAnimaGifName")))
            ' Frame 0 has the spot at x 0 to 19, so (5,5) turns transparent while (35,5) stays
            ' white; frame 1 has the spot at x 20 to 39, so the two results swap.
            Assert.Equal(0, gif.GetPixel(5, 5).A)
            Assert.Equal(Color.White.ToArgb(), gif.GetPixel(35, 5).ToArgb())
            gif.SelectActiveFrame(FrameDimension.Time, 1)
            Assert.Equal(Color.White.ToArgb(), gif.GetPixel(5, 5).ToArgb())
            Assert.Equal(0, gif.GetPixel(35, 5).A)
        End Using
    End Sub
End Class
