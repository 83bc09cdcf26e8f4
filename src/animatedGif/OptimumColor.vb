' Reduces an image of packed 3-byte pixels to at most 256 colours. The constructor builds a
' histogram of the distinct colours. Process then merges the least-used colour into its nearest
' neighbour until at most 256 remain, returns that palette in the input byte order, and fills the
' result tables. Map reads those tables, so Process must run before Map.
Namespace animatedGif
Public Class OptimumColor
    Private ReadOnly tableR() As Byte
    Private ReadOnly tableG() As Byte
    Private ReadOnly tableB() As Byte
    Private ReadOnly tableC() As Integer
    Private tableCount As Integer
    Private ReadOnly picLen As Integer
    ''' <summary>
    ''' In Process, the table entry that matches this colour is never picked for removal, and
    ''' merging never changes its colour.
    ''' </summary>
    Private transparentColor As System.Drawing.Color = Drawing.Color.Empty
    ''' <summary>
    ''' A distance threshold taken from the sample argument: a nearest-colour search stops as soon
    ''' as it finds a candidate this close or closer.
    ''' </summary>
    Private ReadOnly together As Integer = 1

    'mapのときに使う
    Private ReadOnly tableRresult(255) As Byte
    Private ReadOnly tableGresult(255) As Byte
    Private ReadOnly tableBresult(255) As Byte


    '  RGB(bgr)の画像データを配列で投入すると、色数を256以下に減色して返す。
    '  入力データは必ず３バイト単位である必要がある
    Public Sub New(ByVal thepic() As Byte, ByVal len As Integer, _
                   ByVal sample As Integer, ByVal transparent As System.Drawing.Color)
        transparentColor = transparent
        together = sample

        ' Dividing with "/" gives a Double that is rounded when stored, so len should be a
        ' multiple of 3; for example, len 12 gives 4 pixels.
        picLen = len / 3
        ReDim tableB(picLen - 1)
        ReDim tableG(picLen - 1)
        ReDim tableR(picLen - 1)
        ReDim tableC(picLen - 1)
        tableCount = 0
        Dim tmp(picLen - 1) As Integer

        ' 色の色テーブルを作成
        For i As Integer = 0 To len - 1 Step 3
            ' Each pixel becomes one integer, so bytes (10,20,30) become 10*65536+20*256+30 =
            ' 660510. Sorting these integers puts identical colours next to each other.
            tmp(i / 3) = (CInt(thepic(i)) << 16) + (CInt(thepic(i + 1)) << 8) + thepic(i + 2)
        Next
        Array.Sort(tmp)
        ' The first entry is seeded from tmp(0), so the image needs at least one pixel.
        tableB(0) = (tmp(0) And &HFF0000) >> 16
        tableG(0) = (tmp(0) And &HFF00) >> 8
        tableR(0) = tmp(0) And &HFF
        tableC(0) = 1
        For i As Integer = 1 To picLen - 1
            ' Runs of equal values are counted; for example, sorted [5,5,9] gives colour 5 with
            ' count 2 and colour 9 with count 1.
            If tmp(i) = tmp(i - 1) Then
                tableC(tableCount) += 1
            Else
                tableCount += 1
                tableB(tableCount) = (tmp(i) And &HFF0000) >> 16
                tableG(tableCount) = (tmp(i) And &HFF00) >> 8
                tableR(tableCount) = tmp(i) And &HFF
                tableC(tableCount) = 1
            End If
        Next
        ' This turns the last used index into a count of distinct colours, and the arrays are then
        ' trimmed to that size.
        tableCount += 1
        ReDim Preserve tableR(tableCount - 1)
        ReDim Preserve tableG(tableCount - 1)
        ReDim Preserve tableB(tableCount - 1)
        ReDim Preserve tableC(tableCount - 1)
    End Sub

    '  RGB形式で、減色した画像を返す
    Public Function Process() As Byte()
        'MEMO:
        '色数が256以下なら、全部そのまま使える
        '256より多い場合は、使用頻度順にならべ、最終的に256色になるまで頻度の低い色を次に近い色に統合していく
        If tableCount <= 256 Then
            Dim result(tableCount * 3 - 1) As Byte
            Dim pos As Integer = 0
            For i As Integer = 0 To tableCount - 1
                tableRresult(i) = tableR(i)
                tableGresult(i) = tableG(i)
                tableBresult(i) = tableB(i)
                result(pos) = tableB(i)
                pos += 1
                result(pos) = tableG(i)
                pos += 1
                result(pos) = tableR(i)
                pos += 1
            Next
            Return result
        End If

        ' This stays -1 when no table entry matches the transparent colour.
        Dim transparentIndex As Integer = -1
        '透明色と同じ色があればその色を透明色として指定する
        For i As Integer = 0 To tableCount - 1
            If transparentColor.R = tableR(i) AndAlso _
              transparentColor.G = tableG(i) AndAlso _
              transparentColor.B = tableB(i) Then
                transparentIndex = i
                Exit For
            End If
        Next

        Dim mincnt, mindist, dist As Integer
        Dim mincol As Integer = 0
        Dim mincol2 As Integer = 0
        ' Counts the entries whose count is not zero; each merge lowers it by one.
        Dim remaining As Integer = tableCount
        Do
            '使用頻度がもっとも少ない色を選択（mincol）
            mincnt = 99999999
            ' The search for the least-used colour starts at the previous pick and then wraps
            ' around to index 0. Because the test is a strict "<", a tie goes to the first entry
            ' found from that start.
            For i As Integer = mincol To tableCount - 1
                If tableC(i) <> 0 AndAlso _
                  tableC(i) < mincnt AndAlso _
                  i <> transparentIndex Then
                    mincnt = tableC(i)
                    mincol = i
                End If
            Next
            For i As Integer = 0 To mincol - 1
                If tableC(i) <> 0 AndAlso _
                  tableC(i) < mincnt AndAlso _
                  i <> transparentIndex Then
                    mincnt = tableC(i)
                    mincol = i
                End If
            Next

            '選択された色にもっとも近い色を選択(mincol2)
            mindist = 99999999
            For i As Integer = mincol To tableCount - 1
                If tableC(i) <> 0 Then
                    ' The distance is the sum of the absolute channel differences; for example,
                    ' (10,20,30) against (12,18,30) gives 4.
                    dist = Math.Abs(CInt(tableR(mincol)) - tableR(i)) + _
                      Math.Abs(CInt(tableG(mincol)) - tableG(i)) + _
                      Math.Abs(CInt(tableB(mincol)) - tableB(i))
                    If dist < mindist AndAlso mincol <> i Then
                        mindist = dist
                        mincol2 = i
                        If mindist <= together Then Exit For
                    End If
                End If
            Next
            ' The lower indices are searched only if nothing close enough was found above mincol.
            If mindist > together Then
                For i As Integer = 0 To mincol - 1
                    If tableC(i) <> 0 Then
                        dist = Math.Abs(CInt(tableR(mincol)) - tableR(i)) + _
                          Math.Abs(CInt(tableG(mincol)) - tableG(i)) + _
                          Math.Abs(CInt(tableB(mincol)) - tableB(i))
                        If dist < mindist AndAlso mincol <> i Then
                            mindist = dist
                            mincol2 = i
                            If mindist <= together Then Exit For
                        End If
                    End If
                Next
            End If
            '２つの色を統合する
            If mincol2 <> transparentIndex Then
                ' This is a count-weighted average, and the Double result is rounded when stored
                ' as a Byte; for example, R 100 with count 3 merged with R 200 with count 1 gives
                ' 500/4 = 125.
                tableR(mincol2) = (tableR(mincol2) * tableC(mincol2) + tableR(mincol) * tableC(mincol)) / (tableC(mincol2) + tableC(mincol))
                tableG(mincol2) = (tableG(mincol2) * tableC(mincol2) + tableG(mincol) * tableC(mincol)) / (tableC(mincol2) + tableC(mincol))
                tableB(mincol2) = (tableB(mincol2) * tableC(mincol2) + tableB(mincol) * tableC(mincol)) / (tableC(mincol2) + tableC(mincol))
            End If
            tableC(mincol2) += tableC(mincol)
            ' A count of zero marks an entry as removed, and every later scan skips it.
            tableC(mincol) = 0
            remaining -= 1

            '小さなインデックスに、つめる
            If (remaining Mod 200) = 0 Then
                Dim pos As Integer = 0
                For i As Integer = 0 To tableCount - 1
                    If tableC(i) <> 0 Then
                        tableR(pos) = tableR(i)
                        tableG(pos) = tableG(i)
                        tableB(pos) = tableB(i)
                        tableC(pos) = tableC(i)
                        If i = transparentIndex Then transparentIndex = pos
                        pos += 1
                    End If
                Next
                tableCount = pos
            End If
        Loop While remaining > 256

        Dim pos2 As Integer = 0
        ' One 3-byte slot is made for each surviving colour, in the same B,G,R order as the input.
        Dim result3((remaining * 3) - 1) As Byte
        Dim position As Integer = 0
        ' Only entries with a nonzero count are kept, remaining of them and at most 256.
        For i As Integer = 0 To tableCount - 1
            If tableC(i) <> 0 Then
                tableRresult(pos2) = tableR(i)
                tableGresult(pos2) = tableG(i)
                tableBresult(pos2) = tableB(i)
                pos2 += 1

                result3(position) = tableB(i)
                position += 1
                result3(position) = tableG(i)
                position += 1
                result3(position) = tableR(i)
                position += 1
            End If
        Next
        ' Map scans tableCount entries, so this limits it to the palette that was just filled.
        tableCount = remaining
        Return result3
    End Function

    ''' <summary>
    ''' Returns the index of the palette entry nearest to the colour by sum of absolute differences.
    ''' A tie goes to the lowest index, and 0 is returned when the palette is empty.
    ''' </summary>
    Public Function Map(ByVal b As Integer, ByVal g As Integer, ByVal r As Integer) As Integer
        Dim i As Integer
        Dim mindist As Integer = 99999999
        Dim mincol As Integer = 0
        Dim dist As Integer
        For i = 0 To tableCount - 1
            dist = Math.Abs(r - tableRresult(i)) + Math.Abs(g - tableGresult(i)) + Math.Abs(b - tableBresult(i))
            If dist < mindist Then
                mindist = dist
                mincol = i
            End If
        Next
        Return mincol
    End Function
End Class
End Namespace
