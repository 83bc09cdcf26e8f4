Namespace animatedGif
''' <summary>
''' 最適化作成用のエンコーダー。前のコマと同じ画素が透過色になったコマを符号化し、
''' 前のコマを残す（処分方法 1）ので、重ねて全体が見える。論理画面はコマの大きさ。
''' </summary>
Public Class AnimatedGifEncoder256
    Inherits FrameEncoder

    ''' <summary>
    ''' Quality is always High, and the header, added only after Start(True), takes this image's
    ''' size as the logical screen.
    ''' </summary>
    Public Function AddFrame(ByVal image As Image) As Byte()
        Return WithHeader(image.Size, GifWriter.Frame(image, CInt(GifQuality.High), DelayTime, TransparentColor, 1))
    End Function
End Class
End Namespace
