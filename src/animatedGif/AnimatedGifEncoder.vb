Namespace animatedGif
''' <summary>
''' GIF ファイルを 1 つ書く。Start でファイルを開き、AddFrame でヘッダーとコマを書き、Finish で終端を書いて閉じる。
''' </summary>
Public Class AnimatedGifEncoder
    Private stream As IO.FileStream
    Private headerWritten As Boolean

    Public Property Quality As GifQuality = GifQuality.High
    ''' <summary>-1 はループブロックなし、0 は無限、n は n 回</summary>
    Public Property RepeatTimes As Integer = -1
    ''' <summary>1 コマの時間（ミリ秒）</summary>
    Public Property DelayTime As Integer

    ''' <summary>ファイルを開けなければ False を返し、何も書かない。</summary>
    Public Function Start(ByVal fileName As String) As Boolean
        Try
            ' Start also resets headerWritten, so after Finish the same instance can write a new
            ' file with its own header.
            stream = New IO.FileStream(fileName, IO.FileMode.Create, IO.FileAccess.Write)
            headerWritten = False
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub AddFrame(ByVal image As Image)
        Dim data() As Byte
        ' The header is written once, before the first frame, so the first image's size becomes
        ' the logical screen size for the whole file.
        If Not headerWritten Then
            data = GifWriter.Header(image.Size, RepeatTimes)
            stream.Write(data, 0, data.Length)
            headerWritten = True
        End If
        ' Color.Empty means no transparent colour, and disposal method 2 restores the background
        ' after each frame.
        data = GifWriter.Frame(image, CInt(Quality), DelayTime, Color.Empty, 2)
        stream.Write(data, 0, data.Length)
    End Sub

    Public Sub Finish()
        ' &H3B is the GIF trailer byte that ends the file.
        stream.WriteByte(&H3B)
        stream.Close()
    End Sub
End Class
End Namespace
