Partial Public Class Form1

    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    ' Windows フォーム デザイナで必要です。

    ' メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    ' Windows フォーム デザイナを使用して変更できます。  
    ' コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.ButtonCap = New System.Windows.Forms.Button()
        Me.ButtonWindow = New System.Windows.Forms.Button()
        Me.Text_width = New System.Windows.Forms.TextBox()
        Me.Text_height = New System.Windows.Forms.TextBox()
        Me.Text_y = New System.Windows.Forms.TextBox()
        Me.Text_x = New System.Windows.Forms.TextBox()
        Me.Text_sec = New System.Windows.Forms.TextBox()
        Me.Text_fps = New System.Windows.Forms.TextBox()
        Me.TimerCapture = New System.Windows.Forms.Timer(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.LabelInfo = New System.Windows.Forms.Label()
        Me.Panel_3 = New System.Windows.Forms.Panel()
        Me.Panel_2 = New System.Windows.Forms.Panel()
        Me.Panel_1 = New System.Windows.Forms.Panel()
        Me.Panel_0 = New System.Windows.Forms.Panel()
        Me.CheckWait = New System.Windows.Forms.CheckBox()
        Me.TimerWait = New System.Windows.Forms.Timer(Me.components)
        Me.CheckMinimum = New System.Windows.Forms.CheckBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPageCapture = New System.Windows.Forms.TabPage()
        Me.PanelStill = New System.Windows.Forms.Panel()
        Me.ButtonStill = New System.Windows.Forms.Button()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.TextStillNext = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.RadioModeStill = New System.Windows.Forms.RadioButton()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.RadioModeMovie = New System.Windows.Forms.RadioButton()
        Me.PanelMovie = New System.Windows.Forms.Panel()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.RadioLate3 = New System.Windows.Forms.RadioButton()
        Me.CheckTopMost = New System.Windows.Forms.CheckBox()
        Me.RadioLate2 = New System.Windows.Forms.RadioButton()
        Me.RadioLate1 = New System.Windows.Forms.RadioButton()
        Me.TabPageTrim = New System.Windows.Forms.TabPage()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.LabelTrimProgress = New System.Windows.Forms.Label()
        Me.ButtonTrimApply = New System.Windows.Forms.Button()
        Me.PictureTrim = New System.Windows.Forms.PictureBox()
        Me.LabelTrimSize = New System.Windows.Forms.Label()
        Me.LabelTrimBottom = New System.Windows.Forms.Label()
        Me.LabelTrimTop = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.LabelTrimRight = New System.Windows.Forms.Label()
        Me.LabelTrimLeft = New System.Windows.Forms.Label()
        Me.LabelTrimBackColor = New System.Windows.Forms.Label()
        Me.TrackBarTrimBackColor = New System.Windows.Forms.TrackBar()
        Me.LabelTrimCountCurrent = New System.Windows.Forms.Label()
        Me.LabelTrimCountMax = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.TrackBarTrim = New System.Windows.Forms.TrackBar()
        Me.TrackBarTrimRight = New System.Windows.Forms.TrackBar()
        Me.TrackBarTrimBottom = New System.Windows.Forms.TrackBar()
        Me.TrackBarTrimLeft = New System.Windows.Forms.TrackBar()
        Me.TrackBarTrimTop = New System.Windows.Forms.TrackBar()
        Me.TabPageEdit = New System.Windows.Forms.TabPage()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.LabelInfoEdit = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.ComboBoxStillSave = New System.Windows.Forms.ComboBox()
        Me.ButtonStillSave = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label_filesize = New System.Windows.Forms.Label()
        Me.ButtonDownload = New System.Windows.Forms.Button()
        Me.ButtonPlayAnima = New System.Windows.Forms.Button()
        Me.ButtonStopAnima = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.CheckEditTrimmingFlag = New System.Windows.Forms.CheckBox()
        Me.ButtonEditFuchidori = New System.Windows.Forms.Button()
        Me.ButtonEditTransparent = New System.Windows.Forms.Button()
        Me.LabelEditFuchidoriText = New System.Windows.Forms.Label()
        Me.LabelEditFuchidori = New System.Windows.Forms.Label()
        Me.ComboEditFuchidoriNum = New System.Windows.Forms.ComboBox()
        Me.CheckEditFuchidoriFlag = New System.Windows.Forms.CheckBox()
        Me.ButtonEditMakeComp = New System.Windows.Forms.Button()
        Me.ButtonEditMake = New System.Windows.Forms.Button()
        Me.ButtonEditPreviewStop = New System.Windows.Forms.Button()
        Me.CheckEditTransparentFlag = New System.Windows.Forms.CheckBox()
        Me.ButtonEditPreview = New System.Windows.Forms.Button()
        Me.LabelEditTransparentText = New System.Windows.Forms.Label()
        Me.ButtonEditStart = New System.Windows.Forms.Button()
        Me.LabelEditTransparent = New System.Windows.Forms.Label()
        Me.CheckEditRepeat = New System.Windows.Forms.CheckBox()
        Me.TextEditStart = New System.Windows.Forms.TextBox()
        Me.TextEditEnd = New System.Windows.Forms.TextBox()
        Me.ButtonEditEnd = New System.Windows.Forms.Button()
        Me.TextEditFPS = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.LabelEditBackColor = New System.Windows.Forms.Label()
        Me.TrackBarEditBackColor = New System.Windows.Forms.TrackBar()
        Me.LabelEditCountCurrent = New System.Windows.Forms.Label()
        Me.LabelEditCountMax = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.PictureEdit = New System.Windows.Forms.PictureBox()
        Me.TrackBarEdit = New System.Windows.Forms.TrackBar()
        Me.TabPageAmeba = New System.Windows.Forms.TabPage()
        Me.LabelAmebaProgress = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.RadioAmebaJPG = New System.Windows.Forms.RadioButton()
        Me.RadioAmebaPNG = New System.Windows.Forms.RadioButton()
        Me.RadioAmebaGIF = New System.Windows.Forms.RadioButton()
        Me.RadioAmebaAnima = New System.Windows.Forms.RadioButton()
        Me.ButtonAmebaImageFolder = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TextAmebaTitle = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ButtonAmebaUpload = New System.Windows.Forms.Button()
        Me.TextAmebaPassword = New System.Windows.Forms.TextBox()
        Me.TextAmebaId = New System.Windows.Forms.TextBox()
        Me.TabPageFtp = New System.Windows.Forms.TabPage()
        Me.LabelFtpProgress = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.RadioFtpJPG = New System.Windows.Forms.RadioButton()
        Me.RadioFtpPNG = New System.Windows.Forms.RadioButton()
        Me.RadioFtpGIF = New System.Windows.Forms.RadioButton()
        Me.RadioFtpAnima = New System.Windows.Forms.RadioButton()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TextFtpFilename = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.ButtonFtpUpload = New System.Windows.Forms.Button()
        Me.CheckFtpPasv = New System.Windows.Forms.CheckBox()
        Me.TextFtpDirectory = New System.Windows.Forms.TextBox()
        Me.TextFtpPassword = New System.Windows.Forms.TextBox()
        Me.TextFtpUser = New System.Windows.Forms.TextBox()
        Me.TextFtpHost = New System.Windows.Forms.TextBox()
        Me.TabPageConfig = New System.Windows.Forms.TabPage()
        Me.TextInitSecond = New System.Windows.Forms.TextBox()
        Me.TextInitFps = New System.Windows.Forms.TextBox()
        Me.TextInitWindowHeight = New System.Windows.Forms.TextBox()
        Me.TextInitWindowWidth = New System.Windows.Forms.TextBox()
        Me.TextInitJpgQuality = New System.Windows.Forms.TextBox()
        Me.TextInitGifRepeat = New System.Windows.Forms.TextBox()
        Me.RadioInitGifQualityLow = New System.Windows.Forms.RadioButton()
        Me.RadioInitGifQualityMiddle = New System.Windows.Forms.RadioButton()
        Me.RadioInitGifQualityHigh = New System.Windows.Forms.RadioButton()
        Me.ButtonInitInitialValue = New System.Windows.Forms.Button()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TabPageCopyright = New System.Windows.Forms.TabPage()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label_version = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.LabelHarf = New System.Windows.Forms.Label()
        Me.TimerAnima = New System.Windows.Forms.Timer(Me.components)
        Me.TimerPreview = New System.Windows.Forms.Timer(Me.components)
        Me.TimerVersionCheck = New System.Windows.Forms.Timer(Me.components)
        Me.LabelOpen = New System.Windows.Forms.Label()
        Me.LabelClose = New System.Windows.Forms.Label()
        Me.TimerEditTransparent = New System.Windows.Forms.Timer(Me.components)
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.TabControl1.SuspendLayout()
        Me.TabPageCapture.SuspendLayout()
        Me.PanelStill.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.PanelMovie.SuspendLayout()
        Me.TabPageTrim.SuspendLayout()
        CType(Me.PictureTrim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBarTrimBackColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBarTrim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBarTrimRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBarTrimBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBarTrimLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBarTrimTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageEdit.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.TrackBarEditBackColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBarEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageAmeba.SuspendLayout()
        Me.TabPageFtp.SuspendLayout()
        Me.TabPageConfig.SuspendLayout()
        Me.TabPageCopyright.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ButtonCap
        '
        Me.ButtonCap.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonCap.Location = New System.Drawing.Point(288, 4)
        Me.ButtonCap.Name = "ButtonCap"
        Me.ButtonCap.Size = New System.Drawing.Size(126, 28)
        Me.ButtonCap.TabIndex = 1
        Me.ButtonCap.Text = "動画撮影"
        Me.ButtonCap.UseVisualStyleBackColor = True
        '
        'ButtonWindow
        '
        Me.ButtonWindow.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonWindow.Location = New System.Drawing.Point(4, 2)
        Me.ButtonWindow.Name = "ButtonWindow"
        Me.ButtonWindow.Size = New System.Drawing.Size(84, 25)
        Me.ButtonWindow.TabIndex = 0
        Me.ButtonWindow.Text = "撮影窓表示"
        Me.ButtonWindow.UseVisualStyleBackColor = True
        '
        'Text_width
        '
        Me.Text_width.Location = New System.Drawing.Point(39, 65)
        Me.Text_width.Name = "Text_width"
        Me.Text_width.Size = New System.Drawing.Size(48, 19)
        Me.Text_width.TabIndex = 4
        Me.Text_width.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Text_height
        '
        Me.Text_height.Location = New System.Drawing.Point(39, 83)
        Me.Text_height.Name = "Text_height"
        Me.Text_height.Size = New System.Drawing.Size(48, 19)
        Me.Text_height.TabIndex = 5
        Me.Text_height.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Text_y
        '
        Me.Text_y.Location = New System.Drawing.Point(39, 47)
        Me.Text_y.Name = "Text_y"
        Me.Text_y.Size = New System.Drawing.Size(48, 19)
        Me.Text_y.TabIndex = 3
        Me.Text_y.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Text_x
        '
        Me.Text_x.Location = New System.Drawing.Point(39, 29)
        Me.Text_x.Name = "Text_x"
        Me.Text_x.Size = New System.Drawing.Size(48, 19)
        Me.Text_x.TabIndex = 2
        Me.Text_x.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Text_sec
        '
        Me.Text_sec.Location = New System.Drawing.Point(58, 22)
        Me.Text_sec.Name = "Text_sec"
        Me.Text_sec.Size = New System.Drawing.Size(48, 19)
        Me.Text_sec.TabIndex = 7
        Me.Text_sec.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Text_fps
        '
        Me.Text_fps.Location = New System.Drawing.Point(58, 4)
        Me.Text_fps.Name = "Text_fps"
        Me.Text_fps.Size = New System.Drawing.Size(48, 19)
        Me.Text_fps.TabIndex = 6
        Me.Text_fps.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 12)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "位置X"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 52)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 12)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "位置Y"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 86)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(29, 12)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "縦幅"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 69)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(29, 12)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "横幅"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(41, 25)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(17, 12)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "秒"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(31, 7)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(26, 12)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "FPS"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LabelInfo
        '
        Me.LabelInfo.AutoSize = True
        Me.LabelInfo.ForeColor = System.Drawing.Color.Green
        Me.LabelInfo.Location = New System.Drawing.Point(340, 35)
        Me.LabelInfo.Name = "LabelInfo"
        Me.LabelInfo.Size = New System.Drawing.Size(41, 12)
        Me.LabelInfo.TabIndex = 23
        Me.LabelInfo.Text = "撮影中"
        '
        'Panel_3
        '
        Me.Panel_3.BackColor = System.Drawing.Color.Red
        Me.Panel_3.Location = New System.Drawing.Point(291, 35)
        Me.Panel_3.Name = "Panel_3"
        Me.Panel_3.Size = New System.Drawing.Size(10, 10)
        Me.Panel_3.TabIndex = 24
        '
        'Panel_2
        '
        Me.Panel_2.BackColor = System.Drawing.Color.Red
        Me.Panel_2.Location = New System.Drawing.Point(303, 35)
        Me.Panel_2.Name = "Panel_2"
        Me.Panel_2.Size = New System.Drawing.Size(10, 10)
        Me.Panel_2.TabIndex = 25
        '
        'Panel_1
        '
        Me.Panel_1.BackColor = System.Drawing.Color.Red
        Me.Panel_1.Location = New System.Drawing.Point(315, 35)
        Me.Panel_1.Name = "Panel_1"
        Me.Panel_1.Size = New System.Drawing.Size(10, 10)
        Me.Panel_1.TabIndex = 26
        '
        'Panel_0
        '
        Me.Panel_0.BackColor = System.Drawing.Color.Chartreuse
        Me.Panel_0.Location = New System.Drawing.Point(327, 35)
        Me.Panel_0.Name = "Panel_0"
        Me.Panel_0.Size = New System.Drawing.Size(10, 10)
        Me.Panel_0.TabIndex = 27
        '
        'CheckWait
        '
        Me.CheckWait.AutoSize = True
        Me.CheckWait.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CheckWait.Location = New System.Drawing.Point(112, 34)
        Me.CheckWait.Name = "CheckWait"
        Me.CheckWait.Size = New System.Drawing.Size(122, 16)
        Me.CheckWait.TabIndex = 10
        Me.CheckWait.Text = "遅れて撮影開始-→"
        Me.CheckWait.UseVisualStyleBackColor = True
        '
        'CheckMinimum
        '
        Me.CheckMinimum.AutoSize = True
        Me.CheckMinimum.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CheckMinimum.Location = New System.Drawing.Point(112, 19)
        Me.CheckMinimum.Name = "CheckMinimum"
        Me.CheckMinimum.Size = New System.Drawing.Size(106, 16)
        Me.CheckMinimum.TabIndex = 9
        Me.CheckMinimum.Text = "撮影中は最小化"
        Me.CheckMinimum.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPageCapture)
        Me.TabControl1.Controls.Add(Me.TabPageTrim)
        Me.TabControl1.Controls.Add(Me.TabPageEdit)
        Me.TabControl1.Controls.Add(Me.TabPageAmeba)
        Me.TabControl1.Controls.Add(Me.TabPageFtp)
        Me.TabControl1.Controls.Add(Me.TabPageConfig)
        Me.TabControl1.Controls.Add(Me.TabPageCopyright)
        Me.TabControl1.Location = New System.Drawing.Point(5, 4)
        Me.TabControl1.MinimumSize = New System.Drawing.Size(523, 88)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(523, 154)
        Me.TabControl1.TabIndex = 0
        '
        'TabPageCapture
        '
        Me.TabPageCapture.Controls.Add(Me.PanelStill)
        Me.TabPageCapture.Controls.Add(Me.Panel6)
        Me.TabPageCapture.Controls.Add(Me.PanelMovie)
        Me.TabPageCapture.Controls.Add(Me.Label2)
        Me.TabPageCapture.Controls.Add(Me.Text_width)
        Me.TabPageCapture.Controls.Add(Me.Text_height)
        Me.TabPageCapture.Controls.Add(Me.Text_x)
        Me.TabPageCapture.Controls.Add(Me.Text_y)
        Me.TabPageCapture.Controls.Add(Me.Label3)
        Me.TabPageCapture.Controls.Add(Me.Label5)
        Me.TabPageCapture.Controls.Add(Me.Label4)
        Me.TabPageCapture.Controls.Add(Me.ButtonWindow)
        Me.TabPageCapture.Location = New System.Drawing.Point(4, 22)
        Me.TabPageCapture.Name = "TabPageCapture"
        Me.TabPageCapture.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageCapture.Size = New System.Drawing.Size(515, 128)
        Me.TabPageCapture.TabIndex = 0
        Me.TabPageCapture.Text = "撮影"
        Me.TabPageCapture.UseVisualStyleBackColor = True
        '
        'PanelStill
        '
        Me.PanelStill.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PanelStill.Controls.Add(Me.ButtonStill)
        Me.PanelStill.Controls.Add(Me.Label41)
        Me.PanelStill.Controls.Add(Me.TextStillNext)
        Me.PanelStill.Controls.Add(Me.Label39)
        Me.PanelStill.Location = New System.Drawing.Point(93, 87)
        Me.PanelStill.Name = "PanelStill"
        Me.PanelStill.Size = New System.Drawing.Size(417, 36)
        Me.PanelStill.TabIndex = 30
        '
        'ButtonStill
        '
        Me.ButtonStill.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonStill.Location = New System.Drawing.Point(288, 4)
        Me.ButtonStill.Name = "ButtonStill"
        Me.ButtonStill.Size = New System.Drawing.Size(126, 28)
        Me.ButtonStill.TabIndex = 34
        Me.ButtonStill.Text = "静止画撮影"
        Me.ButtonStill.UseVisualStyleBackColor = True
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(106, 8)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(59, 12)
        Me.Label41.TabIndex = 33
        Me.Label41.Text = "番から撮影"
        '
        'TextStillNext
        '
        Me.TextStillNext.Location = New System.Drawing.Point(58, 4)
        Me.TextStillNext.Name = "TextStillNext"
        Me.TextStillNext.Size = New System.Drawing.Size(48, 19)
        Me.TextStillNext.TabIndex = 32
        Me.TextStillNext.Text = "1"
        Me.TextStillNext.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.ForeColor = System.Drawing.Color.ForestGreen
        Me.Label39.Location = New System.Drawing.Point(3, 6)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(41, 12)
        Me.Label39.TabIndex = 31
        Me.Label39.Text = "静止画"
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel6.Controls.Add(Me.RadioModeStill)
        Me.Panel6.Controls.Add(Me.Label35)
        Me.Panel6.Controls.Add(Me.RadioModeMovie)
        Me.Panel6.Location = New System.Drawing.Point(93, 3)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(417, 24)
        Me.Panel6.TabIndex = 29
        '
        'RadioModeStill
        '
        Me.RadioModeStill.AutoSize = True
        Me.RadioModeStill.ForeColor = System.Drawing.Color.ForestGreen
        Me.RadioModeStill.Location = New System.Drawing.Point(118, 4)
        Me.RadioModeStill.Name = "RadioModeStill"
        Me.RadioModeStill.Size = New System.Drawing.Size(59, 16)
        Me.RadioModeStill.TabIndex = 2
        Me.RadioModeStill.TabStop = True
        Me.RadioModeStill.Text = "静止画"
        Me.RadioModeStill.UseVisualStyleBackColor = True
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(3, 6)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(57, 12)
        Me.Label35.TabIndex = 1
        Me.Label35.Text = "撮影モード"
        '
        'RadioModeMovie
        '
        Me.RadioModeMovie.AutoSize = True
        Me.RadioModeMovie.ForeColor = System.Drawing.Color.MediumBlue
        Me.RadioModeMovie.Location = New System.Drawing.Point(65, 4)
        Me.RadioModeMovie.Name = "RadioModeMovie"
        Me.RadioModeMovie.Size = New System.Drawing.Size(47, 16)
        Me.RadioModeMovie.TabIndex = 0
        Me.RadioModeMovie.TabStop = True
        Me.RadioModeMovie.Text = "動画"
        Me.RadioModeMovie.UseVisualStyleBackColor = True
        '
        'PanelMovie
        '
        Me.PanelMovie.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PanelMovie.Controls.Add(Me.Label38)
        Me.PanelMovie.Controls.Add(Me.ButtonCap)
        Me.PanelMovie.Controls.Add(Me.RadioLate3)
        Me.PanelMovie.Controls.Add(Me.Panel_0)
        Me.PanelMovie.Controls.Add(Me.CheckTopMost)
        Me.PanelMovie.Controls.Add(Me.Panel_1)
        Me.PanelMovie.Controls.Add(Me.RadioLate2)
        Me.PanelMovie.Controls.Add(Me.Panel_2)
        Me.PanelMovie.Controls.Add(Me.Label6)
        Me.PanelMovie.Controls.Add(Me.RadioLate1)
        Me.PanelMovie.Controls.Add(Me.Panel_3)
        Me.PanelMovie.Controls.Add(Me.Label7)
        Me.PanelMovie.Controls.Add(Me.CheckWait)
        Me.PanelMovie.Controls.Add(Me.LabelInfo)
        Me.PanelMovie.Controls.Add(Me.Text_sec)
        Me.PanelMovie.Controls.Add(Me.CheckMinimum)
        Me.PanelMovie.Controls.Add(Me.Text_fps)
        Me.PanelMovie.Location = New System.Drawing.Point(93, 31)
        Me.PanelMovie.Name = "PanelMovie"
        Me.PanelMovie.Size = New System.Drawing.Size(417, 52)
        Me.PanelMovie.TabIndex = 28
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.ForeColor = System.Drawing.Color.MediumBlue
        Me.Label38.Location = New System.Drawing.Point(3, 6)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(29, 12)
        Me.Label38.TabIndex = 30
        Me.Label38.Text = "動画"
        '
        'RadioLate3
        '
        Me.RadioLate3.AutoSize = True
        Me.RadioLate3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RadioLate3.Location = New System.Drawing.Point(235, 32)
        Me.RadioLate3.Name = "RadioLate3"
        Me.RadioLate3.Size = New System.Drawing.Size(53, 16)
        Me.RadioLate3.TabIndex = 13
        Me.RadioLate3.Text = "3秒後"
        Me.RadioLate3.UseVisualStyleBackColor = True
        '
        'CheckTopMost
        '
        Me.CheckTopMost.AutoSize = True
        Me.CheckTopMost.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CheckTopMost.Location = New System.Drawing.Point(112, 4)
        Me.CheckTopMost.Name = "CheckTopMost"
        Me.CheckTopMost.Size = New System.Drawing.Size(117, 16)
        Me.CheckTopMost.TabIndex = 8
        Me.CheckTopMost.Text = "撮影窓を前面表示"
        Me.CheckTopMost.UseVisualStyleBackColor = True
        '
        'RadioLate2
        '
        Me.RadioLate2.AutoSize = True
        Me.RadioLate2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RadioLate2.Location = New System.Drawing.Point(235, 18)
        Me.RadioLate2.Name = "RadioLate2"
        Me.RadioLate2.Size = New System.Drawing.Size(53, 16)
        Me.RadioLate2.TabIndex = 12
        Me.RadioLate2.Text = "2秒後"
        Me.RadioLate2.UseVisualStyleBackColor = True
        '
        'RadioLate1
        '
        Me.RadioLate1.AutoSize = True
        Me.RadioLate1.Checked = True
        Me.RadioLate1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RadioLate1.Location = New System.Drawing.Point(235, 4)
        Me.RadioLate1.Name = "RadioLate1"
        Me.RadioLate1.Size = New System.Drawing.Size(53, 16)
        Me.RadioLate1.TabIndex = 11
        Me.RadioLate1.TabStop = True
        Me.RadioLate1.Text = "1秒後"
        Me.RadioLate1.UseVisualStyleBackColor = True
        '
        'TabPageTrim
        '
        Me.TabPageTrim.Controls.Add(Me.Label42)
        Me.TabPageTrim.Controls.Add(Me.LabelTrimProgress)
        Me.TabPageTrim.Controls.Add(Me.ButtonTrimApply)
        Me.TabPageTrim.Controls.Add(Me.PictureTrim)
        Me.TabPageTrim.Controls.Add(Me.LabelTrimSize)
        Me.TabPageTrim.Controls.Add(Me.LabelTrimBottom)
        Me.TabPageTrim.Controls.Add(Me.LabelTrimTop)
        Me.TabPageTrim.Controls.Add(Me.Label40)
        Me.TabPageTrim.Controls.Add(Me.LabelTrimRight)
        Me.TabPageTrim.Controls.Add(Me.LabelTrimLeft)
        Me.TabPageTrim.Controls.Add(Me.LabelTrimBackColor)
        Me.TabPageTrim.Controls.Add(Me.TrackBarTrimBackColor)
        Me.TabPageTrim.Controls.Add(Me.LabelTrimCountCurrent)
        Me.TabPageTrim.Controls.Add(Me.LabelTrimCountMax)
        Me.TabPageTrim.Controls.Add(Me.Label37)
        Me.TabPageTrim.Controls.Add(Me.TrackBarTrim)
        Me.TabPageTrim.Controls.Add(Me.TrackBarTrimRight)
        Me.TabPageTrim.Controls.Add(Me.TrackBarTrimBottom)
        Me.TabPageTrim.Controls.Add(Me.TrackBarTrimLeft)
        Me.TabPageTrim.Controls.Add(Me.TrackBarTrimTop)
        Me.TabPageTrim.Location = New System.Drawing.Point(4, 22)
        Me.TabPageTrim.Name = "TabPageTrim"
        Me.TabPageTrim.Size = New System.Drawing.Size(515, 128)
        Me.TabPageTrim.TabIndex = 7
        Me.TabPageTrim.Text = "トリミング"
        Me.TabPageTrim.UseVisualStyleBackColor = True
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label42.Location = New System.Drawing.Point(58, 53)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(319, 12)
        Me.Label42.TabIndex = 83
        Me.Label42.Text = "※透過させる場合は編集タブで自動透過トリミング指定が可能です"
        '
        'LabelTrimProgress
        '
        Me.LabelTrimProgress.AutoSize = True
        Me.LabelTrimProgress.Location = New System.Drawing.Point(268, 79)
        Me.LabelTrimProgress.Name = "LabelTrimProgress"
        Me.LabelTrimProgress.Size = New System.Drawing.Size(13, 12)
        Me.LabelTrimProgress.TabIndex = 82
        Me.LabelTrimProgress.Text = "  "
        '
        'ButtonTrimApply
        '
        Me.ButtonTrimApply.Location = New System.Drawing.Point(173, 73)
        Me.ButtonTrimApply.Name = "ButtonTrimApply"
        Me.ButtonTrimApply.Size = New System.Drawing.Size(91, 23)
        Me.ButtonTrimApply.TabIndex = 81
        Me.ButtonTrimApply.Text = "トリミング適用"
        Me.ButtonTrimApply.UseVisualStyleBackColor = True
        '
        'PictureTrim
        '
        Me.PictureTrim.Location = New System.Drawing.Point(74, 166)
        Me.PictureTrim.Name = "PictureTrim"
        Me.PictureTrim.Size = New System.Drawing.Size(250, 100)
        Me.PictureTrim.TabIndex = 80
        Me.PictureTrim.TabStop = False
        '
        'LabelTrimSize
        '
        Me.LabelTrimSize.AutoSize = True
        Me.LabelTrimSize.Location = New System.Drawing.Point(58, 79)
        Me.LabelTrimSize.Name = "LabelTrimSize"
        Me.LabelTrimSize.Size = New System.Drawing.Size(99, 12)
        Me.LabelTrimSize.TabIndex = 78
        Me.LabelTrimSize.Text = "サイズ W:000 H:000"
        '
        'LabelTrimBottom
        '
        Me.LabelTrimBottom.AutoSize = True
        Me.LabelTrimBottom.Location = New System.Drawing.Point(25, 269)
        Me.LabelTrimBottom.Name = "LabelTrimBottom"
        Me.LabelTrimBottom.Size = New System.Drawing.Size(49, 12)
        Me.LabelTrimBottom.TabIndex = 77
        Me.LabelTrimBottom.Text = "下側:000"
        '
        'LabelTrimTop
        '
        Me.LabelTrimTop.AutoSize = True
        Me.LabelTrimTop.Location = New System.Drawing.Point(7, 139)
        Me.LabelTrimTop.Name = "LabelTrimTop"
        Me.LabelTrimTop.Size = New System.Drawing.Size(23, 12)
        Me.LabelTrimTop.TabIndex = 76
        Me.LabelTrimTop.Text = "000"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(3, 126)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(29, 12)
        Me.Label40.TabIndex = 74
        Me.Label40.Text = "上側"
        '
        'LabelTrimRight
        '
        Me.LabelTrimRight.AutoSize = True
        Me.LabelTrimRight.Location = New System.Drawing.Point(325, 127)
        Me.LabelTrimRight.Name = "LabelTrimRight"
        Me.LabelTrimRight.Size = New System.Drawing.Size(49, 12)
        Me.LabelTrimRight.TabIndex = 73
        Me.LabelTrimRight.Text = "右側:000"
        '
        'LabelTrimLeft
        '
        Me.LabelTrimLeft.AutoSize = True
        Me.LabelTrimLeft.Location = New System.Drawing.Point(10, 103)
        Me.LabelTrimLeft.Name = "LabelTrimLeft"
        Me.LabelTrimLeft.Size = New System.Drawing.Size(49, 12)
        Me.LabelTrimLeft.TabIndex = 72
        Me.LabelTrimLeft.Text = "左側:000"
        '
        'LabelTrimBackColor
        '
        Me.LabelTrimBackColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelTrimBackColor.AutoSize = True
        Me.LabelTrimBackColor.BackColor = System.Drawing.Color.Gainsboro
        Me.LabelTrimBackColor.Location = New System.Drawing.Point(455, 37)
        Me.LabelTrimBackColor.Name = "LabelTrimBackColor"
        Me.LabelTrimBackColor.Size = New System.Drawing.Size(49, 12)
        Me.LabelTrimBackColor.TabIndex = 71
        Me.LabelTrimBackColor.Text = "背景色:1"
        '
        'TrackBarTrimBackColor
        '
        Me.TrackBarTrimBackColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TrackBarTrimBackColor.BackColor = System.Drawing.Color.Gainsboro
        Me.TrackBarTrimBackColor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TrackBarTrimBackColor.Location = New System.Drawing.Point(451, 5)
        Me.TrackBarTrimBackColor.Maximum = 8
        Me.TrackBarTrimBackColor.Minimum = 1
        Me.TrackBarTrimBackColor.Name = "TrackBarTrimBackColor"
        Me.TrackBarTrimBackColor.Size = New System.Drawing.Size(59, 45)
        Me.TrackBarTrimBackColor.TabIndex = 67
        Me.TrackBarTrimBackColor.Value = 1
        '
        'LabelTrimCountCurrent
        '
        Me.LabelTrimCountCurrent.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelTrimCountCurrent.AutoSize = True
        Me.LabelTrimCountCurrent.BackColor = System.Drawing.Color.Gainsboro
        Me.LabelTrimCountCurrent.Location = New System.Drawing.Point(220, 37)
        Me.LabelTrimCountCurrent.Name = "LabelTrimCountCurrent"
        Me.LabelTrimCountCurrent.Size = New System.Drawing.Size(11, 12)
        Me.LabelTrimCountCurrent.TabIndex = 70
        Me.LabelTrimCountCurrent.Text = "1"
        Me.LabelTrimCountCurrent.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LabelTrimCountMax
        '
        Me.LabelTrimCountMax.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelTrimCountMax.AutoSize = True
        Me.LabelTrimCountMax.BackColor = System.Drawing.Color.Gainsboro
        Me.LabelTrimCountMax.Location = New System.Drawing.Point(428, 37)
        Me.LabelTrimCountMax.Name = "LabelTrimCountMax"
        Me.LabelTrimCountMax.Size = New System.Drawing.Size(23, 12)
        Me.LabelTrimCountMax.TabIndex = 69
        Me.LabelTrimCountMax.Text = "100"
        Me.LabelTrimCountMax.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.BackColor = System.Drawing.Color.Gainsboro
        Me.Label37.Location = New System.Drawing.Point(15, 37)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(11, 12)
        Me.Label37.TabIndex = 68
        Me.Label37.Text = "1"
        '
        'TrackBarTrim
        '
        Me.TrackBarTrim.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TrackBarTrim.BackColor = System.Drawing.Color.Gainsboro
        Me.TrackBarTrim.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TrackBarTrim.Location = New System.Drawing.Point(5, 5)
        Me.TrackBarTrim.Maximum = 100
        Me.TrackBarTrim.Name = "TrackBarTrim"
        Me.TrackBarTrim.Size = New System.Drawing.Size(447, 45)
        Me.TrackBarTrim.TabIndex = 66
        '
        'TrackBarTrimRight
        '
        Me.TrackBarTrimRight.BackColor = System.Drawing.Color.Gainsboro
        Me.TrackBarTrimRight.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TrackBarTrimRight.Location = New System.Drawing.Point(60, 120)
        Me.TrackBarTrimRight.Maximum = 378
        Me.TrackBarTrimRight.Name = "TrackBarTrimRight"
        Me.TrackBarTrimRight.Size = New System.Drawing.Size(264, 45)
        Me.TrackBarTrimRight.TabIndex = 8
        Me.TrackBarTrimRight.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'TrackBarTrimBottom
        '
        Me.TrackBarTrimBottom.BackColor = System.Drawing.Color.Gainsboro
        Me.TrackBarTrimBottom.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TrackBarTrimBottom.Location = New System.Drawing.Point(28, 152)
        Me.TrackBarTrimBottom.Name = "TrackBarTrimBottom"
        Me.TrackBarTrimBottom.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TrackBarTrimBottom.Size = New System.Drawing.Size(45, 114)
        Me.TrackBarTrimBottom.TabIndex = 7
        Me.TrackBarTrimBottom.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'TrackBarTrimLeft
        '
        Me.TrackBarTrimLeft.BackColor = System.Drawing.Color.Gainsboro
        Me.TrackBarTrimLeft.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TrackBarTrimLeft.Location = New System.Drawing.Point(60, 97)
        Me.TrackBarTrimLeft.Name = "TrackBarTrimLeft"
        Me.TrackBarTrimLeft.Size = New System.Drawing.Size(264, 45)
        Me.TrackBarTrimLeft.TabIndex = 10
        Me.TrackBarTrimLeft.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'TrackBarTrimTop
        '
        Me.TrackBarTrimTop.BackColor = System.Drawing.Color.Gainsboro
        Me.TrackBarTrimTop.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TrackBarTrimTop.Location = New System.Drawing.Point(5, 152)
        Me.TrackBarTrimTop.Name = "TrackBarTrimTop"
        Me.TrackBarTrimTop.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TrackBarTrimTop.Size = New System.Drawing.Size(45, 114)
        Me.TrackBarTrimTop.TabIndex = 11
        Me.TrackBarTrimTop.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'TabPageEdit
        '
        Me.TabPageEdit.BackColor = System.Drawing.Color.White
        Me.TabPageEdit.Controls.Add(Me.Panel4)
        Me.TabPageEdit.Controls.Add(Me.Panel3)
        Me.TabPageEdit.Controls.Add(Me.Panel2)
        Me.TabPageEdit.Controls.Add(Me.Panel1)
        Me.TabPageEdit.Controls.Add(Me.LabelEditBackColor)
        Me.TabPageEdit.Controls.Add(Me.TrackBarEditBackColor)
        Me.TabPageEdit.Controls.Add(Me.LabelEditCountCurrent)
        Me.TabPageEdit.Controls.Add(Me.LabelEditCountMax)
        Me.TabPageEdit.Controls.Add(Me.Label8)
        Me.TabPageEdit.Controls.Add(Me.PictureEdit)
        Me.TabPageEdit.Controls.Add(Me.TrackBarEdit)
        Me.TabPageEdit.Location = New System.Drawing.Point(4, 22)
        Me.TabPageEdit.Name = "TabPageEdit"
        Me.TabPageEdit.Size = New System.Drawing.Size(515, 128)
        Me.TabPageEdit.TabIndex = 3
        Me.TabPageEdit.Text = "編集"
        Me.TabPageEdit.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel4.Controls.Add(Me.LabelInfoEdit)
        Me.Panel4.Location = New System.Drawing.Point(5, 136)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(181, 25)
        Me.Panel4.TabIndex = 71
        '
        'LabelInfoEdit
        '
        Me.LabelInfoEdit.AutoSize = True
        Me.LabelInfoEdit.ForeColor = System.Drawing.Color.Green
        Me.LabelInfoEdit.Location = New System.Drawing.Point(2, 7)
        Me.LabelInfoEdit.Name = "LabelInfoEdit"
        Me.LabelInfoEdit.Size = New System.Drawing.Size(41, 12)
        Me.LabelInfoEdit.TabIndex = 63
        Me.LabelInfoEdit.Text = "撮影中"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.LightCyan
        Me.Panel3.Controls.Add(Me.Label43)
        Me.Panel3.Controls.Add(Me.ComboBoxStillSave)
        Me.Panel3.Controls.Add(Me.ButtonStillSave)
        Me.Panel3.Location = New System.Drawing.Point(450, 51)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(59, 86)
        Me.Panel3.TabIndex = 70
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Label43.Location = New System.Drawing.Point(9, 4)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(41, 24)
        Me.Label43.TabIndex = 72
        Me.Label43.Text = "静止画" & vbCrLf & "で保存"
        '
        'ComboBoxStillSave
        '
        Me.ComboBoxStillSave.FormattingEnabled = True
        Me.ComboBoxStillSave.Items.AddRange(New Object() {"BMP", "PNG", "GIF", "JPEG", "TIFF", "EMF", "EXIF", "WMF"})
        Me.ComboBoxStillSave.Location = New System.Drawing.Point(2, 32)
        Me.ComboBoxStillSave.Name = "ComboBoxStillSave"
        Me.ComboBoxStillSave.Size = New System.Drawing.Size(55, 20)
        Me.ComboBoxStillSave.TabIndex = 1
        '
        'ButtonStillSave
        '
        Me.ButtonStillSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonStillSave.Location = New System.Drawing.Point(1, 53)
        Me.ButtonStillSave.Name = "ButtonStillSave"
        Me.ButtonStillSave.Size = New System.Drawing.Size(57, 30)
        Me.ButtonStillSave.TabIndex = 0
        Me.ButtonStillSave.Text = "静止画"
        Me.ButtonStillSave.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Honeydew
        Me.Panel2.Controls.Add(Me.Label_filesize)
        Me.Panel2.Controls.Add(Me.ButtonDownload)
        Me.Panel2.Controls.Add(Me.ButtonPlayAnima)
        Me.Panel2.Controls.Add(Me.ButtonStopAnima)
        Me.Panel2.Location = New System.Drawing.Point(185, 136)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(324, 25)
        Me.Panel2.TabIndex = 69
        '
        'Label_filesize
        '
        Me.Label_filesize.AutoSize = True
        Me.Label_filesize.Location = New System.Drawing.Point(1, 7)
        Me.Label_filesize.Name = "Label_filesize"
        Me.Label_filesize.Size = New System.Drawing.Size(141, 12)
        Me.Label_filesize.TabIndex = 44
        Me.Label_filesize.Text = "ファイルサイズ 00,0000 バイト"
        '
        'ButtonDownload
        '
        Me.ButtonDownload.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonDownload.Location = New System.Drawing.Point(229, 1)
        Me.ButtonDownload.Name = "ButtonDownload"
        Me.ButtonDownload.Size = New System.Drawing.Size(94, 22)
        Me.ButtonDownload.TabIndex = 2
        Me.ButtonDownload.Text = "アニメGIF保存"
        Me.ButtonDownload.UseVisualStyleBackColor = True
        '
        'ButtonPlayAnima
        '
        Me.ButtonPlayAnima.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPlayAnima.Location = New System.Drawing.Point(153, 1)
        Me.ButtonPlayAnima.Name = "ButtonPlayAnima"
        Me.ButtonPlayAnima.Size = New System.Drawing.Size(38, 22)
        Me.ButtonPlayAnima.TabIndex = 0
        Me.ButtonPlayAnima.Text = "再生"
        Me.ButtonPlayAnima.UseVisualStyleBackColor = True
        '
        'ButtonStopAnima
        '
        Me.ButtonStopAnima.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonStopAnima.Location = New System.Drawing.Point(191, 1)
        Me.ButtonStopAnima.Name = "ButtonStopAnima"
        Me.ButtonStopAnima.Size = New System.Drawing.Size(38, 22)
        Me.ButtonStopAnima.TabIndex = 1
        Me.ButtonStopAnima.Text = "停止"
        Me.ButtonStopAnima.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.LemonChiffon
        Me.Panel1.Controls.Add(Me.CheckEditTrimmingFlag)
        Me.Panel1.Controls.Add(Me.ButtonEditFuchidori)
        Me.Panel1.Controls.Add(Me.ButtonEditTransparent)
        Me.Panel1.Controls.Add(Me.LabelEditFuchidoriText)
        Me.Panel1.Controls.Add(Me.LabelEditFuchidori)
        Me.Panel1.Controls.Add(Me.ComboEditFuchidoriNum)
        Me.Panel1.Controls.Add(Me.CheckEditFuchidoriFlag)
        Me.Panel1.Controls.Add(Me.ButtonEditMakeComp)
        Me.Panel1.Controls.Add(Me.ButtonEditMake)
        Me.Panel1.Controls.Add(Me.ButtonEditPreviewStop)
        Me.Panel1.Controls.Add(Me.CheckEditTransparentFlag)
        Me.Panel1.Controls.Add(Me.ButtonEditPreview)
        Me.Panel1.Controls.Add(Me.LabelEditTransparentText)
        Me.Panel1.Controls.Add(Me.ButtonEditStart)
        Me.Panel1.Controls.Add(Me.LabelEditTransparent)
        Me.Panel1.Controls.Add(Me.CheckEditRepeat)
        Me.Panel1.Controls.Add(Me.TextEditStart)
        Me.Panel1.Controls.Add(Me.TextEditEnd)
        Me.Panel1.Controls.Add(Me.ButtonEditEnd)
        Me.Panel1.Controls.Add(Me.TextEditFPS)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Location = New System.Drawing.Point(5, 51)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(446, 86)
        Me.Panel1.TabIndex = 68
        '
        'CheckEditTrimmingFlag
        '
        Me.CheckEditTrimmingFlag.AutoSize = True
        Me.CheckEditTrimmingFlag.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CheckEditTrimmingFlag.Location = New System.Drawing.Point(5, 67)
        Me.CheckEditTrimmingFlag.Name = "CheckEditTrimmingFlag"
        Me.CheckEditTrimmingFlag.Size = New System.Drawing.Size(112, 16)
        Me.CheckEditTrimmingFlag.TabIndex = 81
        Me.CheckEditTrimmingFlag.Text = "自動透過トリミング"
        Me.CheckEditTrimmingFlag.UseVisualStyleBackColor = True
        '
        'ButtonEditFuchidori
        '
        Me.ButtonEditFuchidori.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonEditFuchidori.Location = New System.Drawing.Point(75, 44)
        Me.ButtonEditFuchidori.Name = "ButtonEditFuchidori"
        Me.ButtonEditFuchidori.Size = New System.Drawing.Size(75, 20)
        Me.ButtonEditFuchidori.TabIndex = 80
        Me.ButtonEditFuchidori.Text = "縁色選択"
        Me.ButtonEditFuchidori.UseVisualStyleBackColor = True
        '
        'ButtonEditTransparent
        '
        Me.ButtonEditTransparent.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonEditTransparent.Location = New System.Drawing.Point(75, 24)
        Me.ButtonEditTransparent.Name = "ButtonEditTransparent"
        Me.ButtonEditTransparent.Size = New System.Drawing.Size(75, 20)
        Me.ButtonEditTransparent.TabIndex = 72
        Me.ButtonEditTransparent.Text = "透過色選択"
        Me.ButtonEditTransparent.UseVisualStyleBackColor = True
        '
        'LabelEditFuchidoriText
        '
        Me.LabelEditFuchidoriText.AutoSize = True
        Me.LabelEditFuchidoriText.Location = New System.Drawing.Point(170, 49)
        Me.LabelEditFuchidoriText.Name = "LabelEditFuchidoriText"
        Me.LabelEditFuchidoriText.Size = New System.Drawing.Size(41, 12)
        Me.LabelEditFuchidoriText.TabIndex = 79
        Me.LabelEditFuchidoriText.Text = "000000"
        '
        'LabelEditFuchidori
        '
        Me.LabelEditFuchidori.AutoSize = True
        Me.LabelEditFuchidori.BackColor = System.Drawing.Color.Transparent
        Me.LabelEditFuchidori.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelEditFuchidori.Location = New System.Drawing.Point(151, 47)
        Me.LabelEditFuchidori.Name = "LabelEditFuchidori"
        Me.LabelEditFuchidori.Size = New System.Drawing.Size(24, 16)
        Me.LabelEditFuchidori.TabIndex = 78
        Me.LabelEditFuchidori.Text = "■"
        '
        'ComboEditFuchidoriNum
        '
        Me.ComboEditFuchidoriNum.FormattingEnabled = True
        Me.ComboEditFuchidoriNum.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.ComboEditFuchidoriNum.Location = New System.Drawing.Point(220, 44)
        Me.ComboEditFuchidoriNum.MaxDropDownItems = 15
        Me.ComboEditFuchidoriNum.Name = "ComboEditFuchidoriNum"
        Me.ComboEditFuchidoriNum.Size = New System.Drawing.Size(39, 20)
        Me.ComboEditFuchidoriNum.TabIndex = 77
        Me.ComboEditFuchidoriNum.Text = "1"
        '
        'CheckEditFuchidoriFlag
        '
        Me.CheckEditFuchidoriFlag.AutoSize = True
        Me.CheckEditFuchidoriFlag.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CheckEditFuchidoriFlag.Location = New System.Drawing.Point(5, 47)
        Me.CheckEditFuchidoriFlag.Name = "CheckEditFuchidoriFlag"
        Me.CheckEditFuchidoriFlag.Size = New System.Drawing.Size(60, 16)
        Me.CheckEditFuchidoriFlag.TabIndex = 76
        Me.CheckEditFuchidoriFlag.Text = "ふちどり"
        Me.CheckEditFuchidoriFlag.UseVisualStyleBackColor = True
        '
        'ButtonEditMakeComp
        '
        Me.ButtonEditMakeComp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonEditMakeComp.Location = New System.Drawing.Point(359, 30)
        Me.ButtonEditMakeComp.Name = "ButtonEditMakeComp"
        Me.ButtonEditMakeComp.Size = New System.Drawing.Size(84, 53)
        Me.ButtonEditMakeComp.TabIndex = 72
        Me.ButtonEditMakeComp.Text = "最適化" & vbCrLf & "アニメGIF作成"
        Me.ButtonEditMakeComp.UseVisualStyleBackColor = True
        '
        'ButtonEditMake
        '
        Me.ButtonEditMake.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonEditMake.Location = New System.Drawing.Point(275, 30)
        Me.ButtonEditMake.Name = "ButtonEditMake"
        Me.ButtonEditMake.Size = New System.Drawing.Size(84, 53)
        Me.ButtonEditMake.TabIndex = 8
        Me.ButtonEditMake.Text = "アニメGIF作成"
        Me.ButtonEditMake.UseVisualStyleBackColor = True
        '
        'ButtonEditPreviewStop
        '
        Me.ButtonEditPreviewStop.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonEditPreviewStop.Location = New System.Drawing.Point(359, 1)
        Me.ButtonEditPreviewStop.Name = "ButtonEditPreviewStop"
        Me.ButtonEditPreviewStop.Size = New System.Drawing.Size(84, 28)
        Me.ButtonEditPreviewStop.TabIndex = 7
        Me.ButtonEditPreviewStop.Text = "プレビュー停止"
        Me.ButtonEditPreviewStop.UseVisualStyleBackColor = True
        '
        'CheckEditTransparentFlag
        '
        Me.CheckEditTransparentFlag.AutoSize = True
        Me.CheckEditTransparentFlag.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CheckEditTransparentFlag.Location = New System.Drawing.Point(5, 27)
        Me.CheckEditTransparentFlag.Name = "CheckEditTransparentFlag"
        Me.CheckEditTransparentFlag.Size = New System.Drawing.Size(72, 16)
        Me.CheckEditTransparentFlag.TabIndex = 75
        Me.CheckEditTransparentFlag.Text = "透過有効"
        Me.CheckEditTransparentFlag.UseVisualStyleBackColor = True
        '
        'ButtonEditPreview
        '
        Me.ButtonEditPreview.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonEditPreview.Location = New System.Drawing.Point(275, 1)
        Me.ButtonEditPreview.Name = "ButtonEditPreview"
        Me.ButtonEditPreview.Size = New System.Drawing.Size(84, 28)
        Me.ButtonEditPreview.TabIndex = 6
        Me.ButtonEditPreview.Text = "プレビュー開始"
        Me.ButtonEditPreview.UseVisualStyleBackColor = True
        '
        'LabelEditTransparentText
        '
        Me.LabelEditTransparentText.AutoSize = True
        Me.LabelEditTransparentText.Location = New System.Drawing.Point(170, 29)
        Me.LabelEditTransparentText.Name = "LabelEditTransparentText"
        Me.LabelEditTransparentText.Size = New System.Drawing.Size(41, 12)
        Me.LabelEditTransparentText.TabIndex = 74
        Me.LabelEditTransparentText.Text = "000000"
        '
        'ButtonEditStart
        '
        Me.ButtonEditStart.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonEditStart.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonEditStart.Location = New System.Drawing.Point(1, 2)
        Me.ButtonEditStart.Name = "ButtonEditStart"
        Me.ButtonEditStart.Size = New System.Drawing.Size(48, 20)
        Me.ButtonEditStart.TabIndex = 0
        Me.ButtonEditStart.Text = "スタート"
        Me.ButtonEditStart.UseVisualStyleBackColor = True
        '
        'LabelEditTransparent
        '
        Me.LabelEditTransparent.AutoSize = True
        Me.LabelEditTransparent.BackColor = System.Drawing.Color.Transparent
        Me.LabelEditTransparent.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelEditTransparent.Location = New System.Drawing.Point(151, 27)
        Me.LabelEditTransparent.Name = "LabelEditTransparent"
        Me.LabelEditTransparent.Size = New System.Drawing.Size(24, 16)
        Me.LabelEditTransparent.TabIndex = 73
        Me.LabelEditTransparent.Text = "■"
        '
        'CheckEditRepeat
        '
        Me.CheckEditRepeat.AutoSize = True
        Me.CheckEditRepeat.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CheckEditRepeat.Location = New System.Drawing.Point(218, 5)
        Me.CheckEditRepeat.Name = "CheckEditRepeat"
        Me.CheckEditRepeat.Size = New System.Drawing.Size(58, 16)
        Me.CheckEditRepeat.TabIndex = 5
        Me.CheckEditRepeat.Text = "リピート"
        Me.CheckEditRepeat.UseVisualStyleBackColor = True
        '
        'TextEditStart
        '
        Me.TextEditStart.Location = New System.Drawing.Point(49, 3)
        Me.TextEditStart.Name = "TextEditStart"
        Me.TextEditStart.Size = New System.Drawing.Size(33, 19)
        Me.TextEditStart.TabIndex = 1
        Me.TextEditStart.Text = "1"
        Me.TextEditStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextEditEnd
        '
        Me.TextEditEnd.Location = New System.Drawing.Point(123, 3)
        Me.TextEditEnd.Name = "TextEditEnd"
        Me.TextEditEnd.Size = New System.Drawing.Size(33, 19)
        Me.TextEditEnd.TabIndex = 3
        Me.TextEditEnd.Text = "100"
        Me.TextEditEnd.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ButtonEditEnd
        '
        Me.ButtonEditEnd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonEditEnd.Location = New System.Drawing.Point(83, 2)
        Me.ButtonEditEnd.Name = "ButtonEditEnd"
        Me.ButtonEditEnd.Size = New System.Drawing.Size(40, 20)
        Me.ButtonEditEnd.TabIndex = 2
        Me.ButtonEditEnd.Text = "エンド"
        Me.ButtonEditEnd.UseVisualStyleBackColor = True
        '
        'TextEditFPS
        '
        Me.TextEditFPS.Location = New System.Drawing.Point(181, 3)
        Me.TextEditFPS.Name = "TextEditFPS"
        Me.TextEditFPS.Size = New System.Drawing.Size(33, 19)
        Me.TextEditFPS.TabIndex = 4
        Me.TextEditFPS.Text = "10"
        Me.TextEditFPS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(157, 7)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(26, 12)
        Me.Label9.TabIndex = 60
        Me.Label9.Text = "FPS"
        '
        'LabelEditBackColor
        '
        Me.LabelEditBackColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelEditBackColor.AutoSize = True
        Me.LabelEditBackColor.BackColor = System.Drawing.SystemColors.Control
        Me.LabelEditBackColor.Location = New System.Drawing.Point(455, 37)
        Me.LabelEditBackColor.Name = "LabelEditBackColor"
        Me.LabelEditBackColor.Size = New System.Drawing.Size(49, 12)
        Me.LabelEditBackColor.TabIndex = 65
        Me.LabelEditBackColor.Text = "背景色:1"
        '
        'TrackBarEditBackColor
        '
        Me.TrackBarEditBackColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TrackBarEditBackColor.BackColor = System.Drawing.SystemColors.Control
        Me.TrackBarEditBackColor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TrackBarEditBackColor.Location = New System.Drawing.Point(451, 5)
        Me.TrackBarEditBackColor.Maximum = 8
        Me.TrackBarEditBackColor.Minimum = 1
        Me.TrackBarEditBackColor.Name = "TrackBarEditBackColor"
        Me.TrackBarEditBackColor.Size = New System.Drawing.Size(59, 45)
        Me.TrackBarEditBackColor.TabIndex = 1
        Me.TrackBarEditBackColor.Value = 1
        '
        'LabelEditCountCurrent
        '
        Me.LabelEditCountCurrent.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelEditCountCurrent.AutoSize = True
        Me.LabelEditCountCurrent.BackColor = System.Drawing.SystemColors.Control
        Me.LabelEditCountCurrent.Location = New System.Drawing.Point(220, 37)
        Me.LabelEditCountCurrent.Name = "LabelEditCountCurrent"
        Me.LabelEditCountCurrent.Size = New System.Drawing.Size(11, 12)
        Me.LabelEditCountCurrent.TabIndex = 51
        Me.LabelEditCountCurrent.Text = "1"
        Me.LabelEditCountCurrent.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LabelEditCountMax
        '
        Me.LabelEditCountMax.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelEditCountMax.AutoSize = True
        Me.LabelEditCountMax.BackColor = System.Drawing.SystemColors.Control
        Me.LabelEditCountMax.Location = New System.Drawing.Point(428, 37)
        Me.LabelEditCountMax.Name = "LabelEditCountMax"
        Me.LabelEditCountMax.Size = New System.Drawing.Size(23, 12)
        Me.LabelEditCountMax.TabIndex = 50
        Me.LabelEditCountMax.Text = "100"
        Me.LabelEditCountMax.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Location = New System.Drawing.Point(15, 37)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(11, 12)
        Me.Label8.TabIndex = 49
        Me.Label8.Text = "1"
        '
        'PictureEdit
        '
        Me.PictureEdit.Location = New System.Drawing.Point(5, 167)
        Me.PictureEdit.Name = "PictureEdit"
        Me.PictureEdit.Size = New System.Drawing.Size(351, 100)
        Me.PictureEdit.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureEdit.TabIndex = 43
        Me.PictureEdit.TabStop = False
        '
        'TrackBarEdit
        '
        Me.TrackBarEdit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TrackBarEdit.BackColor = System.Drawing.SystemColors.Control
        Me.TrackBarEdit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TrackBarEdit.Location = New System.Drawing.Point(5, 5)
        Me.TrackBarEdit.Maximum = 100
        Me.TrackBarEdit.Name = "TrackBarEdit"
        Me.TrackBarEdit.Size = New System.Drawing.Size(447, 45)
        Me.TrackBarEdit.TabIndex = 0
        '
        'TabPageAmeba
        '
        Me.TabPageAmeba.Controls.Add(Me.LabelAmebaProgress)
        Me.TabPageAmeba.Controls.Add(Me.Label34)
        Me.TabPageAmeba.Controls.Add(Me.Label13)
        Me.TabPageAmeba.Controls.Add(Me.RadioAmebaJPG)
        Me.TabPageAmeba.Controls.Add(Me.RadioAmebaPNG)
        Me.TabPageAmeba.Controls.Add(Me.RadioAmebaGIF)
        Me.TabPageAmeba.Controls.Add(Me.RadioAmebaAnima)
        Me.TabPageAmeba.Controls.Add(Me.ButtonAmebaImageFolder)
        Me.TabPageAmeba.Controls.Add(Me.Label1)
        Me.TabPageAmeba.Controls.Add(Me.Label10)
        Me.TabPageAmeba.Controls.Add(Me.TextAmebaTitle)
        Me.TabPageAmeba.Controls.Add(Me.Label11)
        Me.TabPageAmeba.Controls.Add(Me.Label12)
        Me.TabPageAmeba.Controls.Add(Me.ButtonAmebaUpload)
        Me.TabPageAmeba.Controls.Add(Me.TextAmebaPassword)
        Me.TabPageAmeba.Controls.Add(Me.TextAmebaId)
        Me.TabPageAmeba.Location = New System.Drawing.Point(4, 22)
        Me.TabPageAmeba.Name = "TabPageAmeba"
        Me.TabPageAmeba.Size = New System.Drawing.Size(515, 128)
        Me.TabPageAmeba.TabIndex = 4
        Me.TabPageAmeba.Text = "アメーバ"
        Me.TabPageAmeba.UseVisualStyleBackColor = True
        '
        'LabelAmebaProgress
        '
        Me.LabelAmebaProgress.AutoSize = True
        Me.LabelAmebaProgress.Location = New System.Drawing.Point(183, 123)
        Me.LabelAmebaProgress.Name = "LabelAmebaProgress"
        Me.LabelAmebaProgress.Size = New System.Drawing.Size(23, 12)
        Me.LabelAmebaProgress.TabIndex = 26
        Me.LabelAmebaProgress.Text = "---"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(125, 123)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(59, 12)
        Me.Label34.TabIndex = 25
        Me.Label34.Text = "進捗状況："
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(6, 6)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(471, 12)
        Me.Label13.TabIndex = 24
        Me.Label13.Text = "作成したアニメGIF、または選択中の静止画を指定形式で、アメーバ画像フォルダへアップロードします"
        '
        'RadioAmebaJPG
        '
        Me.RadioAmebaJPG.AutoSize = True
        Me.RadioAmebaJPG.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RadioAmebaJPG.Location = New System.Drawing.Point(8, 79)
        Me.RadioAmebaJPG.Name = "RadioAmebaJPG"
        Me.RadioAmebaJPG.Size = New System.Drawing.Size(81, 16)
        Me.RadioAmebaJPG.TabIndex = 3
        Me.RadioAmebaJPG.Text = "静止画JPG"
        Me.RadioAmebaJPG.UseVisualStyleBackColor = True
        '
        'RadioAmebaPNG
        '
        Me.RadioAmebaPNG.AutoSize = True
        Me.RadioAmebaPNG.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RadioAmebaPNG.Location = New System.Drawing.Point(8, 45)
        Me.RadioAmebaPNG.Name = "RadioAmebaPNG"
        Me.RadioAmebaPNG.Size = New System.Drawing.Size(82, 16)
        Me.RadioAmebaPNG.TabIndex = 1
        Me.RadioAmebaPNG.Text = "静止画PNG"
        Me.RadioAmebaPNG.UseVisualStyleBackColor = True
        '
        'RadioAmebaGIF
        '
        Me.RadioAmebaGIF.AutoSize = True
        Me.RadioAmebaGIF.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RadioAmebaGIF.Location = New System.Drawing.Point(8, 62)
        Me.RadioAmebaGIF.Name = "RadioAmebaGIF"
        Me.RadioAmebaGIF.Size = New System.Drawing.Size(77, 16)
        Me.RadioAmebaGIF.TabIndex = 2
        Me.RadioAmebaGIF.Text = "静止画GIF"
        Me.RadioAmebaGIF.UseVisualStyleBackColor = True
        '
        'RadioAmebaAnima
        '
        Me.RadioAmebaAnima.AutoSize = True
        Me.RadioAmebaAnima.Checked = True
        Me.RadioAmebaAnima.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RadioAmebaAnima.Location = New System.Drawing.Point(8, 28)
        Me.RadioAmebaAnima.Name = "RadioAmebaAnima"
        Me.RadioAmebaAnima.Size = New System.Drawing.Size(102, 16)
        Me.RadioAmebaAnima.TabIndex = 0
        Me.RadioAmebaAnima.TabStop = True
        Me.RadioAmebaAnima.Text = "アニメーションGIF"
        Me.RadioAmebaAnima.UseVisualStyleBackColor = True
        '
        'ButtonAmebaImageFolder
        '
        Me.ButtonAmebaImageFolder.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonAmebaImageFolder.Location = New System.Drawing.Point(368, 58)
        Me.ButtonAmebaImageFolder.Name = "ButtonAmebaImageFolder"
        Me.ButtonAmebaImageFolder.Size = New System.Drawing.Size(103, 27)
        Me.ButtonAmebaImageFolder.TabIndex = 8
        Me.ButtonAmebaImageFolder.Text = "画像フォルダを開く"
        Me.ButtonAmebaImageFolder.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Gray
        Me.Label1.Location = New System.Drawing.Point(183, 88)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(327, 24)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "空欄の場合は、「STRIDER年月日時分秒」というタイトルになります。" & vbCrLf & "例) STRIDER20101102085036"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(120, 70)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 12)
        Me.Label10.TabIndex = 17
        Me.Label10.Text = "画像タイトル"
        '
        'TextAmebaTitle
        '
        Me.TextAmebaTitle.Location = New System.Drawing.Point(185, 66)
        Me.TextAmebaTitle.Name = "TextAmebaTitle"
        Me.TextAmebaTitle.Size = New System.Drawing.Size(177, 19)
        Me.TextAmebaTitle.TabIndex = 6
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(132, 48)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(52, 12)
        Me.Label11.TabIndex = 15
        Me.Label11.Text = "パスワード"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(131, 30)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(53, 12)
        Me.Label12.TabIndex = 14
        Me.Label12.Text = "アメーバID"
        '
        'ButtonAmebaUpload
        '
        Me.ButtonAmebaUpload.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonAmebaUpload.Location = New System.Drawing.Point(368, 26)
        Me.ButtonAmebaUpload.Name = "ButtonAmebaUpload"
        Me.ButtonAmebaUpload.Size = New System.Drawing.Size(103, 30)
        Me.ButtonAmebaUpload.TabIndex = 7
        Me.ButtonAmebaUpload.Text = "画像アップロード"
        Me.ButtonAmebaUpload.UseVisualStyleBackColor = True
        '
        'TextAmebaPassword
        '
        Me.TextAmebaPassword.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "textamebapassword", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TextAmebaPassword.Location = New System.Drawing.Point(185, 44)
        Me.TextAmebaPassword.Name = "TextAmebaPassword"
        Me.TextAmebaPassword.Size = New System.Drawing.Size(177, 19)
        Me.TextAmebaPassword.TabIndex = 5
        Me.TextAmebaPassword.Text = My.MySettings.Default.textamebapassword
        '
        'TextAmebaId
        '
        Me.TextAmebaId.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "textamebaid", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TextAmebaId.Location = New System.Drawing.Point(185, 26)
        Me.TextAmebaId.Name = "TextAmebaId"
        Me.TextAmebaId.Size = New System.Drawing.Size(177, 19)
        Me.TextAmebaId.TabIndex = 4
        Me.TextAmebaId.Text = My.MySettings.Default.textamebaid
        '
        'TabPageFtp
        '
        Me.TabPageFtp.Controls.Add(Me.LabelFtpProgress)
        Me.TabPageFtp.Controls.Add(Me.Label36)
        Me.TabPageFtp.Controls.Add(Me.RadioFtpJPG)
        Me.TabPageFtp.Controls.Add(Me.RadioFtpPNG)
        Me.TabPageFtp.Controls.Add(Me.RadioFtpGIF)
        Me.TabPageFtp.Controls.Add(Me.RadioFtpAnima)
        Me.TabPageFtp.Controls.Add(Me.Label23)
        Me.TabPageFtp.Controls.Add(Me.Label14)
        Me.TabPageFtp.Controls.Add(Me.Label15)
        Me.TabPageFtp.Controls.Add(Me.Label17)
        Me.TabPageFtp.Controls.Add(Me.Label19)
        Me.TabPageFtp.Controls.Add(Me.Label20)
        Me.TabPageFtp.Controls.Add(Me.TextFtpFilename)
        Me.TabPageFtp.Controls.Add(Me.Label21)
        Me.TabPageFtp.Controls.Add(Me.Label22)
        Me.TabPageFtp.Controls.Add(Me.ButtonFtpUpload)
        Me.TabPageFtp.Controls.Add(Me.CheckFtpPasv)
        Me.TabPageFtp.Controls.Add(Me.TextFtpDirectory)
        Me.TabPageFtp.Controls.Add(Me.TextFtpPassword)
        Me.TabPageFtp.Controls.Add(Me.TextFtpUser)
        Me.TabPageFtp.Controls.Add(Me.TextFtpHost)
        Me.TabPageFtp.Location = New System.Drawing.Point(4, 22)
        Me.TabPageFtp.Name = "TabPageFtp"
        Me.TabPageFtp.Size = New System.Drawing.Size(515, 128)
        Me.TabPageFtp.TabIndex = 5
        Me.TabPageFtp.Text = "FTP"
        Me.TabPageFtp.UseVisualStyleBackColor = True
        '
        'LabelFtpProgress
        '
        Me.LabelFtpProgress.AutoSize = True
        Me.LabelFtpProgress.Location = New System.Drawing.Point(183, 191)
        Me.LabelFtpProgress.Name = "LabelFtpProgress"
        Me.LabelFtpProgress.Size = New System.Drawing.Size(23, 12)
        Me.LabelFtpProgress.TabIndex = 32
        Me.LabelFtpProgress.Text = "---"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(125, 191)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(59, 12)
        Me.Label36.TabIndex = 31
        Me.Label36.Text = "進捗状況："
        '
        'RadioFtpJPG
        '
        Me.RadioFtpJPG.AutoSize = True
        Me.RadioFtpJPG.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RadioFtpJPG.Location = New System.Drawing.Point(8, 79)
        Me.RadioFtpJPG.Name = "RadioFtpJPG"
        Me.RadioFtpJPG.Size = New System.Drawing.Size(81, 16)
        Me.RadioFtpJPG.TabIndex = 3
        Me.RadioFtpJPG.Text = "静止画JPG"
        Me.RadioFtpJPG.UseVisualStyleBackColor = True
        '
        'RadioFtpPNG
        '
        Me.RadioFtpPNG.AutoSize = True
        Me.RadioFtpPNG.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RadioFtpPNG.Location = New System.Drawing.Point(8, 45)
        Me.RadioFtpPNG.Name = "RadioFtpPNG"
        Me.RadioFtpPNG.Size = New System.Drawing.Size(82, 16)
        Me.RadioFtpPNG.TabIndex = 1
        Me.RadioFtpPNG.Text = "静止画PNG"
        Me.RadioFtpPNG.UseVisualStyleBackColor = True
        '
        'RadioFtpGIF
        '
        Me.RadioFtpGIF.AutoSize = True
        Me.RadioFtpGIF.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RadioFtpGIF.Location = New System.Drawing.Point(8, 62)
        Me.RadioFtpGIF.Name = "RadioFtpGIF"
        Me.RadioFtpGIF.Size = New System.Drawing.Size(77, 16)
        Me.RadioFtpGIF.TabIndex = 2
        Me.RadioFtpGIF.Text = "静止画GIF"
        Me.RadioFtpGIF.UseVisualStyleBackColor = True
        '
        'RadioFtpAnima
        '
        Me.RadioFtpAnima.AutoSize = True
        Me.RadioFtpAnima.Checked = True
        Me.RadioFtpAnima.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RadioFtpAnima.Location = New System.Drawing.Point(8, 28)
        Me.RadioFtpAnima.Name = "RadioFtpAnima"
        Me.RadioFtpAnima.Size = New System.Drawing.Size(102, 16)
        Me.RadioFtpAnima.TabIndex = 0
        Me.RadioFtpAnima.TabStop = True
        Me.RadioFtpAnima.Text = "アニメーションGIF"
        Me.RadioFtpAnima.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(6, 6)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(436, 12)
        Me.Label23.TabIndex = 30
        Me.Label23.Text = "作成したアニメGIF、または選択中の静止画を指定形式で、FTPサーバーへアップロードします"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(129, 104)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(54, 12)
        Me.Label14.TabIndex = 29
        Me.Label14.Text = "ディレクトリ"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(120, 84)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(63, 12)
        Me.Label15.TabIndex = 27
        Me.Label15.Text = "PASVモード"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(131, 66)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(52, 12)
        Me.Label17.TabIndex = 25
        Me.Label17.Text = "パスワード"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.ForeColor = System.Drawing.Color.Gray
        Me.Label19.Location = New System.Drawing.Point(184, 146)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(305, 36)
        Me.Label19.TabIndex = 23
        Me.Label19.Text = "拡張子は自動で付加されません。" & vbCrLf & "空欄の場合は、「STRIDER年月日時分秒.拡張子」になります。" & vbCrLf & "例) STRIDER20101102085036.gif"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(132, 128)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(51, 12)
        Me.Label20.TabIndex = 22
        Me.Label20.Text = "ファイル名"
        '
        'TextFtpFilename
        '
        Me.TextFtpFilename.Location = New System.Drawing.Point(185, 124)
        Me.TextFtpFilename.Name = "TextFtpFilename"
        Me.TextFtpFilename.Size = New System.Drawing.Size(177, 19)
        Me.TextFtpFilename.TabIndex = 9
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(126, 48)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(57, 12)
        Me.Label21.TabIndex = 20
        Me.Label21.Text = "ユーザー名"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(139, 30)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(44, 12)
        Me.Label22.TabIndex = 19
        Me.Label22.Text = "ホスト名"
        '
        'ButtonFtpUpload
        '
        Me.ButtonFtpUpload.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonFtpUpload.Location = New System.Drawing.Point(368, 26)
        Me.ButtonFtpUpload.Name = "ButtonFtpUpload"
        Me.ButtonFtpUpload.Size = New System.Drawing.Size(103, 30)
        Me.ButtonFtpUpload.TabIndex = 10
        Me.ButtonFtpUpload.Text = "画像アップロード"
        Me.ButtonFtpUpload.UseVisualStyleBackColor = True
        '
        'CheckFtpPasv
        '
        Me.CheckFtpPasv.AutoSize = True
        Me.CheckFtpPasv.Checked = My.MySettings.Default.checkftppasv
        Me.CheckFtpPasv.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "checkftppasv", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CheckFtpPasv.Location = New System.Drawing.Point(186, 84)
        Me.CheckFtpPasv.Name = "CheckFtpPasv"
        Me.CheckFtpPasv.Size = New System.Drawing.Size(15, 14)
        Me.CheckFtpPasv.TabIndex = 7
        Me.CheckFtpPasv.UseVisualStyleBackColor = True
        '
        'TextFtpDirectory
        '
        Me.TextFtpDirectory.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "textftpdirectory", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TextFtpDirectory.Location = New System.Drawing.Point(185, 100)
        Me.TextFtpDirectory.Name = "TextFtpDirectory"
        Me.TextFtpDirectory.Size = New System.Drawing.Size(177, 19)
        Me.TextFtpDirectory.TabIndex = 8
        Me.TextFtpDirectory.Text = My.MySettings.Default.textftpdirectory
        '
        'TextFtpPassword
        '
        Me.TextFtpPassword.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "textftppassword", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TextFtpPassword.Location = New System.Drawing.Point(185, 62)
        Me.TextFtpPassword.Name = "TextFtpPassword"
        Me.TextFtpPassword.Size = New System.Drawing.Size(177, 19)
        Me.TextFtpPassword.TabIndex = 6
        Me.TextFtpPassword.Text = My.MySettings.Default.textftppassword
        '
        'TextFtpUser
        '
        Me.TextFtpUser.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "textftpuser", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TextFtpUser.Location = New System.Drawing.Point(185, 44)
        Me.TextFtpUser.Name = "TextFtpUser"
        Me.TextFtpUser.Size = New System.Drawing.Size(177, 19)
        Me.TextFtpUser.TabIndex = 5
        Me.TextFtpUser.Text = My.MySettings.Default.textftpuser
        '
        'TextFtpHost
        '
        Me.TextFtpHost.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "textftphost", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TextFtpHost.Location = New System.Drawing.Point(185, 26)
        Me.TextFtpHost.Name = "TextFtpHost"
        Me.TextFtpHost.Size = New System.Drawing.Size(177, 19)
        Me.TextFtpHost.TabIndex = 4
        Me.TextFtpHost.Text = My.MySettings.Default.textftphost
        '
        'TabPageConfig
        '
        Me.TabPageConfig.Controls.Add(Me.TextInitSecond)
        Me.TabPageConfig.Controls.Add(Me.TextInitFps)
        Me.TabPageConfig.Controls.Add(Me.TextInitWindowHeight)
        Me.TabPageConfig.Controls.Add(Me.TextInitWindowWidth)
        Me.TabPageConfig.Controls.Add(Me.TextInitJpgQuality)
        Me.TabPageConfig.Controls.Add(Me.TextInitGifRepeat)
        Me.TabPageConfig.Controls.Add(Me.RadioInitGifQualityLow)
        Me.TabPageConfig.Controls.Add(Me.RadioInitGifQualityMiddle)
        Me.TabPageConfig.Controls.Add(Me.RadioInitGifQualityHigh)
        Me.TabPageConfig.Controls.Add(Me.ButtonInitInitialValue)
        Me.TabPageConfig.Controls.Add(Me.Label33)
        Me.TabPageConfig.Controls.Add(Me.Label32)
        Me.TabPageConfig.Controls.Add(Me.Label31)
        Me.TabPageConfig.Controls.Add(Me.Label30)
        Me.TabPageConfig.Controls.Add(Me.Label29)
        Me.TabPageConfig.Controls.Add(Me.Label28)
        Me.TabPageConfig.Controls.Add(Me.Label27)
        Me.TabPageConfig.Controls.Add(Me.Label26)
        Me.TabPageConfig.Controls.Add(Me.Label25)
        Me.TabPageConfig.Controls.Add(Me.Label24)
        Me.TabPageConfig.Location = New System.Drawing.Point(4, 22)
        Me.TabPageConfig.Name = "TabPageConfig"
        Me.TabPageConfig.Size = New System.Drawing.Size(515, 128)
        Me.TabPageConfig.TabIndex = 6
        Me.TabPageConfig.Text = "設定"
        Me.TabPageConfig.UseVisualStyleBackColor = True
        '
        'TextInitSecond
        '
        Me.TextInitSecond.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "textinitsecond", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TextInitSecond.Location = New System.Drawing.Point(406, 32)
        Me.TextInitSecond.Name = "TextInitSecond"
        Me.TextInitSecond.Size = New System.Drawing.Size(39, 19)
        Me.TextInitSecond.TabIndex = 18
        Me.TextInitSecond.Text = My.MySettings.Default.textinitsecond
        Me.TextInitSecond.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextInitFps
        '
        Me.TextInitFps.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "textinitfps", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TextInitFps.Location = New System.Drawing.Point(303, 32)
        Me.TextInitFps.Name = "TextInitFps"
        Me.TextInitFps.Size = New System.Drawing.Size(39, 19)
        Me.TextInitFps.TabIndex = 16
        Me.TextInitFps.Text = My.MySettings.Default.textinitfps
        Me.TextInitFps.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextInitWindowHeight
        '
        Me.TextInitWindowHeight.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "textinitwindowheight", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TextInitWindowHeight.Location = New System.Drawing.Point(406, 5)
        Me.TextInitWindowHeight.Name = "TextInitWindowHeight"
        Me.TextInitWindowHeight.Size = New System.Drawing.Size(39, 19)
        Me.TextInitWindowHeight.TabIndex = 12
        Me.TextInitWindowHeight.Text = My.MySettings.Default.textinitwindowheight
        Me.TextInitWindowHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextInitWindowWidth
        '
        Me.TextInitWindowWidth.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "textinitwindowwidth", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TextInitWindowWidth.Location = New System.Drawing.Point(349, 5)
        Me.TextInitWindowWidth.Name = "TextInitWindowWidth"
        Me.TextInitWindowWidth.Size = New System.Drawing.Size(39, 19)
        Me.TextInitWindowWidth.TabIndex = 11
        Me.TextInitWindowWidth.Text = My.MySettings.Default.textinitwindowwidth
        Me.TextInitWindowWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextInitJpgQuality
        '
        Me.TextInitJpgQuality.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "textinitjpgquality", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TextInitJpgQuality.Location = New System.Drawing.Point(108, 58)
        Me.TextInitJpgQuality.Name = "TextInitJpgQuality"
        Me.TextInitJpgQuality.Size = New System.Drawing.Size(39, 19)
        Me.TextInitJpgQuality.TabIndex = 7
        Me.TextInitJpgQuality.Text = My.MySettings.Default.textinitjpgquality
        Me.TextInitJpgQuality.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextInitGifRepeat
        '
        Me.TextInitGifRepeat.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "textinitgifrepeat", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TextInitGifRepeat.Location = New System.Drawing.Point(121, 31)
        Me.TextInitGifRepeat.Name = "TextInitGifRepeat"
        Me.TextInitGifRepeat.Size = New System.Drawing.Size(39, 19)
        Me.TextInitGifRepeat.TabIndex = 6
        Me.TextInitGifRepeat.Text = My.MySettings.Default.textinitgifrepeat
        Me.TextInitGifRepeat.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'RadioInitGifQualityLow
        '
        Me.RadioInitGifQualityLow.AutoSize = True
        Me.RadioInitGifQualityLow.Location = New System.Drawing.Point(154, 7)
        Me.RadioInitGifQualityLow.Name = "RadioInitGifQualityLow"
        Me.RadioInitGifQualityLow.Size = New System.Drawing.Size(35, 16)
        Me.RadioInitGifQualityLow.TabIndex = 5
        Me.RadioInitGifQualityLow.Text = "低"
        Me.RadioInitGifQualityLow.UseVisualStyleBackColor = True
        '
        'RadioInitGifQualityMiddle
        '
        Me.RadioInitGifQualityMiddle.AutoSize = True
        Me.RadioInitGifQualityMiddle.Location = New System.Drawing.Point(120, 7)
        Me.RadioInitGifQualityMiddle.Name = "RadioInitGifQualityMiddle"
        Me.RadioInitGifQualityMiddle.Size = New System.Drawing.Size(35, 16)
        Me.RadioInitGifQualityMiddle.TabIndex = 4
        Me.RadioInitGifQualityMiddle.Text = "中"
        Me.RadioInitGifQualityMiddle.UseVisualStyleBackColor = True
        '
        'RadioInitGifQualityHigh
        '
        Me.RadioInitGifQualityHigh.AutoSize = True
        Me.RadioInitGifQualityHigh.Checked = True
        Me.RadioInitGifQualityHigh.Location = New System.Drawing.Point(86, 7)
        Me.RadioInitGifQualityHigh.Name = "RadioInitGifQualityHigh"
        Me.RadioInitGifQualityHigh.Size = New System.Drawing.Size(35, 16)
        Me.RadioInitGifQualityHigh.TabIndex = 3
        Me.RadioInitGifQualityHigh.TabStop = True
        Me.RadioInitGifQualityHigh.Text = "高"
        Me.RadioInitGifQualityHigh.UseVisualStyleBackColor = True
        '
        'ButtonInitInitialValue
        '
        Me.ButtonInitInitialValue.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonInitInitialValue.Location = New System.Drawing.Point(459, 5)
        Me.ButtonInitInitialValue.Name = "ButtonInitInitialValue"
        Me.ButtonInitInitialValue.Size = New System.Drawing.Size(51, 19)
        Me.ButtonInitInitialValue.TabIndex = 19
        Me.ButtonInitInitialValue.Text = "初期値"
        Me.ButtonInitInitialValue.UseVisualStyleBackColor = True
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(348, 35)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(59, 12)
        Me.Label33.TabIndex = 17
        Me.Label33.Text = "秒初期値："
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(238, 35)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(68, 12)
        Me.Label32.TabIndex = 15
        Me.Label32.Text = "FPS初期値："
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(390, 9)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(17, 12)
        Me.Label31.TabIndex = 14
        Me.Label31.Text = "縦"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(333, 9)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(17, 12)
        Me.Label30.TabIndex = 13
        Me.Label30.Text = "横"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(238, 9)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(95, 12)
        Me.Label29.TabIndex = 10
        Me.Label29.Text = "撮影窓幅初期値："
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.ForeColor = System.Drawing.Color.Gray
        Me.Label28.Location = New System.Drawing.Point(148, 61)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(81, 12)
        Me.Label28.TabIndex = 9
        Me.Label28.Text = "100(高)-10(低)"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.ForeColor = System.Drawing.Color.Gray
        Me.Label27.Location = New System.Drawing.Point(163, 35)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(45, 12)
        Me.Label27.TabIndex = 8
        Me.Label27.Text = "0は無限"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(10, 35)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(113, 12)
        Me.Label26.TabIndex = 2
        Me.Label26.Text = "アニメGIFリピート回数："
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(10, 61)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(100, 12)
        Me.Label25.TabIndex = 1
        Me.Label25.Text = "静止画JPEG品質："
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(10, 9)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(79, 12)
        Me.Label24.TabIndex = 0
        Me.Label24.Text = "アニメGIF品質："
        '
        'TabPageCopyright
        '
        Me.TabPageCopyright.Controls.Add(Me.PictureBox2)
        Me.TabPageCopyright.Controls.Add(Me.PictureBox1)
        Me.TabPageCopyright.Controls.Add(Me.Label_version)
        Me.TabPageCopyright.Controls.Add(Me.Label18)
        Me.TabPageCopyright.Controls.Add(Me.Label16)
        Me.TabPageCopyright.Location = New System.Drawing.Point(4, 22)
        Me.TabPageCopyright.Name = "TabPageCopyright"
        Me.TabPageCopyright.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageCopyright.Size = New System.Drawing.Size(515, 128)
        Me.TabPageCopyright.TabIndex = 1
        Me.TabPageCopyright.Text = "コピーライト"
        Me.TabPageCopyright.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(70, 16)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(208, 24)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 14
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(16, 16)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 5
        Me.PictureBox1.TabStop = False
        '
        'Label_version
        '
        Me.Label_version.AutoSize = True
        Me.Label_version.Location = New System.Drawing.Point(142, 52)
        Me.Label_version.Name = "Label_version"
        Me.Label_version.Size = New System.Drawing.Size(70, 12)
        Me.Label_version.TabIndex = 3
        Me.Label_version.Text = "Version 1.0.0"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label18.Location = New System.Drawing.Point(69, 52)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(64, 12)
        Me.Label18.TabIndex = 2
        Me.Label18.Text = APPNAME
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(16, 83)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(267, 12)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "Copyright(C) 2009-2018 lorlatra dorrovo"
        '
        'LabelHarf
        '
        Me.LabelHarf.AutoSize = True
        Me.LabelHarf.BackColor = System.Drawing.Color.Gainsboro
        Me.LabelHarf.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelHarf.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabelHarf.ForeColor = System.Drawing.Color.Black
        Me.LabelHarf.Location = New System.Drawing.Point(481, 5)
        Me.LabelHarf.Name = "LabelHarf"
        Me.LabelHarf.Size = New System.Drawing.Size(43, 14)
        Me.LabelHarf.TabIndex = 28
        Me.LabelHarf.Text = "半透明"
        '
        'TimerPreview
        '
        Me.TimerPreview.Interval = 1
        '
        'TimerVersionCheck
        '
        Me.TimerVersionCheck.Interval = 4000
        '
        'LabelOpen
        '
        Me.LabelOpen.AutoSize = True
        Me.LabelOpen.BackColor = System.Drawing.Color.Gainsboro
        Me.LabelOpen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelOpen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabelOpen.ForeColor = System.Drawing.Color.Black
        Me.LabelOpen.Location = New System.Drawing.Point(391, 5)
        Me.LabelOpen.Name = "LabelOpen"
        Me.LabelOpen.Size = New System.Drawing.Size(37, 14)
        Me.LabelOpen.TabIndex = 29
        Me.LabelOpen.Text = "OPEN"
        '
        'LabelClose
        '
        Me.LabelClose.AutoSize = True
        Me.LabelClose.BackColor = System.Drawing.Color.Gainsboro
        Me.LabelClose.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabelClose.ForeColor = System.Drawing.Color.Black
        Me.LabelClose.Location = New System.Drawing.Point(433, 5)
        Me.LabelClose.Name = "LabelClose"
        Me.LabelClose.Size = New System.Drawing.Size(43, 14)
        Me.LabelClose.TabIndex = 30
        Me.LabelClose.Text = "CLOSE"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(531, 160)
        Me.Controls.Add(Me.LabelClose)
        Me.Controls.Add(Me.LabelOpen)
        Me.Controls.Add(Me.LabelHarf)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(539, 194)
        Me.Name = "Form1"
        Me.Text = APPNAME
        Me.TabControl1.ResumeLayout(False)
        Me.TabPageCapture.ResumeLayout(False)
        Me.TabPageCapture.PerformLayout()
        Me.PanelStill.ResumeLayout(False)
        Me.PanelStill.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.PanelMovie.ResumeLayout(False)
        Me.PanelMovie.PerformLayout()
        Me.TabPageTrim.ResumeLayout(False)
        Me.TabPageTrim.PerformLayout()
        CType(Me.PictureTrim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBarTrimBackColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBarTrim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBarTrimRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBarTrimBottom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBarTrimLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBarTrimTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageEdit.ResumeLayout(False)
        Me.TabPageEdit.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.TrackBarEditBackColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBarEdit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageAmeba.ResumeLayout(False)
        Me.TabPageAmeba.PerformLayout()
        Me.TabPageFtp.ResumeLayout(False)
        Me.TabPageFtp.PerformLayout()
        Me.TabPageConfig.ResumeLayout(False)
        Me.TabPageConfig.PerformLayout()
        Me.TabPageCopyright.ResumeLayout(False)
        Me.TabPageCopyright.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
