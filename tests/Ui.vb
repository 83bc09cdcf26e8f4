Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program's own forms (My.Forms) as a user would, on the test's thread.
''' </summary>
Public Module Ui
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    ''' <summary>A fresh Form1 as My.Forms gives it to the program, shown so that Form1_Load has run.</summary>
    Public Function NewForm1() As strider.Form1
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.Modal Then f.Close()
        Next
        strider.My.MyProject.Forms.Form1 = Nothing
        strider.My.MyProject.Forms.Dialog1 = Nothing
        Dim form As strider.Form1 = strider.My.MyProject.Forms.Form1
        form.StartPosition = FormStartPosition.Manual
        form.Location = New Point(0, 0)
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    Public Function CallPrivate(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Dim method As MethodInfo = target.GetType().GetMethod(name, Flags)
        Try
            Return method.Invoke(target, args)
        Catch ex As TargetInvocationException
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
            Return Nothing
        End Try
    End Function

    ''' <summary>Clicks a button through its Click handler, as Button.PerformClick does for an enabled button.</summary>
    Public Sub Click(ByVal target As Object, ByVal handler As String)
        CallPrivate(target, handler, Nothing, EventArgs.Empty)
    End Sub

    Public Function Field(ByVal target As Object, ByVal name As String) As Object
        Dim type As Type = target.GetType()
        Do While type.GetField(name, Flags) Is Nothing
            type = type.BaseType
        Loop
        Return type.GetField(name, Flags).GetValue(target)
    End Function

    Public Sub SetField(ByVal target As Object, ByVal name As String, ByVal value As Object)
        target.GetType().GetField(name, Flags).SetValue(target, value)
    End Sub

    ''' <summary>Pumps messages until the condition holds, or fails after the timeout.</summary>
    Public Sub WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 30)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Do Until condition()
            If watch.Elapsed.TotalSeconds > seconds Then Throw New TimeoutException()
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' Runs the action while answering every modal dialog that it opens: a message box gets the
    ''' button that answer returns for its text (OK when none), a save dialog the file name, a
    ''' colour dialog the colour. Returns the texts of the message boxes in order.
    ''' </summary>
    Public Function Answering(ByVal action As Action, Optional ByVal answer As Func(Of String, DialogResult) = Nothing,
                              Optional ByVal fileName As String = Nothing, Optional ByVal color As Color = Nothing) As List(Of String)
        Dim texts As New List(Of String)
        Dim timer As New Timer() With {.Interval = 50}
        Dim busy As Boolean = False
        AddHandler timer.Tick,
            Sub()
                If busy Then Return
                busy = True
                For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                    If Not f.Visible Then Continue For
                    If f.GetType().Name = "MessageBoxForm" Then
                        Dim text As String = CStr(Field(f, "msgbox_text"))
                        texts.Add(text)
                        f.DialogResult = If(answer Is Nothing, DialogResult.OK, answer(text))
                    ElseIf f.GetType().Name = "DialogForm" Then
                        Dim dialog As Object = f.GetType().GetField("owner", Flags).GetValue(f)
                        If TypeOf dialog Is FileDialog Then
                            CType(Field(dialog, "fileNameComboBox"), ComboBox).Text = fileName
                            CType(Field(dialog, "openSaveButton"), Button).PerformClick()
                        ElseIf TypeOf dialog Is ColorDialog Then
                            CType(Field(dialog, "selectedColorPanel"), Panel).BackColor = color
                            CType(dialog, ColorDialog).Color = color
                            CType(Field(dialog, "okButton"), Button).PerformClick()
                        End If
                    End If
                Next
                busy = False
            End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
        Return texts
    End Function

    ''' <summary>
    ''' Shows each picture in turn on a borderless window at the capture area and takes it with
    ''' the program's still capture (ButtonStill_Click), filling slots 1 to n.
    ''' </summary>
    Public Sub CaptureStills(ByVal form As strider.Form1, ByVal ParamArray pictures() As Bitmap)
        Dim dialog1 As strider.Dialog1 = strider.My.MyProject.Forms.Dialog1
        Using scene As New Form() With {.FormBorderStyle = FormBorderStyle.None, .StartPosition = FormStartPosition.Manual,
                                         .Location = New Point(700, 500), .Size = pictures(0).Size, .TopMost = True,
                                         .ShowInTaskbar = False}
            scene.Show()
            form.Text_x.Text = "700"
            form.Text_y.Text = "500"
            form.Text_width.Text = pictures(0).Width.ToString()
            form.Text_height.Text = pictures(0).Height.ToString()
            For Each picture As Bitmap In pictures
                scene.BackgroundImage = picture
                scene.Refresh()
                Pump(150)
                form.ButtonStill_Click(Nothing, EventArgs.Empty)
            Next
        End Using
        Application.DoEvents()
    End Sub

    Public Sub Pump(ByVal milliseconds As Integer)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Do While watch.ElapsedMilliseconds < milliseconds
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>A picture of one colour with a rectangle of another.</summary>
    Public Function Picture(ByVal width As Integer, ByVal height As Integer, ByVal back As Color, ByVal fore As Color, ByVal spot As Rectangle) As Bitmap
        Dim bmp As New Bitmap(width, height)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(back)
            Using brush As New SolidBrush(fore)
                g.FillRectangle(brush, spot)
            End Using
        End Using
        Return bmp
    End Function
End Module
