''' <summary>
''' Holds two sets of pieces, generates their shapes at random on a triangular lattice, and keeps a
''' stacking order for drawing and hit testing. Generation runs 陣地初期化, then 陣地step1 and 陣地step2,
''' which seed piece numbers at fixed cells from the digits of two random three-digit strings.
''' 陣地を広げる計算 then grows those seeds at random until every cell of the triangular map is owned. Each
''' piece's cells become edges in line1, edges shared by two cells are removed into line2, and the
''' remaining boundary is chained into a closed GraphicsPath. 駒Zバッファ is shared by draw and 駒を探す, and
''' 駒を探す raises a hit piece to the top.
''' </summary>
Public Class C駒mgr
    ''' <summary>
    ''' 駒 is indexed 0 to 駒数-1; the first 辺構成数 entries come from the first generation round and the
    ''' rest from the second.
    ''' </summary>
    Friend 駒() As C駒, 駒数 As Integer
    ''' <summary>
    ''' Drawing order as a permutation of piece indexes: entry 0 is drawn first (bottom) and the
    ''' last entry is on top.
    ''' </summary>
    Private 駒Zバッファ() As Integer
    ''' <summary>
    ''' Shared across instances; when True, アニメの終了時 skips the random rotation.
    ''' </summary>
    Friend Shared 駒の回転無し As Boolean = False
    ''' <summary>
    ''' Ten brushes; 色をシャッフル reduces indexes Mod 10, so any number of pieces maps into this array.
    ''' </summary>
    Private org_bru_arr() As Brush
    ''' <summary>
    ''' Ownership grid indexed (x, y): -1 is outside the triangle, 0 an unclaimed cell, and a
    ''' positive value the number of the owning piece. Row y holds cells x = 2 to 2+2y, 辺構成数^2 cells
    ''' in all, and the -1 margin keeps neighbour lookups inside the array bounds.
    ''' </summary>
    Private 陣地map(,) As Integer

    ''' <summary>
    ''' One triangle edge from spt to ept in screen pixels.
    ''' </summary>
    Private Structure sLine
        Public spt, ept As PointF
    End Structure
    ''' <summary>
    ''' Every edge of the cells owned by the piece being built, three per cell, including both
    ''' copies of shared sides.
    ''' </summary>
    Private line1() As sLine
    ''' <summary>
    ''' Boundary edges left after duplicates are removed; 次の端点 consumes them as the outline is
    ''' traced.
    ''' </summary>
    Private line2() As sLine
    ''' <summary>
    ''' Sentinel written into spt (and ept) to mark an edge as removed or already used.
    ''' </summary>
    Private ignorePt As PointF

    Public Sub New()
        Dim i As Integer
        ' 青と緑の二組。randObj はまだ無い
        駒数 = 辺構成数 * 2
        ReDim 駒(駒数 - 1)
        ReDim 駒Zバッファ(駒数 - 1)
        ' Each piece starts with its own index in the Z-order, so piece 0 is initially drawn at
        ' the bottom.
        For i = 0 To 駒数 - 1
            駒(i) = New C駒
            駒(i).path = New Drawing2D.GraphicsPath   '// 生成前に閉じても廃棄できるように空のパス
            駒Zバッファ(i) = i
        Next i
        org_bru_arr = New Brush() {Brushes.LightPink, Brushes.Khaki, Brushes.LightGreen, Brushes.LightSkyBlue, Brushes.Plum, _
                                   Brushes.PeachPuff, Brushes.LightSalmon, Brushes.Gold, Brushes.Thistle, Brushes.LightCoral}
        ' 一駒は最大で 辺構成数^2 マス、1マス3辺
        ReDim line1(辺構成数 * 辺構成数 * 3 - 1)
        ReDim line2(辺構成数 * 辺構成数 * 3 - 1)
    End Sub

#Region "(public)Main"
    ''' <summary>
    ''' Moves k to the top of the Z-order and keeps the relative order of the others: with [0,1,2,3]
    ''' and k=1 the buffer becomes [0,2,3,1]. k must occur exactly once for j to end at 駒数-1.
    ''' </summary>
    Private Sub 駒Zバッファを最新にする(ByVal k As Integer)
        Dim i, j As Object
        j = 0
        For i = 0 To 駒数 - 1
            If k <> 駒Zバッファ(i) Then
                駒Zバッファ(j) = 駒Zバッファ(i)
                j += 1
            End If
        Next i
        駒Zバッファ(j) = k
    End Sub

    ''' <summary>
    ''' Hit test from the topmost piece down, so overlapping pieces resolve to the one drawn last;
    ''' the hit piece is raised to the top. Returns -1 when the point lies in no path.
    ''' </summary>
    Friend Function 駒を探す(ByVal loc1 As Point) As Integer
        Dim i, ai As Integer
        For i = 駒数 - 1 To 0 Step -1
            ai = 駒Zバッファ(i)
            If 駒(ai).path.IsVisible(loc1) Then
                駒Zバッファを最新にする(ai)
                Return ai
            End If
        Next i
        Return -1
    End Function

    ''' <summary>
    ''' Paints in Z-order, bottom first, so later pieces cover earlier ones.
    ''' </summary>
    Friend Sub draw()
        Dim i, ai As Integer
        For i = 0 To 駒数 - 1
            ai = 駒Zバッファ(i)
            Call 駒(ai).draw()
        Next i
    End Sub

    ''' <summary>
    ''' Colours come from the values shuffle_arr leaves in arr; because of Mod 10, colours repeat
    ''' when there are more than ten pieces.
    ''' </summary>
    Private Sub 色をシャッフル()
        Dim i As Integer
        Dim arr(駒数 - 1) As Integer
        shuffle_arr(arr)
        For i = 0 To 駒数 - 1
            駒(i).駒の色 = org_bru_arr(arr(i) Mod 10)
        Next i
    End Sub

    ''' <summary>
    ''' Each round resets the map, seeds it from two fresh three-digit strings, grows the seeds
    ''' until the map is full, and turns piece numbers 1..辺構成数 into paths. The return value is the
    ''' total growth iterations of both rounds, for example 340 + 290 = 630.
    ''' </summary>
    Friend Function 駒を自動生成() As Integer
        Dim i, try_cnt As Integer
        Dim seed1 As Integer = randObj.Next(100, 1000), seed2 As Integer = randObj.Next(100, 1000)
        Call 陣地初期化()
        Call 陣地step1(seed1.ToString)
        Call 陣地step2(seed2.ToString)
        try_cnt = 陣地を広げる計算(10000)
        Dim hensu As Integer = 辺構成数
        For i = 0 To hensu - 1
            駒(i).path = Me.陣地から駒のpathを生成(i + 1) ' for 青
        Next i
        'for 緑
        seed1 = randObj.Next(100, 1000)
        seed2 = randObj.Next(100, 1000)
        Call 陣地初期化()
        Call 陣地step1(seed1.ToString)
        Call 陣地step2(seed2.ToString)
        try_cnt += 陣地を広げる計算(10000)
        For i = 0 To hensu - 1
            駒(i + hensu).path = Me.陣地から駒のpathを生成(i + 1) ' for 緑
        Next i
        '色をシャッフルする
        Call 色をシャッフル()
        Return try_cnt
    End Function

    ''' <summary>
    ''' True as soon as any piece reports 頂点が中にない; False only when every piece passes.
    ''' </summary>
    Friend Function どれかの駒が中にない() As Boolean
        Dim i As Integer
        For i = 0 To 駒数 - 1
            If 駒(i).頂点が中にない() Then
                Return True
            End If
        Next i
        Return False
    End Function

    ''' <summary>
    ''' Tests each unordered pair once, since j starts at i+1.
    ''' </summary>
    Friend Function 駒の交差がある() As Boolean
        Dim i, j As Integer
        Dim r1 As Region, r2 As Region
        For i = 0 To 駒数 - 2
            r1 = New Region(駒(i).path)
            For j = i + 1 To 駒数 - 1
                ' r1 is cloned per pair because Region.Intersect changes the region in place; both
                ' regions are disposed on either exit path.
                r2 = r1.Clone
                r2.Intersect(駒(j).path)
                ' IsEmpty needs a Graphics to evaluate the region, supplied by Game.myGraphics.
                If Not r2.IsEmpty(Game.myGraphics) Then
                    r2.Dispose()
                    r1.Dispose()
                    Return True
                End If
                r2.Dispose()
            Next j
            r1.Dispose()
        Next i
        Return False
    End Function

    ''' <summary>
    ''' Disposal works even if generation never ran, because the constructor gives every piece an
    ''' empty path.
    ''' </summary>
    Friend Sub 不要なリソースを廃棄()
        Dim i As Object
        For i = 0 To 駒数 - 1
            駒(i).path.Dispose()
        Next i
    End Sub

    ''' <summary>
    ''' Moves every piece to the position obtained from Game.アニメ.アニメCtr for its index. Unless 駒の回転無し
    ''' is set, it then turns the piece by a random multiple of 6 (0, 6, ... 30) passed to 駒rotate.
    ''' </summary>
    Friend Sub アニメの終了時()
        Dim i As Object, new_x, new_y As Integer
        For i = 0 To 駒数 - 1
            Game.アニメ.アニメCtr(i, new_x, new_y)
            Call 駒(i).AbsMov_path(new_x, new_y)

            If Me.駒の回転無し Then
                '何もしない
            Else
                Dim r As Object = randObj.Next(0, 6)
                Call 駒(i).駒rotate(r * 6)
            End If
        Next i
    End Sub
#End Region

#Region "(private) 陣地 関連"
    ''' <summary>
    ''' Reallocating discards the previous round. All cells start at -1, then row y opens cells
    ''' 2..2+2y as 0: row 0 has one cell (x=2) and row 2 has five (x=2..6). Columns 0 and 1, the
    ''' cells past each row's end and the extra row y=辺構成数 stay -1.
    ''' </summary>
    Friend Sub 陣地初期化()
        Dim x, y As Integer
        Dim hensu As Object
        hensu = 辺構成数
        ReDim 陣地map(hensu * 2 + 2, hensu) ' (x,y)
        For x = 0 To hensu * 2 + 2
            For y = 0 To hensu
                陣地map(x, y) = -1 'none
            Next y
        Next x
        For y = 0 To hensu - 1
            For x = 2 To 2 + y * 2
                陣地map(x, y) = 0 'empty
            Next x
        Next y
    End Sub

    ''' <summary>
    ''' Each digit seeds one corner piece: 1 at the top cell, 2 at the bottom-left and 3 at the
    ''' bottom-right. Any other length shows a message and ends the program.
    ''' </summary>
    Private Sub 陣地step1(ByVal str3 As String)
        If 3 <> str3.Length Then
            MsgBox("陣地step1:引数が異常です。abort..")
            End
        End If
        Call 陣地step1_1(Mid(str3, 1, 1))
        Call 陣地step1_2(Mid(str3, 2, 1))
        Call 陣地step1_3(Mid(str3, 3, 1))
    End Sub

    ''' <summary>
    ''' Claims the start cell unconditionally, then steps up to cnt times in direction muki and
    ''' stops at the first neighbour that is not empty. i and j are passed ByRef as the outputs of
    ''' 指定向きの隣を探す, so they advance only on a successful step.
    ''' </summary>
    Private Sub 陣地step1_埋める(ByVal 駒番号 As Integer, ByVal muki As Integer, ByVal cnt As Integer, ByVal i As Integer, ByVal j As Integer)
        Dim k As Integer
        陣地map(i, j) = 駒番号
        For k = 1 To cnt
            If False = 指定向きの隣を探す(i, j, muki, i, j) Then
                Exit Sub
            Else
                陣地map(i, j) = 駒番号
            End If
        Next k
    End Sub

    Private Sub 陣地step1_1(ByVal str1 As String)
        Dim a, b, c, d, e As Integer
        ' The digit picks direction 2 or 3 and a run length; '7' gives direction 3 and count 4.
        a = 1 : b = 2 : c = カウント1calk(str1) : If 1 = 向き01calk(str1) Then b = 3
        d = 2 : e = 0
        Call 陣地step1_埋める(a, b, c, d, e)
    End Sub
    Private Sub 陣地step1_2(ByVal str1 As String)
        Dim a, b, c, d, e As Integer
        a = 2 : b = 6 : c = カウント1calk(str1) : If 1 = 向き01calk(str1) Then b = 1
        d = 2 : e = 辺構成数 - 1
        Call 陣地step1_埋める(a, b, c, d, e)
    End Sub
    Private Sub 陣地step1_3(ByVal str1 As String)
        Dim a, b, c, d, e As Integer
        a = 3 : b = 4 : c = カウント1calk(str1) : If 1 = 向き01calk(str1) Then b = 5
        d = 辺構成数 * 2 : e = 辺構成数 - 1
        Call 陣地step1_埋める(a, b, c, d, e)
    End Sub
    ''' <summary>
    ''' Low bit of the digit, 0 or 1, choosing between two directions.
    ''' </summary>
    Private Function 向き01calk(ByVal str1 As String) As Integer
        Dim i As Integer
        i = str1
        Return (i And 1)
    End Function

    ''' <summary>
    ''' Bits 1-2 of the digit give 0..3, so the run length is 1..4: '5' → 5 And 6 = 4, /2 = 2, +1 =
    ''' 3.
    ''' </summary>
    Private Function カウント1calk(ByVal str1 As String) As Integer
        Dim i As Integer
        i = str1
        i = (i And 6) / 2
        Return (i + 1)
    End Function
    ''' <summary>
    ''' For even x (upright cells), directions 1 and 6 go right, 2 and 3 go to the cell below (x+1,
    ''' y+1), and 4 and 5 go left. For odd x (inverted cells), 1 and 2 go right, 3 and 4 go left,
    ''' and 5 and 6 go to the cell above (x-1, y-1).
    ''' </summary>
    Private Function 指定向きの隣を探す(ByVal x As Integer, ByVal y As Integer, _
                        ByVal muki As Integer, ByRef ox As Integer, ByRef oy As Integer) As Boolean
        Dim ox1 As Object, oy1 As Object
        ox1 = x : oy1 = y
        If 0 = x Mod 2 Then
            Select Case muki
                Case 1
                    ox1 += 1
                Case 2, 3
                    ox1 += 1 : oy1 += 1
                Case 4, 5
                    ox1 -= 1
                Case 6
                    ox1 += 1
            End Select
        Else
            Select Case muki
                Case 1, 2
                    ox1 += 1
                Case 3, 4
                    ox1 -= 1
                Case 5, 6
                    ox1 -= 1 : oy1 -= 1
            End Select
        End If
        ' Both -1 and owned cells count as blocked; ox and oy change only when the target is 0.
        If 0 = 陣地map(ox1, oy1) Then
            ox = ox1 : oy = oy1
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Seeds pieces 4, 5 and 6 at interior cells from the digits of a second string. When 辺構成数 is
    ''' 8, pieces 7 and 8 each get one fixed cell and no run.
    ''' </summary>
    Private Sub 陣地step2(ByVal str3 As String)
        If 3 <> str3.Length Then
            MsgBox("陣地step2:引数が異常です。abort..")
            End
        End If
        Call 陣地step2_1(Mid(str3, 1, 1))
        Call 陣地step2_2(Mid(str3, 2, 1))
        Call 陣地step2_3(Mid(str3, 3, 1))
        If 8 = 辺構成数 Then
            陣地map(7, 5) = 7 ' (7,5)=(x,y)
            陣地map(11, 6) = 8
        End If
    End Sub

    Private Sub 陣地step2_1(ByVal str1 As String)
        Dim a, b, c, d, e As Integer
        ' Direction from the low two bits with 0 mapped to 6, so 1, 2, 3 or 6.
        a = 4 : b = 向き4calk(str1) : c = カウント2calk(str1) : If 0 = b Then b = 6
        d = 3 : e = 3
        Call 陣地step1_埋める(a, b, c, d, e)
    End Sub
    Private Sub 陣地step2_2(ByVal str1 As String)
        Dim a, b, c, d, e As Integer
        ' Directions 4, 5, 6 or 1, since 7 wraps to 1.
        a = 5 : b = 向き4calk(str1) + 4 : c = カウント2calk(str1) : If 7 = b Then b = 1
        d = 7 : e = 辺構成数 - 1
        Call 陣地step1_埋める(a, b, c, d, e)
    End Sub
    Private Sub 陣地step2_3(ByVal str1 As String)
        Dim a, b, c, d, e As Integer
        ' Directions 2 to 5.
        a = 6 : b = 向き4calk(str1) + 2 : c = カウント2calk(str1)
        d = 7 : e = 3
        Call 陣地step1_埋める(a, b, c, d, e)
    End Sub
    Private Function 向き4calk(ByVal str1 As String) As Integer
        Dim i As Integer
        i = str1
        Return (i And 3)
    End Function

    ''' <summary>
    ''' For a digit 0..9, bits 2-3 give 0, 1 or 2, so the run length is 1 to 3: '9' → 9 And 12 = 8,
    ''' /4 = 2, +1 = 3.
    ''' </summary>
    Private Function カウント2calk(ByVal str1 As String) As Integer
        Dim i As Integer
        i = str1
        i = (i And 12) / 4
        Return (i + 1)
    End Function

    ''' <summary>
    ''' Each iteration picks a random owned cell and a random direction and gives an empty neighbour
    ''' to the same piece. Returns the iteration at which the last empty cell was claimed; running
    ''' past limit_cnt shows a message and ends the program.
    ''' </summary>
    Private Function 陣地を広げる計算(ByVal limit_cnt As Integer) As Integer
        If 空き陣地がない() Then
            MsgBox("空き陣地はないです。陣取り不要")
            Return 0
        End If

        Dim i, ox, oy, n, muki As Integer
        For i = 1 To limit_cnt
            n = 駒を見つける(ox, oy)
            muki = ランダムな方向を計算()
            If False = Me.指定向きの隣を探す(ox, oy, muki, ox, oy) Then
                'continue..
            Else
                陣地map(ox, oy) = n
                If 空き陣地がない() Then
                    Return i
                End If
            End If
        Next i

        MsgBox("残念ながら、陣地を広げる計算は失敗です。abort..")
        End
    End Function

    ''' <summary>
    ''' Samples random cells inside the triangle (row j, then x from 2 to 2+2j) until one is owned,
    ''' and returns its piece number with its position in x and y. Ends the program after a million
    ''' misses.
    ''' </summary>
    Private Function 駒を見つける(ByRef x As Integer, ByRef y As Integer) As Integer
        Dim i, j, cnt As Integer
        Dim hensu As Object
        hensu = 辺構成数
        cnt = 0
        Do While True
            j = randObj.Next(0, hensu)
            i = randObj.Next(2, 2 + j * 2 + 1)
            If 0 <> 陣地map(i, j) Then
                x = i : y = j
                Return 陣地map(i, j)
            End If
            cnt += 1
            If 1000000 < cnt Then ' 駒が空いてない場合(fail)
                Exit Do
            End If
        Loop
        MsgBox("駒をrandomに見つける計算は失敗です。abort..")
        End
    End Function

    ''' <summary>
    ''' Random.Next excludes its upper bound, so this yields 1..6.
    ''' </summary>
    Private Function ランダムな方向を計算() As Integer
        Return randObj.Next(1, 7)
    End Function

    ''' <summary>
    ''' Scans only cells inside the triangle; True when none is 0.
    ''' </summary>
    Private Function 空き陣地がない() As Boolean
        Dim i, j As Integer
        Dim hensu As Object
        hensu = 辺構成数
        For j = 0 To hensu - 1
            For i = 2 To 2 + j * 2
                If 0 = 陣地map(i, j) Then
                    Return False
                End If
            Next i
        Next j
        Return True
    End Function
#End Region

#Region "(private) Trangle gen 関連"
    Private Function 陣地から駒のpathを生成(ByVal 駒番号 As Integer) As System.Drawing.Drawing2D.GraphicsPath
        Dim cnt As Integer
        cnt = Me.line1をセットする(駒番号)
        cnt = Me.Line1同士の重複を消す(cnt)
        Return Me.linからpath生成(cnt)
    End Function

    ''' <summary>
    ''' Row j is shifted left by j*辺単位幅 and down by j*辺単位高さ from (260, 190), and cells x and x+1
    ''' with the same ix share the top-left corner px. Returns the number of edges written, three
    ''' per owned cell.
    ''' </summary>
    Private Function line1をセットする(ByVal 駒番号 As Integer) As Integer
        Dim i, j, cnt, ix As Integer
        Dim unit_x_px, unit_y_px, px, py As Single
        Dim hensu As Object
        hensu = 辺構成数
        cnt = 0
        unit_x_px = 辺単位幅()
        unit_y_px = 辺単位高さ()
        For j = 0 To hensu - 1
            For i = 2 To 2 + j * 2
                If 陣地map(i, j) = 駒番号 Then
                    ' Integer division pairs an upright cell with the inverted one to its right:
                    ' x=2,3 → 0 and x=4,5 → 1.
                    ix = (i - 2) \ 2
                    px = 260 - j * unit_x_px + (ix * 辺単位長さ)
                    py = 190 + j * unit_y_px ' left top
                    ' Upright edges: apex to bottom-right, apex to bottom-left, bottom-left to
                    ' bottom-right.
                    If 0 = i Mod 2 Then ' 偶数=正の三角形
                        line1(cnt).spt.X = px : line1(cnt).spt.Y = py
                        line1(cnt).ept.X = px + unit_x_px : line1(cnt).ept.Y = py + unit_y_px
                        cnt += 1
                        line1(cnt).spt.X = px : line1(cnt).spt.Y = py
                        line1(cnt).ept.X = px - unit_x_px : line1(cnt).ept.Y = py + unit_y_px
                        cnt += 1
                        line1(cnt).spt.X = px - unit_x_px : line1(cnt).spt.Y = py + unit_y_px
                        line1(cnt).ept.X = px + unit_x_px : line1(cnt).ept.Y = py + unit_y_px
                        cnt += 1
                    Else 'Odd: 奇数=逆三角形
                        ' Inverted edges: top-left to bottom vertex, top-left to top-right,
                        ' top-right to bottom vertex.
                        line1(cnt).spt.X = px : line1(cnt).spt.Y = py
                        line1(cnt).ept.X = px + unit_x_px : line1(cnt).ept.Y = py + unit_y_px
                        cnt += 1
                        line1(cnt).spt.X = px : line1(cnt).spt.Y = py
                        line1(cnt).ept.X = px + 辺単位長さ : line1(cnt).ept.Y = py
                        cnt += 1
                        line1(cnt).spt.X = px + 辺単位長さ : line1(cnt).spt.Y = py
                        line1(cnt).ept.X = px + unit_x_px : line1(cnt).ept.Y = py + unit_y_px
                        cnt += 1
                    End If
                End If
            Next i
        Next j
        'line1の情報は完成
        Return cnt
    End Function

    ''' <summary>
    ''' A tolerance of 0.1 pixel on each axis absorbs floating-point drift in the computed corners.
    ''' </summary>
    Private Function ほぼ近い(ByVal p1 As PointF, ByVal p2 As PointF) As Boolean
        Dim x_delta, y_delta As Single
        x_delta = Math.Abs(p1.X - p2.X)
        y_delta = Math.Abs(p1.Y - p2.Y)
        If x_delta < 0.1 AndAlso y_delta < 0.1 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Removes both copies of any edge that appears twice, matching start with start and end with
    ''' end, which leaves the boundary: two adjacent cells give 6 edges and 4 remain. Survivors are
    ''' packed into line2 and their count returned.
    ''' </summary>
    Private Function Line1同士の重複を消す(ByVal line_cnt As Integer) As Integer
        Dim i, j, cnt As Integer
        For i = 0 To line_cnt - 2
            ' Already paired with an earlier edge.
            If line1(i).spt = ignorePt Then Continue For
            For j = i + 1 To line_cnt - 1
                If ほぼ近い(line1(i).spt, line1(j).spt) AndAlso ほぼ近い(line1(i).ept, line1(j).ept) Then
                    line1(i).spt = ignorePt : line1(j).spt = ignorePt
                    Exit For
                End If
            Next j
        Next i
        j = 0
        For i = 0 To line_cnt - 1
            If line1(i).spt = ignorePt Then Continue For
            line2(j) = line1(i)
            j += 1
        Next
        cnt = j
        Return cnt
    End Function

    ''' <summary>
    ''' Starts with edge 0, then keeps taking the other end of an unused edge that touches the
    ''' previous point. cnt edges yield cnt+1 points, and the last returns to the first. This relies
    ''' on the boundary forming one connected loop.
    ''' </summary>
    Private Function linからpath生成(ByVal cnt As Integer) As System.Drawing.Drawing2D.GraphicsPath
        Dim i As Integer
        Dim apf(cnt) As PointF
        apf(0) = line2(0).spt
        apf(1) = line2(0).ept
        For i = 2 To cnt
            apf(i) = 次の端点(apf(i - 1), cnt)
        Next i
        Dim my_path As Object
        my_path = New System.Drawing.Drawing2D.GraphicsPath
        my_path.AddLines(apf)
        Return my_path
    End Function

    ''' <summary>
    ''' Searches from index 1 because edge 0 is already in the path; the matched edge is overwritten
    ''' with ignorePt so it cannot be picked again.
    ''' </summary>
    Private Function 次の端点(ByVal ppt As PointF, ByVal cnt As Integer) As PointF
        Dim i As Integer
        For i = 1 To cnt - 1
            If ほぼ近い(line2(i).spt, ppt) Then
                次の端点 = line2(i).ept : Exit For
            End If
            If ほぼ近い(line2(i).ept, ppt) Then
                次の端点 = line2(i).spt : Exit For
            End If
        Next i
        If i = cnt Then
            MsgBox("not found")
        End If
        line2(i).spt = ignorePt
        line2(i).ept = ignorePt
    End Function
#End Region

#Region "Game Debug: Setup"
    ''' <summary>
    ''' Puts the first set in a column at x=100 and the second at x=400, 50 pixels apart, in arr
    ''' order; arr(i)+n is the second-set piece at the same offset.
    ''' </summary>
    Friend Sub Label3Click()
        Dim i As Integer, n As Integer, half_i As Integer
        n = 駒数 / 2
        half_i = n - 1
        Dim arr(half_i) As Integer
        shuffle_arr(arr)
        For i = 0 To half_i
            駒(arr(i)).AbsMov_path(100, 50 + i * 50)
        Next i
        For i = 0 To half_i
            駒(arr(i) + n).AbsMov_path(400, 50 + i * 50)
        Next i
    End Sub
#End Region

#Region "Setup2 debug"
    ''' <summary>
    ''' Replays map generation stage by stage, drawing the map text and lattice on Game.myGraphics
    ''' and pausing with a message box after each stage. Only the first set of paths is built.
    ''' </summary>
    Friend Sub Button2_main(ByVal PictureBox1 As PictureBox, ByVal panel_color As Color)
        Dim g As Graphics
        g = Game.myGraphics
        Dim seed As Integer
        Dim seed1 As Integer = randObj.Next(100, 1000), seed2 As Integer = randObj.Next(100, 1000)
        g.Clear(panel_color)
        Call 陣地初期化()
        Call But2_dispF(g)
        Call But2_dispL(g)
        PictureBox1.Refresh()
        MsgBox("陣地初期化が完了です")

        g.Clear(panel_color)
        Call 陣地step1(seed1.ToString)
        Call But2_dispF(g)
        Call But2_dispL(g)
        PictureBox1.Refresh()
        MsgBox("陣地step1が完了です :" & seed1.ToString)
        g.Clear(panel_color)
        Call 陣地step2(seed2.ToString)
        Call But2_dispF(g)
        Call But2_dispL(g)
        PictureBox1.Refresh()
        MsgBox("陣地step2が完了です:" & seed2.ToString)

        g.Clear(panel_color)
        seed1 = 陣地を広げる計算(10000)
        Call But2_dispF(g)
        Call But2_dispL(g)
        PictureBox1.Refresh()
        MsgBox("陣取り終了. try_cnt=" & seed1)
        駒数 = 辺構成数
        ' 駒数 now equals 辺構成数, so draw, hit testing and the other loops cover only the first set
        ' from here on.
        For seed = 0 To 駒数 - 1
            駒(seed).path = Me.陣地から駒のpathを生成(seed + 1) ' for 青
        Next seed
    End Sub

    ''' <summary>
    ''' Draws the lattice one cell wider on each side: a horizontal line per row, then two slanted
    ''' families starting one 辺単位長さ left and right of 260.
    ''' </summary>
    Private Sub But2_dispL(ByVal g As Graphics)
        Dim i, j As Integer
        Dim unit_x_px, unit_y_px, px, py As Single
        Dim hensu As Integer
        hensu = 辺構成数 + 2 ' left-edgeとright-edge of mtrxのため
        unit_x_px = 辺単位幅() * hensu
        unit_y_px = 辺単位高さ()
        px = 260 - 辺単位長さ : py = 190
        '-------
        For i = 0 To hensu
            g.DrawLine(System.Drawing.Pens.Black, px - unit_x_px, py + unit_y_px * i, px + (辺単位長さ * hensu), py + unit_y_px * i)
        Next i
        '\
        For i = 0 To hensu
            g.DrawLine(System.Drawing.Pens.Black, px, py, px - unit_x_px, py + unit_y_px * hensu)
            px += 辺単位長さ
        Next i
        '/
        px = 260 + 辺単位長さ
        For i = 0 To hensu
            g.DrawLine(System.Drawing.Pens.Black, px, py, px + unit_x_px, py + unit_y_px * hensu)
            px -= 辺単位長さ
        Next i

    End Sub

    ''' <summary>
    ''' Writes each map value at its cell: cells outside the triangle in gray, upright cells (even
    ''' x) in blue a third of a row lower, and inverted cells in green.
    ''' </summary>
    Private Sub But2_dispF(ByVal g As Graphics)
        Dim i, j, n, m As Integer
        Dim my_f As Font, my_f_br_b, my_f_br_g, my_fbr, brX As Brush
        Dim unit_x_px, unit_y_px, px, py As Single
        my_f = New Font("ＭＳ ゴシック", 10)
        my_f_br_b = System.Drawing.Brushes.Blue
        my_f_br_g = System.Drawing.Brushes.Green
        my_fbr = System.Drawing.Brushes.Gray
        unit_x_px = 辺単位幅()
        unit_y_px = 辺単位高さ()
        px = 260 - 辺単位長さ - 5 : py = 190
        n = unit_y_px / 3 ' 高さの1/3がy方向シフト
        For j = 0 To 辺構成数 - 1
            m = n
            i = 0 : g.DrawString(map_str1(陣地map(i, j)), my_f, my_fbr, px, py + m)
            i = 1 : g.DrawString(map_str1(陣地map(i, j)), my_f, my_fbr, px + unit_x_px, py)
            For i = 2 To 2 + j * 2
                brX = my_f_br_b
                If n <> m Then brX = my_f_br_g
                g.DrawString(map_str1(陣地map(i, j)), my_f, brX, px + (i * unit_x_px), py + m)
                ' Toggles m between n and 0, alternating the upright and inverted offsets.
                m = n - m
            Next i
            g.DrawString(map_str1(陣地map(i, j)), my_f, my_fbr, px + (i * unit_x_px), py + m)
            px -= unit_x_px : py += unit_y_px
        Next j
        ' last row
        m = n
        ' j equals 辺構成数 after the loop, so this prints the bottom -1 margin row.
        For i = 0 To 2 + j * 2
            g.DrawString(map_str1(陣地map(i, j)), my_f, my_fbr, px + (i * unit_x_px), py + m)
            m = n - m
        Next i
        my_f.Dispose()
    End Sub

    ''' <summary>
    ''' -1, outside the triangle, is shown as '*'.
    ''' </summary>
    Private Function map_str1(ByVal int1 As Integer) As String
        If 0 <= int1 Then
            Return int1.ToString
        Else
            Return "*"
        End If
    End Function
#End Region

End Class
