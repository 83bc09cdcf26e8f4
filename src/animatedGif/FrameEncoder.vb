Namespace animatedGif
''' <summary>
''' AnimatedGifEncoder2 と AnimatedGifEncoder256 に共通の部分。1 コマずつ別のスレッドで符号化し、
''' AddFrame はそのコマのバイト列を返す。Start(True) のときだけ先頭にヘッダーを付ける。終端 &amp;H3B は呼び出し側が書く。
''' </summary>
Public MustInherit Class FrameEncoder
    Protected first As Boolean

    ''' <summary>-1 はループブロックなし、0 は無限、n は n 回</summary>
    Public Property RepeatTimes As Integer = -1
    ''' <summary>1 コマの時間（ミリ秒）</summary>
    Public Property DelayTime As Integer
    ''' <summary>Color.Empty なら透過なし</summary>
    Public Property TransparentColor As Color = Color.Empty

    Public Sub Start(ByVal first As Boolean)
        Me.first = first
    End Sub

    ''' <summary>返したバイト列に何も加えない。</summary>
    Public Sub Finish()
    End Sub

    ''' <summary>first のときヘッダー（論理画面 screen）とコマ、そうでなければコマだけ。</summary>
    Protected Function WithHeader(ByVal screen As Size, ByVal frame() As Byte) As Byte()
        If Not first Then Return frame
        Return GifWriter.Header(screen, RepeatTimes).Concat(frame).ToArray()
    End Function
End Class
End Namespace
