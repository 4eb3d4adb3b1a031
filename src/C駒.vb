''' <summary>
''' A piece is a path with a fill brush and a center point ctr. Assigning path recomputes ctr from
''' the path's points, and translation moves ctr with the path. 駒rotate turns the path about ctr.
''' 駒trans境界吸着 snaps point 0 onto the nearest grid point, and 頂点が中にない checks the piece's vertices
''' against the board's path_mizu.
''' </summary>
Public Class C駒
    '二 ベース
    Friend Property path As Drawing2D.GraphicsPath　'位置パス
        Get
            Return _path
        End Get
        Set(value As Drawing2D.GraphicsPath)
            _path = value
            ' Recomputing the center here keeps ctr matched to whatever path is assigned.
            ctr_計算()
        End Set
    End Property
    Private _path As Drawing2D.GraphicsPath　'位置パス

    Friend Property 駒の色 As Brush
        Get
            Return _brush
        End Get
        Set(value As Brush)
            _brush = value
        End Set
    End Property
    ''' <summary>
    ''' After assignment, only 駒trans updates this. Rotation about ctr leaves it unchanged.
    ''' </summary>
    Friend ctr As PointF
    Private _pen As Pen = Pens.Blue  '線の色
    Private _brush As Brush = Brushes.LemonChiffon  '中の色

    Dim transMatrix As New Drawing2D.Matrix

    '三 関数
    Private Sub ctr_計算()
        Dim i1 As Integer
        Dim p_num As Integer
        Dim sum_x As Single
        Dim sum_y As Single

        ' As with the animation copies, point 0 is skipped and points 1 to PointCount-1 are
        ' averaged.
        p_num = _path.PointCount - 1
        sum_x = 0 : sum_y = 0
        For i1 = 1 To p_num
            sum_x = sum_x + _path.PathPoints(i1).X
            sum_y = sum_y + _path.PathPoints(i1).Y
        Next
        ctr.X = sum_x / p_num
        ctr.Y = sum_y / p_num
    End Sub

    Friend Sub draw()
        Game.myGraphics.FillPath(_brush, _path)    '塗りつぶし
        Game.myGraphics.DrawPath(_pen, _path)     '図形につける色
    End Sub

    Friend Sub 駒trans(dx As Single, dy As Single)

        transMatrix.Reset()
        transMatrix.Translate(dx, dy)   　'平行移動行列(x,y)
        _path.Transform(transMatrix)

        ctr.X = ctr.X + dx
        ctr.Y = ctr.Y + dy
    End Sub
    Friend Sub 駒rotate(muki As Integer)
        transMatrix.Reset()
        ' muki counts 10-degree steps. Example: 3 turns the path 30 degrees about ctr.
        transMatrix.RotateAt(10.0 * muki, ctr) '度回転
        _path.Transform(transMatrix)
    End Sub
    Friend Sub 駒trans境界吸着()
        Dim offsetXstr_x, offsetYstr_y, dx, dy, c_x, c_y As Single
        Dim nown_y1, nowc_x As Integer

        ' Point 0 is the reference that gets snapped to the grid.
        c_x = _path.PathPoints(0).X : c_y = _path.PathPoints(0).Y

        offsetXstr_x = 辺単位幅()　　　'  x方向1単位すなわち辺単位幅
        offsetYstr_y = 辺単位高さ()    '  y方向1単位すなわち辺単位高さ

        'ドロップ位置
        nown_y1 = Int((c_y + offsetYstr_y / 2 - 190) / offsetYstr_y)
        '       y0+offsetYstr_y/2がy点、整数の場合は(辺構成数*offsetYstr_y)単位トータル

        '食い込みの場合0にする
        nowc_x = Int((c_x + 辺単位長さ / 2 - (260 - offsetXstr_x * nown_y1)) / 辺単位長さ)

        ' Each row's origin starts at x 260 and moves 辺単位幅 left per row. The column is the nearest
        ' multiple of 辺単位長さ from that origin.
        dx = nowc_x * 辺単位長さ - c_x + (260 - offsetXstr_x * nown_y1)
        ' The row is the nearest multiple of 辺単位高さ below y 190. Example: c_y at 190 plus 1.6 rows
        ' gives Int(2.1), so row 2.
        dy = nown_y1 * offsetYstr_y - c_y + 190

        駒trans(dx, dy)
    End Sub
    Friend Sub AbsMov_path(ax As Single, ay As Single)
        Dim dx, dy As Single

        ' Moves the path so that ctr lands exactly on (ax, ay).
        dx = ax - ctr.X
        dy = ay - ctr.Y

        駒trans(dx, dy) '相対移動
    End Sub
    Friend Function 頂点が中にない() As Boolean
        Dim i1 As Integer
        For i1 = 1 To _path.PointCount - 1
            ' Any single vertex outside the board makes this True. Point 0 is not checked.
            If Not Game.盤面.path_mizu.IsVisible(_path.PathPoints(i1)) Then
                Return True
            End If
        Next
        Return False
    End Function
End Class
