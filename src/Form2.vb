''' <summary>
''' Dialog whose closing copies its controls into shared settings: the row count 辺構成数, Game's time
''' limit and random seed, and C駒mgr's no-rotation flag.
''' </summary>
Public Class Form2
    '// ゲームかテストモードかを選ぶ。閉じるボタンで閉じた場合もテストモード

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Game.場面_flg = 1   '//ゲーム開始
        Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Close()
    End Sub

    Private Sub Form2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' RadioButton2 selects 8 rows; any other state, including neither button checked, gives 6.
        If RadioButton2.Checked Then
            辺構成数 = 8
        Else
            辺構成数 = 6
        End If
        Game.制限時間 = NumericUpDown1.Value
        Game.ランダムSeed = NumericUpDown2.Value
        C駒mgr.駒の回転無し = CheckBox1.Checked
    End Sub
End Class
