' A dialog that closes with an OK or Cancel result and copies its own position and size into
' Form1's text boxes whenever it moves or resizes. Its capture button calls Form1's movie or still
' handler, depending on which mode radio button is checked on Form1.
Partial Public Class Dialog1
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Dialog1_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        Form1.Text_x.Text = CStr(Me.Location.X + Form1.border_left)
        Form1.Text_y.Text = CStr(Me.Location.Y + Form1.border_up)
    End Sub

    Private Sub Dialog1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The reported size leaves out Form1's border widths; for example, a width of 300 with
        ' left and right borders of 8 shows as 284.
        Form1.Text_width.Text = CStr(Me.Width - Form1.border_left - Form1.border_right)
        Form1.Text_height.Text = CStr(Me.Height - Form1.border_up - Form1.border_bottom)
    End Sub

    Private Sub ButtonCap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCap.Click
        If Form1.RadioModeMovie.Checked Then
            Form1.ButtonCap_Click(Nothing, Nothing)
        ElseIf Form1.RadioModeStill.Checked Then
            Form1.ButtonStill_Click(Nothing, Nothing)
        End If
    End Sub
End Class
