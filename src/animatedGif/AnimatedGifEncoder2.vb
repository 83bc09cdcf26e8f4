Imports System.Linq
Namespace animatedGif
''' <summary>
''' 1 コマずつ別のスレッドで符号化するためのエンコーダー。AddFrame はそのコマのバイト列を返し、
''' Start(True) のときだけ先頭にヘッダー（論理画面は imgSize）を付ける。終端 &amp;H3B は呼び出し側が書く。
''' </summary>
Public Class AnimatedGifEncoder2
    Private first As Boolean

    Public Property imgSize As Size
    Public Property Quality As GifQuality = GifQuality.High
    ''' <summary>-1 はループブロックなし、0 は無限、n は n 回</summary>
    Public Property RepeatTimes As Integer = -1
    ''' <summary>1 コマの時間（ミリ秒）</summary>
    Public Property DelayTime As Integer
    ''' <summary>Color.Empty なら透過なし</summary>
    Public Property TransparentColor As Color = Color.Empty

    Public Sub Start(ByVal first As Boolean)
        Me.first = first
    End Sub

    Public Function AddFrame(ByVal image As Image) As Byte()
        Dim frame() As Byte = GifWriter.Frame(image, CInt(Quality), DelayTime, TransparentColor, 2)
        If Not first Then Return frame
        Return GifWriter.Header(imgSize, RepeatTimes).Concat(frame).ToArray()
    End Function

    ''' <summary>返したバイト列に何も加えない。</summary>
    Public Sub Finish()
    End Sub
End Class
End Namespace
