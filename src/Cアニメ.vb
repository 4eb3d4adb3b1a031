' Animates copies of the pieces from random start points along a two-leg path to goal slots,
' turning each copy 10 degrees per step. Call アニメ初期化 first: it sets each copy's goal, start, legs
' and shape and advances it by its random head start. After that, each call to アニメmov moves every
' unfinished copy one step and draws all of them. It returns False once no copy moves. アニメCtr
' reads a goal, and アニメのリソースを廃棄 disposes the cloned paths. All of these methods share one
' transMatrix, which is reset before every use.
Imports System.Drawing.Drawing2D

Class Cアニメ
    Private Structure sMove
        Public dx As Single
        Public dy As Single
        Public count As Integer
    End Structure
    Private Structure sアニメ
        Public mov_str() As sMove '移動方向/速度
        Public cur_cnt As Integer '現在の移動回数
        Public path As GraphicsPath　'位置パス
        Public pathCtr As PointF　'位置の中央
        Public path_ini As PointF '初期位置
        Public path_last As PointF 'ゴール位置
        Public brColor As Brush
    End Structure
    ''' <summary>
    ''' Holds 17 entries. Only indices below アニメ駒数 are used, so a piece count above 17 overflows the
    ''' array.
    ''' </summary>
    Private アニメ(16) As sアニメ
    Private transMatrix As New Matrix
    Private アニメ駒数 As Integer = 0

    '　生成
    Friend Function アニメ初期化(km As C駒mgr) As Boolean
        Dim i1 As Integer
        Dim dx As Single
        Dim dy As Single
        Dim 駒数 As Integer = km.駒数

        アニメ駒数 = 駒数
        'ゴール位置
        gene_last(駒数)
        '開始位置とそれまでの経路計算
        For i1 = 0 To 駒数 - 1
            With アニメ(i1)
                'スタート場所
                .path_ini = gene_ini()

                '多段階移動データ生成
                .mov_str = gene_mov(.path_ini, .path_last)
                ' A head start of 0 to 4 steps, so the copies do not all move in lockstep.
                .cur_cnt = randObj.Next(0, 5) 'ランダム性

                '経路
                .path = km.駒(i1).path.Clone
                ' The center is taken before any move, so the offsets below are relative to where
                ' the clone was cut from.
                .pathCtr = ctr_計算(.path)
                .brColor = km.駒(i1).駒の色
            End With
        Next
        '経路を生成してスタートマスの中心にする
        For i1 = 0 To 駒数 - 1
            With アニメ(i1)
                ' Example: start (300,400), center (100,100), first-leg step (0,-16.7), cur_cnt 2
                ' gives dx 200 and dy about 266.7.
                dx = (.path_ini.X - .pathCtr.X) + .mov_str(0).dx * .cur_cnt
                dy = (.path_ini.Y - .pathCtr.Y) + .mov_str(0).dy * .cur_cnt

                transMatrix.Reset()
                transMatrix.Translate(dx, dy)   　'平行移動行列(x,y)
                .path.Transform(transMatrix)

                .pathCtr.X = .pathCtr.X + dx
                .pathCtr.Y = .pathCtr.Y + dy

                transMatrix.Reset()
                ' This matches the 10 degrees that アニメmov adds on each step, so the turn stays in
                ' step with cur_cnt.
                transMatrix.RotateAt(10.0 * .cur_cnt, .pathCtr) '度から10回転
                .path.Transform(transMatrix)
            End With
        Next
        Return 0
    End Function
    ''' <summary>
    ''' Returns two legs: start to a random midpoint at y 250, then midpoint to goal. Each leg has
    ''' steps of about 16 px. Starts sit at y 400 and goals at y 60 or 140, so each leg is at least
    ''' 110 px long and gets at least 7 steps.
    ''' </summary>
    Private Function gene_mov(iniP As PointF, lastP As PointF) As sMove()
        Dim h As Single = 16.0F
        Dim kCnt As Integer
        Dim dx As Single
        Dim dy As Single
        Dim len As Single
        Dim ini_x As Integer = iniP.X
        Dim ini_y As Integer = iniP.Y
        Dim 路程(1) As sMove
        Dim ctr_x3 As Integer = randObj.Next(70, 600)

        Dim ctr_y As Integer = 250

        len = leng1(ini_x, ini_y, ctr_x3, ctr_y)
        ' Converting to Integer rounds. Example: a 150 px leg gives 9.375, so 9 steps of about
        ' 16.7 px.
        kCnt = len / h

        路程(0).dx = (ctr_x3 - ini_x) / kCnt
        路程(0).dy = (ctr_y - ini_y) / kCnt
        路程(0).count = kCnt

        ini_x = lastP.X
        ini_y = lastP.Y
        len = leng1(ctr_x3, ctr_y, ini_x, ini_y)
        kCnt = len / h

        路程(1).dx = (ini_x - ctr_x3) / kCnt
        路程(1).dy = (ini_y - ctr_y) / kCnt
        路程(1).count = kCnt

        Return 路程
    End Function
    Private Function leng1(x1, y1, x2, y2) As Single
        Return Math.Sqrt((x2 - x1) ^ 2 + (y2 - y1) ^ 2)
    End Function
    Private Function gene_ini() As PointF
        Dim ini_x = randObj.Next(70, 600)
        Dim ini_y = 400
        ' The Point is widened to PointF, so start coordinates are whole numbers.
        Return New Point(ini_x, ini_y)
    End Function
    Private Function gene_last(num As Integer)
        Dim dist As Integer
        Dim ary(num - 1) As Integer
        Dim i As Integer, x As Object
        Dim r1 As Integer = 560
        Dim y_a As Object = 60
        Dim y_b As Object = 140

        shuffle_arr(ary)
        ' Example: num 8 gives dist 80, so the goal columns are x = 120, 280, 440, 600.
        dist = r1 / (num - 1) '発生箇所がダブらない間隔
        For i = 0 To num - 2 Step 2
            ' Each x is shared by two shuffled entries, one in the row at y 60 and one at y 140.
            ' An odd num leaves the last entry without a goal.
            x = dist * i + 120
            アニメ(ary(i)).path_last = New Point(x, y_a)
            アニメ(ary(i + 1)).path_last = New Point(x, y_b)
        Next
        Return 0
    End Function
    Private Function ctr_計算(path1 As GraphicsPath) As PointF
        Dim i1 As Integer
        Dim p_num As Integer
        Dim sum_x As Single
        Dim sum_y As Single

        ' Point 0 is left out of the average, which runs over points 1 to PointCount-1.
        p_num = path1.PointCount - 1
        sum_x = 0 : sum_y = 0
        For i1 = 1 To p_num
            sum_x = sum_x + path1.PathPoints(i1).X
            sum_y = sum_y + path1.PathPoints(i1).Y
        Next
        ctr_計算.X = sum_x / p_num
        ctr_計算.Y = sum_y / p_num
    End Function

    '　使用
    Friend Function アニメmov(g As Graphics) As Boolean
        Dim i1
        Dim dx As Single, dy As Single
        Dim b_return As Boolean = False

        ' Every copy is drawn on each call, including copies that have finished moving.
        For i1 = 0 To アニメ駒数 - 1
            ' A step is applied only while the copy still has steps left on some leg.
            If 次のmov_str(アニメ(i1), dx, dy) Then
                transMatrix.Reset()
                transMatrix.Translate(dx, dy)   　'平行移動行列(x,y)
                アニメ(i1).path.Transform(transMatrix)

                アニメ(i1).pathCtr.X = アニメ(i1).pathCtr.X + dx
                アニメ(i1).pathCtr.Y = アニメ(i1).pathCtr.Y + dy

                transMatrix.Reset()
                transMatrix.RotateAt(10, アニメ(i1).pathCtr)　'10度回転回転
                アニメ(i1).path.Transform(transMatrix)
                アニメ(i1).cur_cnt = アニメ(i1).cur_cnt + 1
                ' True while at least one copy moved, so the caller can stop its frame loop once
                ' this returns False.
                b_return = True
            End If
            g.FillPath(アニメ(i1).brColor, アニメ(i1).path)
        Next
        Return b_return
    End Function
    ''' <summary>
    ''' Finds the leg that holds step cur_cnt+1 by adding up the leg counts. Example: counts 9 and
    ''' 12 with cur_cnt 9 give step 10, which lies past 9 and within 21, so leg 1 is used. With
    ''' cur_cnt 21 the result is False.
    ''' </summary>
    Private Function 次のmov_str(sAnim As sアニメ, ByRef dx As Single, ByRef dy As Single) As Object
        Dim tempV As Integer
        Dim n_loop As Integer
        Dim b_true As Boolean = False
        Dim m_ix As Integer

        tempV = sAnim.cur_cnt + 1
        m_ix = 0 : n_loop = sAnim.mov_str(m_ix).count
        Do
            If tempV <= n_loop Then
                b_true = True
                Exit Do
            End If
            ' At the last leg with the step still beyond the total, the loop stops without a move.
            If m_ix >= UBound(sAnim.mov_str) Then
                Exit Do
            End If
            m_ix = m_ix + 1
            n_loop = n_loop + sAnim.mov_str(m_ix).count
        Loop
        If Not b_true Then
            Return b_true
        End If

        dx = sAnim.mov_str(m_ix).dx
        dy = sAnim.mov_str(m_ix).dy
        Return b_true
    End Function

    '　参照
    Friend Sub アニメCtr(i As Integer, ByRef cx As Integer, ByRef cy As Integer)
        ' Gives the goal point, not the copy's current center.
        cx = アニメ(i).path_last.X
        cy = アニメ(i).path_last.Y
    End Sub

    Friend Sub アニメのリソースを廃棄()
        Dim i1

        ' Resetting the count afterwards keeps アニメmov from touching the disposed paths.
        For i1 = 0 To アニメ駒数 - 1
            アニメ(i1).path.Dispose()
        Next
        アニメ駒数 = 0
    End Sub
End Class
