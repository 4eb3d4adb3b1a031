''' <summary>
''' Game-level tests that drive Game's timers, labels and scene flag 場面_flg by reflection. They
''' cover generation and fly-in, the countdown and time-out prompt, the completion check and the
''' double-click layout, each from Driver.Start with seed 1.
''' </summary>
Public Class GameTests
    Private Shared Sub Tick(t As Timer)
        Run(t, "OnTick", EventArgs.Empty)
    End Sub

    <Theory>
    <InlineData(6, True)>
    <InlineData(8, False)>
    Sub GameGeneratesFliesInAndCountsDown(rows As Integer, noTurn As Boolean)
        Dim g = Start(rows, True, noTurn)
        Dim shown As New List(Of String)
        AddHandler g.Label2.TextChanged, Sub() shown.Add(g.Label2.Text)
        ' The first Timer2 tick generates the pieces and moves to scene 2; with 6 rows there are
        ' 12 pieces, with 8 rows 16.
        Tick(g.Timer2)
        Assert.Equal(2, g.場面_flg)
        Assert.Contains("うみに行きたいなぁ 1", shown)
        Dim km = g.駒mgr
        Assert.Equal(2 * rows, km.駒数)
        Dim before = km.駒.Select(Function(k) Angle(k.path)).ToArray()

        ' The loop stops once scene 4 is reached; 1000 ticks only cap a run that never gets there.
        For i = 1 To 1000
            Tick(g.Timer1)
            If g.場面_flg = 4 Then Exit For
        Next
        Assert.Equal(4, g.場面_flg)
        Assert.Equal("!", g.Label2.Text)
        Dim turnedAny = False
        For i = 0 To km.駒数 - 1
            Dim cx, cy As Integer
            g.アニメ.アニメCtr(i, cx, cy)
            Assert.Equal(cx, km.駒(i).ctr.X, 2)
            Assert.Equal(cy, km.駒(i).ctr.Y, 2)
            Dim d = Turned(before(i), Angle(km.駒(i).path))
            ' IEEERemainder near 0 means each piece turned by a multiple of 60 degrees; for
            ' example d = -120 gives 0, while d = 50 would give -10.
            Assert.Equal(0, Math.IEEERemainder(d, 60), 2)
            If Math.Abs(d) > 1 Then turnedAny = True
        Next
        ' InlineData pairs 6 rows with no turning and 8 rows with turning, so both branches of
        ' アニメの終了時 are checked.
        Assert.Equal(Not noTurn, turnedAny)

        Tick(g.Timer2)
        Tick(g.Timer2)
        Assert.Equal("残り時間(秒) 299", g.Label3.Text)
        Assert.Equal(100, g.ProgressBar1.Value)
    End Sub

    <Fact>
    Sub TimeOutStepsAroundThePrompt()
        Dim g = Start(6, True)
        g.場面_flg = 4
        Dim left = Field(g, "残り時間")
        left.SetValue(g, 1)
        Tick(g.Timer2)
        Assert.Equal("残り時間(秒) 1", g.Label3.Text)
        Assert.Equal(0, left.GetValue(g))

        ' The prompt is skipped while a check is showing its message; the count stays at 0.
        Field(g, "判定中_flg").SetValue(g, True)
        Tick(g.Timer2)
        Assert.Equal(0, left.GetValue(g))
        Assert.Equal(0, g.ProgressBar1.Value)
        Assert.Equal(4, g.場面_flg)
    End Sub

    <Theory>
    <InlineData(6)>
    <InlineData(8)>
    Sub CheckAcceptsASolvedBoardAndNotAPieceOffIt(rows As Integer)
        Dim g = Start(rows, True)
        Dim km = g.駒mgr
        km.駒を自動生成()
        For i = rows To 2 * rows - 1
            ' Shifting the second set (rows+1) side lengths right, 238 px for 6 rows, lays it
            ' beside the first; the test expects this arrangement to pass 完成判定.
            km.駒(i).駒trans((rows + 1) * 辺単位長さ, 0)
        Next
        g.場面_flg = 4

        km.駒(rows).駒trans(0, -100)
        Assert.False(Run(g, "完成判定", False))
        Assert.Equal(4, g.場面_flg)

        km.駒(rows).駒trans(0, 100)
        Assert.True(Run(g, "完成判定", False))
        Assert.Equal("1", g.Label1.Text)
        Assert.Equal(1, g.場面_flg)
    End Sub

    <Fact>
    Sub DoubleClickOnTimeLaysPiecesOutInPairsOnlyWithoutSnap()
        Dim g = Start(6, True)
        Dim km = g.駒mgr
        km.駒を自動生成()
        g.場面_flg = 4
        Dim ctr0 = km.駒(0).ctr
        Run(g.Label3, "OnDoubleClick", EventArgs.Empty)
        Assert.Equal(ctr0, km.駒(0).ctr)

        g.CheckBox1.Checked = False
        Run(g.Label3, "OnDoubleClick", EventArgs.Empty)
        For i = 0 To 5
            Assert.Equal(100, km.駒(i).ctr.X, 2)
            Assert.Equal(400, km.駒(i + 6).ctr.X, 2)
            Assert.Equal(km.駒(i).ctr.Y, km.駒(i + 6).ctr.Y, 2)
        Next
        ' Each row is used exactly once, because the shuffled array is a permutation of 0 to 5.
        Assert.Equal({50, 100, 150, 200, 250, 300}, km.駒.Take(6).Select(Function(k) CInt(k.ctr.Y)).OrderBy(Function(y) y))
    End Sub
End Class
