''' <summary>
''' Piece-level tests on a test-mode board, where Game's Button1 lays out six pieces. They check
''' drawing, left-drag moving with and without snap, other-button turning, and the 8-row 陣地
''' generation steps driven by reflection.
''' </summary>
Public Class PieceTests
    Private Shared Function FixedStart() As Game
        Dim g = Start(6, False)
        Run(g.Button1, "OnClick", EventArgs.Empty)
        Return g
    End Function

    <Fact>
    Sub FixedStartDrawsSixPiecesOnTheBoard()
        Dim g = FixedStart()
        Dim km = g.駒mgr
        Assert.Equal(0, g.場面_flg)
        Assert.Equal(6, km.駒数)
        Assert.False(km.どれかの駒が中にない())
        Dim bmp = CType(g.PictureBox1.Image, Bitmap)
        For i = 0 To 5
            ' Inside keeps 4 px clear of the outline diagonally, so the sampled pixel lies in the
            ' fill.
            Dim p = Inside(km.駒(i).path)
            Assert.Equal(Color.LemonChiffon.ToArgb(), bmp.GetPixel(p.X, p.Y).ToArgb())
        Next
    End Sub

    <Fact>
    Sub LeftDragRaisesThePieceAndSnapsOnlyWhenChecked()
        Dim g = FixedStart()
        Dim k = g.駒mgr.駒(0)
        Dim p = Inside(k.path)
        Dim p0 = k.path.PathPoints(0)
        Dim dropped = New Point(p.X + 40, p.Y + 5)
        Mouse(g, "Down", MouseButtons.Left, p)
        Mouse(g, "Move", MouseButtons.Left, dropped)
        Mouse(g, "Up", MouseButtons.Left, dropped)
        ' 40 px right is nearest one side; 5 px down is nearest the same row.
        Assert.Equal(p0.X + 辺単位長さ, k.path.PathPoints(0).X, 2)
        Assert.Equal(p0.Y, k.path.PathPoints(0).Y, 2)
        ' Piece 0 now lies over another piece and is found first, being on top.
        Assert.Equal(0, g.駒mgr.駒を探す(New Point(p.X + 辺単位長さ, p.Y)))

        g.CheckBox1.Checked = False
        Mouse(g, "Down", MouseButtons.Left, dropped)
        Mouse(g, "Move", MouseButtons.Left, p)
        Mouse(g, "Up", MouseButtons.Left, p)
        ' With snap off the drag back applies the raw (-40, -5), so the first point ends 34 - 40 =
        ' 6 px left of where it began and 5 px up.
        Assert.Equal(p0.X + 辺単位長さ - 40, k.path.PathPoints(0).X, 2)
        Assert.Equal(p0.Y - 5, k.path.PathPoints(0).Y, 2)
    End Sub

    <Fact>
    Sub OtherButtonDragTurnsTenDegreesAStepAndSnapsToSixty()
        Dim g = FixedStart()
        Dim k = g.駒mgr.駒(2)
        Dim a0 = Angle(k.path)
        Dim ctr = k.ctr
        Dim p = Inside(k.path)
        Mouse(g, "Down", MouseButtons.Right, p)
        ' Each 5 px move turns 10 degrees; Abs is used because the test does not fix the turning
        ' direction.
        For i = 1 To 4
            Mouse(g, "Move", MouseButtons.Right, New Point(p.X, p.Y + 5 * i))
        Next
        Dim mid = Turned(a0, Angle(k.path))
        Assert.Equal(40, Math.Abs(mid), 2)
        Mouse(g, "Up", MouseButtons.Right, New Point(p.X, p.Y + 20))
        ' 40 is nearer 60 than 0, so release snaps to 60 in the same direction.
        Assert.Equal(60 * Math.Sign(mid), Turned(a0, Angle(k.path)), 2)
        Assert.Equal(ctr, k.ctr)
    End Sub

    <Fact>
    Sub GenerationTestStepsFillTheGridThenCutRowsPieces()
        Dim g = Start(8, False)
        Dim km = g.駒mgr
        Dim map = Field(km, "陣地map")
        ' cells reads the 64 in-triangle cells, skipping the -1 border.
        Dim cells = Function() From j In Enumerable.Range(0, 8) From i In Enumerable.Range(2, 2 * j + 1) Select CInt(map.GetValue(km)(i, j))
        Dim shown = Sub()
                        g.myGraphics.Clear(g.panel_color)
                        Run(km, "But2_dispF", g.myGraphics)
                        Run(km, "But2_dispL", g.myGraphics)
                    End Sub

        km.陣地初期化()
        shown()
        Assert.True(cells().All(Function(c) c = 0))
        ' With "186", piece 1 takes (2,0) and (3,1), piece 2 takes (2,7) and (3,7), and piece 3
        ' runs left along row 7 from x 16 to 12.
        Run(km, "陣地step1", "186")
        shown()
        Assert.Equal({1, 2, 3}, cells().Where(Function(c) c > 0).Distinct().OrderBy(Function(c) c))
        Run(km, "陣地step2", "661")
        shown()
        Assert.Equal(8, cells().Max())
        Assert.True(Run(km, "陣地を広げる計算", 10000) > 0)
        shown()
        Assert.DoesNotContain(0, cells())

        ' The pieces' outlines cover the left triangle: 64 grid triangles.
        Dim area = 0.0
        For n = 1 To 8
            Dim pts = CType(Run(km, "陣地から駒のpathを生成", n), Drawing2D.GraphicsPath).PathPoints
            Dim twice = 0.0
            For i = 0 To pts.Length - 2
                ' Shoelace sum; the outline ends on its first point, so the closing edge is
                ' included.
                twice += pts(i).X * pts(i + 1).Y - pts(i + 1).X * pts(i).Y
            Next
            area += Math.Abs(twice) / 2
        Next
        ' Each grid triangle is 34 x 29.44 / 2, about 500.6 px², so the total is about 32,036.
        Assert.Equal(64 * 辺単位長さ * 辺単位高さ() / 2, area, 0)
    End Sub
End Class
