''' <summary>
''' These tests check the initial-value boxes on the Config tab, the half-opacity toggle, the open
''' and close heights, and how saved settings survive. Editing a box writes straight into the shared
''' MySettings.Default, with no Save call, and the window button copies width, height, fps and
''' seconds into the capture boxes. The initial-value button restores the defaults. A second class
''' saves, then reads back through a new MySettings instance and resets afterwards. Later tests see
''' whatever these leave in the shared settings, so they run one after another.
''' </summary>
Public Class SettingsTests
    <Fact>
    Public Sub InitialValuesRestoreTheSettingsAndTheCaptureBoxesTakeThem()
        Dim form As strider.Form1 = NewForm1()
        form.TabControl1.SelectedTab = form.TabPageConfig
        Application.DoEvents()
        form.RadioInitGifQualityLow.Checked = True
        form.TextInitGifRepeat.Text = "4"
        form.TextInitJpgQuality.Text = "50"
        form.TextInitWindowWidth.Text = "320"
        form.TextInitWindowHeight.Text = "0"
        form.TextInitFps.Text = "12"
        form.TextInitSecond.Text = "3"
        Assert.Equal("12", strider.My.MySettings.Default.textinitfps)

        Click(form, "ButtonWindow_Click")
        ' A height of 0 is expected to come back as 1, both in the capture box and in the Config
        ' box it came from.
        Assert.Equal({"320", "1", "12", "3"}, {form.Text_width.Text, form.Text_height.Text, form.Text_fps.Text, form.Text_sec.Text})
        Assert.Equal("1", form.TextInitWindowHeight.Text)

        Click(form, "ButtonInitInitialValue_Click")
        Assert.True(form.RadioInitGifQualityHigh.Checked)
        Assert.Equal({"0", "100", "200", "150", "10", "5"},
                     {form.TextInitGifRepeat.Text, form.TextInitJpgQuality.Text, form.TextInitWindowWidth.Text,
                      form.TextInitWindowHeight.Text, form.TextInitFps.Text, form.TextInitSecond.Text})
        Assert.Equal("10", strider.My.MySettings.Default.textinitfps)
    End Sub

    <Fact>
    Public Sub HalfOpacityOpenAndCloseAndTabsThatNeedRoom()
        Dim form As strider.Form1 = NewForm1()
        Click(form, "LabelHarf_Click")
        Assert.Equal(0.5, form.Opacity)
        Click(form, "LabelHarf_Click")
        Assert.Equal(1.0, form.Opacity)

        ' The open height is 265 plus the trim picture's height, but never less than 275: a
        ' 20-pixel picture gives 285, and a 5-pixel one gives 275.
        Dim open As Integer = Math.Max(265 + form.PictureTrim.Height, 275)
        Click(form, "LabelOpen_Click")
        Assert.Equal(open, form.Height)
        Click(form, "LabelClose_Click")
        Assert.Equal(194, form.Height)

        ' Selecting the tab at index 4 is expected to open the closed window to the same height.
        form.TabControl1.SelectedIndex = 4
        Assert.Equal(open, form.Height)
    End Sub
End Class

Public Class SavedSettingsTests
    <Fact>
    Public Sub SavingKeepsTheValuesThatWereNotChanged()
        Dim settings As strider.My.MySettings = strider.My.MySettings.Default
        Dim names As String() = {"textinitwindowwidth", "textinitjpgquality", "checkftppasv", "radioinitgifquality"}
        ' The values are read by property name before the save, so unchanged ones can be compared
        ' after reloading.
        Dim before As Object() = names.Select(Function(n) settings(n)).ToArray()
        settings.textinitfps = "12"
        settings.Save()

        Dim again As New strider.My.MySettings()
        Assert.Equal("12", again.textinitfps)
        Assert.Equal(before, names.Select(Function(n) again(n)).ToArray())
        ' Reset puts the shared defaults back so later tests do not start from fps 12.
        settings.Reset()
    End Sub
End Class
