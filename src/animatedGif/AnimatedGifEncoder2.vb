Namespace animatedGif
''' <summary>
''' 作成用のエンコーダー。論理画面は imgSize、各コマは透過部分を背景に戻す（処分方法 2）。
''' </summary>
Public Class AnimatedGifEncoder2
    Inherits FrameEncoder

    Public Property imgSize As Size
    Public Property Quality As GifQuality = GifQuality.High

    ''' <summary>
    ''' Each call returns one encoded frame, and WithHeader puts the header, with imgSize as the
    ''' logical screen, in front only after Start(True).
    ''' </summary>
    Public Function AddFrame(ByVal image As Image) As Byte()
        Return WithHeader(imgSize, GifWriter.Frame(image, CInt(Quality), DelayTime, TransparentColor, 2))
    End Function
End Class
End Namespace
