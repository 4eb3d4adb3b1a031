Imports System.Drawing.Drawing2D

Public Class C盤面
    '二 ベース
    Friend path_mizu As GraphicsPath
    Private pen_mizu As Pen
    Private bru_mizu As Brush

    Public Sub New()
        gene_mizu()   '生成初期化
    End Sub

    '三 関数
    Friend Sub draw()
        Game.myGraphics.FillPath(bru_mizu, path_mizu)    '塗りつぶし
        Game.myGraphics.DrawPath(pen_mizu, path_mizu)     '図形につける色
    End Sub

    '四 functions
    Private Sub gene_mizu()
        Dim mizu_Ucol As Single = 260
        Dim mizu_Urow As Single = 188
        Dim mizu_wid As Single = 辺単位幅() * 辺構成数
        Dim mizu_hig As Single = 辺単位高さ() * 辺構成数
        Dim 水位置() As PointF

        ' Six vertices, 2 px above the grid; points 4 and 5 are pushed 3 px further out. The slack
        ' keeps grid points on the inner sides inside under libgdiplus, which rounds IsVisible
        ' about half a pixel off.
        ReDim 水位置(5)
        水位置(0).X = mizu_Ucol : 水位置(0).Y = mizu_Urow
        水位置(1).X = mizu_Ucol + mizu_wid : 水位置(1).Y = mizu_Urow + mizu_hig
        水位置(2).X = mizu_Ucol + mizu_wid + 辺単位長さ : 水位置(2).Y = mizu_Urow + mizu_hig
        水位置(3).X = mizu_Ucol + mizu_wid * 2 + 辺単位長さ : 水位置(3).Y = mizu_Urow
        水位置(4).X = mizu_Ucol + mizu_wid * 3 + 辺単位長さ + 3 : 水位置(4).Y = mizu_Urow + mizu_hig + 3
        水位置(5).X = mizu_Ucol - mizu_wid - 3 : 水位置(5).Y = mizu_Urow + mizu_hig + 3
        ' A single closed figure; C駒.頂点が中にない tests piece points against it.
        path_mizu = New GraphicsPath
        path_mizu.AddLines(水位置)
        path_mizu.CloseFigure()

        pen_mizu = New Pen(Color.MediumTurquoise, 3)
        ' Brushes.Aquamarine is a shared system brush and must not be disposed.
        bru_mizu = Brushes.Aquamarine
    End Sub
End Class
