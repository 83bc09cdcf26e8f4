' Holds the shared state of the main form: constants for the program name, a temporary log file, a
' temporary subfolder and an image-count limit, plus crop borders, image counters, animated-GIF
' frame data and GIF output settings. Its controls cover crop trackbars, a preview picture box,
' progress labels and still/movie mode panels. Native imports let the form read a pixel from the
' screen. Option Strict On rejects implicit narrowing conversions and late binding, so values
' moving between these Integer, Color and Size fields need explicit conversion.
Option Strict On


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "定数"

    Private Const APPNAME As String = "ストライダー"
    Private Const TMPFILELOG As String = "strider_tmpfilelog.txt"          '一時ファイルリスト
    ''' <summary>
    ''' A relative path with a Windows backslash separator, so it has to be joined beneath a base
    ''' directory before use.
    ''' </summary>
    Private Const TMPSUBDIRECTORY As String = "lorlatra\strider"        '一時フォルダ

    Private Const SOFTWARENAME As String = "strider"       'プログラムの名称
    ''' <summary>
    ''' Upper bound on the number of images.
    ''' </summary>
    Private Const IMAGESHEETS As Integer = 1000              '画像枚数上限
#End Region

#Region "フィールド"

    '描画範囲
    Friend border_up As Integer
    ''' <summary>
    ''' The border fields are Friend, so any code in the same assembly can read or set them.
    ''' </summary>
    Friend border_bottom As Integer
    Friend border_left As Integer
    Friend border_right As Integer

    'ファイル名
    '一時ディレクトリ
    Private tmpDirectory As String

    '画像数
    Private imageCountMax As Integer     '最大画像枚数
    Private imageCount As Integer        '現在の画像数

    Private waitCount As Integer

    Private rc As System.Drawing.Rectangle
    Private imageCountPreview As Integer

    'アニメgif関係変数
    ''' <summary>
    ''' Frames of an animated GIF are stepped with Image.SelectActiveFrame along
    ''' FrameDimension.Time, and GetFrameCount on that dimension gives the frame total.
    ''' </summary>
    Private Dimension As System.Drawing.Imaging.FrameDimension          'アニメgif用オブジェクト
    ''' <summary>
    ''' In GDI+, the GIF frame-delay property item stores one 4-byte value per frame, in hundredths
    ''' of a second.
    ''' </summary>
    Private PItemDelay As System.Drawing.Imaging.PropertyItem           'アニメgif用 1フレーム時間メタデータ
    Private PItemLenDelay As Integer          'アニメgif用 1フレーム時間 プロパティアイテムの長さ
    Private FrameDelays() As Integer           'アニメgif用 フレーム時間
    ''' <summary>
    ''' In GDI+, the GIF loop-count property item holds a 2-byte value, and zero means the animation
    ''' repeats forever.
    ''' </summary>
    Private PItemLoopCnt As System.Drawing.Imaging.PropertyItem         'アニメgif用 ループ回数 メタデータ
    Private PItemLenLoop As Integer           'アニメgif用 ループ回数 プロパティアイテムの長さ
    Private MaxLoopCnt As Integer         'アニメgif用 最大ループ回数
    Private MaxFrameCount As Integer         'アニメgif用 最大フレーム数
    Private animatedImage As System.Drawing.Bitmap        'アニメgif元データ
    Private AnimationFlag As Boolean
    Private opacityflag As Boolean
    Private toolTip1 As ToolTip

    'AEX書き込み用
    Private animaTransparentColor As Integer                        '透過色

#End Region

#Region "コントロール"

    ''' <summary>
    ''' Container for the non-visual components that the designer-generated code creates.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events through Handles clauses.
    ''' </summary>
    Friend WithEvents LabelEditTransparentText As System.Windows.Forms.Label
    Friend WithEvents CheckEditTransparentFlag As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonEditMakeComp As System.Windows.Forms.Button
    Friend WithEvents TabPageTrim As System.Windows.Forms.TabPage
    Friend WithEvents TrackBarTrimRight As System.Windows.Forms.TrackBar
    Friend WithEvents TrackBarTrimBottom As System.Windows.Forms.TrackBar
    Friend WithEvents TrackBarTrimLeft As System.Windows.Forms.TrackBar
    Friend WithEvents TrackBarTrimTop As System.Windows.Forms.TrackBar
    Friend WithEvents LabelTrimBackColor As System.Windows.Forms.Label
    Friend WithEvents TrackBarTrimBackColor As System.Windows.Forms.TrackBar
    Friend WithEvents LabelTrimCountCurrent As System.Windows.Forms.Label
    Friend WithEvents LabelTrimCountMax As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents TrackBarTrim As System.Windows.Forms.TrackBar
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents LabelTrimRight As System.Windows.Forms.Label
    Friend WithEvents LabelTrimLeft As System.Windows.Forms.Label
    Friend WithEvents LabelTrimSize As System.Windows.Forms.Label
    Friend WithEvents LabelTrimBottom As System.Windows.Forms.Label
    Friend WithEvents LabelTrimTop As System.Windows.Forms.Label
    Friend WithEvents PictureTrim As System.Windows.Forms.PictureBox
    Friend WithEvents ButtonTrimApply As System.Windows.Forms.Button
    Friend WithEvents LabelTrimProgress As System.Windows.Forms.Label
    Friend WithEvents LabelAmebaProgress As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents LabelFtpProgress As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents CheckEditFuchidoriFlag As System.Windows.Forms.CheckBox
    Friend WithEvents ComboEditFuchidoriNum As System.Windows.Forms.ComboBox
    Friend WithEvents PanelStill As System.Windows.Forms.Panel
    Friend WithEvents ButtonStill As System.Windows.Forms.Button
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents TextStillNext As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents RadioModeStill As System.Windows.Forms.RadioButton
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents RadioModeMovie As System.Windows.Forms.RadioButton
    Friend WithEvents PanelMovie As System.Windows.Forms.Panel
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents LabelEditFuchidoriText As System.Windows.Forms.Label
    Friend WithEvents LabelEditFuchidori As System.Windows.Forms.Label
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents ButtonEditFuchidori As System.Windows.Forms.Button
    Friend WithEvents CheckEditTrimmingFlag As System.Windows.Forms.CheckBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label

#End Region

#Region "フィールド 編集用"
    ''' <summary>
    ''' One declaration that makes both the start frame and the end frame Integer.
    ''' </summary>
    Private fStart, fEnd As Integer                '編集：スタート・エンドフレーム
    Private stepNum As Integer                     '編集：対象となったフレーム数
    ''' <summary>
    ''' Declared with no bounds, so the array is Nothing until ReDim gives it a size.
    ''' </summary>
    Private queueFrame() As Integer                '選択フレームキュー
    ''' <summary>
    ''' Also Nothing until ReDim sizes it.
    ''' </summary>
    Private queueFlag() As Boolean                 '選択フレームキューフラグ
    Private compBmpW, compBmpH As Integer

    Private setGifImagesize As Size        'アニメGIFの作成するサイズ
    Private setGifQuality As animatedGif.GifQuality '減色モード
    ''' <summary>
    ''' Another GifQuality enum, taken from the compColor.CompressColor type rather than
    ''' animatedGif.
    ''' </summary>
    Private setGifQualityCmp As compColor.CompressColor.GifQuality '減色モード
    Private setGifRepeat As Integer            'アニメGIFの繰り返し回数
    Private setGifDelaytime As Integer        '１コマの遅延時間
    ''' <summary>
    ''' Color.Empty is a distinct value from a fully transparent colour, so no-transparency checks
    ''' should compare against Color.Empty.
    ''' </summary>
    Private setGifTransparent As Color        'アニメGIFの透明色（透過なしならば、Color.Empty）

#End Region

#Region "メソッド"
    ''' <summary>
    ''' Returns the pixel as a COLORREF packed in an Integer, laid out 0x00BBGGRR, so red sits in
    ''' the low byte. For example, pure red comes back as 255. A coordinate outside the clip region
    ''' gives CLR_INVALID instead.
    ''' </summary>
    Private Declare Function GetPixel Lib "gdi32" (ByVal hdc As IntPtr, ByVal nXPos As Integer, ByVal nYPos As Integer) As Integer
    Private Declare Function GetDesktopWindow Lib "user32" () As IntPtr
    ''' <summary>
    ''' Passing the desktop window's handle gives a device context that covers the whole screen, so
    ''' GetPixel reads screen colours through it.
    ''' </summary>
    Private Declare Function GetWindowDC Lib "user32" (ByVal hwnd As IntPtr) As IntPtr
    ''' <summary>
    ''' Every DC taken from GetWindowDC has to be released with the same window handle, or the
    ''' device context leaks.
    ''' </summary>
    Private Declare Function ReleaseDC Lib "user32" (ByVal hwnd As IntPtr, ByVal hdc As IntPtr) As Integer
#End Region

End Class
