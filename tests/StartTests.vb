''' <summary>
''' This test checks what loading Form1 does with leftovers and settings, and what closing writes
''' back. A file listed in strider_tmpfilelog.txt must be deleted on load along with the log itself.
''' Quality setting 3 must select the Low radio, and closing with Middle chosen must store 2.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub LoadClearsLoggedTempFilesAndFollowsSettings()
        Dim tmpDirectory As String = Path.GetTempPath() & "lorlatra\strider"
        Directory.CreateDirectory(tmpDirectory)
        Dim leftOver As String = tmpDirectory & "\anima_left_over.gif"
        File.WriteAllText(leftOver, "x")
        File.WriteAllText(tmpDirectory & "\strider_tmpfilelog.txt", leftOver & Environment.NewLine)
        strider.My.MySettings.Default.radioinitgifquality = 3

        Dim form As strider.Form1 = NewForm1()

        Assert.False(File.Exists(leftOver))
        Assert.False(File.Exists(tmpDirectory & "\strider_tmpfilelog.txt"))
        Assert.True(form.RadioInitGifQualityLow.Checked)
        Dim version As Version = GetType(strider.Form1).Assembly.GetName().Version
        Assert.Equal("Version " & version.ToString(), form.Label_version.Text)
        Assert.Equal(7, form.TabControl1.TabPages.Count)

        form.RadioInitGifQualityMiddle.Checked = True
        form.Close()
        Assert.Equal(2, strider.My.MySettings.Default.radioinitgifquality)
        ' Quality goes back to 1 so later tests do not inherit Middle.
        strider.My.MySettings.Default.radioinitgifquality = 1
    End Sub
End Class
