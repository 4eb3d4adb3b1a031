''' <summary>
''' Tests fill in the start dialog's controls, press one of its buttons or close it, and then check
''' the game form that follows; the game choice must carry the time limit, seed and checkbox into
''' the game, while the test button and closing the window both give scene flag -1.
''' </summary>
Public Class StartTests
    <Fact>
    Sub GameChoiceStartsAGameWithTheDialogsSettings()
        Dim f = ShowForm2()
        f.RadioButton2.Checked = True
        f.NumericUpDown1.Value = 120
        f.NumericUpDown2.Value = 7
        f.CheckBox1.Checked = True
        f.Button1.PerformClick()
        Assert.True(f.IsDisposed)
        Assert.Equal(8, 辺構成数)
        Assert.True(C駒mgr.駒の回転無し)
        Dim g = AfterDialog()
        Assert.Equal(1, g.場面_flg)
        Assert.Equal(7, g.ランダムSeed)
        ' The label joins a fixed prefix with the 120 seconds set in NumericUpDown1.
        Assert.Equal("残り時間(秒) 120", g.Label3.Text)
        Assert.Equal("うみに行きたいなぁ", g.Label2.Text)
        Assert.Equal(540, g.PictureBox1.Height)
        Assert.Equal(16, g.駒mgr.駒数)
    End Sub

    <Fact>
    Sub TestChoiceAndCloseBoxBothGiveTestMode()
        Dim f = ShowForm2()
        f.Button2.PerformClick()
        Dim g = AfterDialog()
        Assert.Equal(-1, g.場面_flg)
        Assert.Equal(6, 辺構成数)
        Assert.Equal("今ﾃｽﾄモードです", g.Label2.Text)

        ' Closing the dialog instead of clicking must still give test mode.
        f = ShowForm2()
        f.Close()
        g = AfterDialog()
        Assert.Equal(-1, g.場面_flg)
        ' Closing the window before any piece is made.
        Run(g, "OnFormClosing", New FormClosingEventArgs(CloseReason.UserClosing, False))
    End Sub
End Class
