Imports System.Linq
Namespace animatedGif
''' <summary>
''' 最適化作成用のエンコーダー。前のコマと同じ画素が透過色になったコマを符号化し、
''' 前のコマを残す（処分方法 1）ので、重ねて全体が見える。論理画面はコマの大きさ。
''' </summary>
Public Class AnimatedGifEncoder256
    Private first As Boolean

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
        Dim frame() As Byte = GifWriter.Frame(image, CInt(GifQuality.High), DelayTime, TransparentColor, 1)
        If Not first Then Return frame
        Return GifWriter.Header(image.Size, RepeatTimes).Concat(frame).ToArray()
    End Function

    ''' <summary>返したバイト列に何も加えない。</summary>
    Public Sub Finish()
    End Sub
End Class
End Namespace
