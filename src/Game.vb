''' <summary>
''' Runs a puzzle form where pieces are dragged and rotated on a board, and the state value 場面_flg
''' drives it. In state 1, Timer2 builds new pieces. In state 2, Timer1 plays the animation frame by
''' frame. State 3 shows the play controls and moves on to 4, where Timer2 counts down the time and
''' mouse edits are allowed; Button1 and Button2 enter test state 0. Drawing goes through disp_path
''' into the off-screen bitmap bmp1, which PictureBox1 displays. A successful check in state 4 sets
''' state 1 again, so the next Timer2 tick starts a new round.
''' </summary>
Public Class Game
    Friend 制限時間 As Integer = 300    '// 単位秒
    Dim 残り時間 As Integer
    Friend ランダムSeed As Integer = 0  '// ０指定で従来どおりのランダム度数
    ''' <summary>
    ''' Number of completed puzzles, shown in Label1.
    ''' </summary>
    Dim 完成個数 As Integer = 0
    '// 描画用。自分のもつ座標は相対指定だが、画面への実座標
    Dim bmp1 As Bitmap
    Public myGraphics As Graphics
    Friend panel_color As Color = System.Drawing.Color.AliceBlue
    Friend 盤面 As C盤面
    Friend 駒mgr As C駒mgr
    Friend アニメ As Cアニメ = New Cアニメ
    ''' <summary>
    ''' Scene state: -1 initially, 0 test mode, 1 waiting for generation, 2 animating, 3 animation
    ''' finished, 4 playing.
    ''' </summary>
    Friend 場面_flg As Integer = -1
    ''' <summary>
    ''' Index of the piece dragged with the left button, or -1 when none; 回転する駒 works the same for
    ''' the other buttons.
    ''' </summary>
    Dim 移動する駒 As Integer = -1
    Dim 回転する駒 As Integer = -1
    Dim bef_pt As Point
    ''' <summary>
    ''' Net rotation steps of the current rotate drag; MouseUp rounds it to a multiple of 6.
    ''' </summary>
    Dim 回転した向きの累計 As Integer
    ''' <summary>
    ''' Set while Button4's check runs, so Timer2 skips the time-out prompt while that check's
    ''' message box may be open.
    ''' </summary>
    Dim 判定中_flg As Boolean = False
    ''' <summary>
    ''' 0 lets ToolTip1 pop up; from 1 Timer2 advances it each tick and resets it to 0 after 9.
    ''' </summary>
    Dim tip_help_cnt As Integer = 0

    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        My.Forms.Form2.ShowDialog()

        Call etc初期化()
        Call disp_path()

        Timer1.Enabled = True

        ' randObj is assigned before Timer2 starts, and Timer2 may call the piece generation.
        If ランダムSeed = 0 Then
            randObj = New Random()
        Else
            randObj = New Random(ランダムSeed)
        End If

        Timer2.Enabled = True
    End Sub
    Private Sub etc初期化()
        BackColor = panel_color
        Pic_sail1.BackColor = panel_color
        PictureBkoS01.BackColor = panel_color
        PictureBkoK03.BackColor = panel_color
        PictureBkoA04.BackColor = panel_color
        PictureVtaK03.Visible = False
        PictureBkoS01.Visible = False
        PictureBkoK03.Visible = False
        PictureBkoA04.Visible = False
        Button4.Visible = False

        残り時間 = 制限時間
        Label3.Text = "残り時間(秒) " & 残り時間

        ' State 1 is the game mode, so the test buttons are hidden.
        If 場面_flg = 1 Then
            '//制限時間を表すための緑の長さ
            ProgressBar1.Style = ProgressBarStyle.Blocks
            Button1.Visible = False
            Button2.Visible = False
            Label2.Text = "うみに行きたいなぁ"
            PictureBkoS01.Visible = True
        Else
            Label2.Text = "今ﾃｽﾄモードです"
        End If
        '//形状の大きさに合わせて描画エリア
        If 辺構成数 > 6 Then
            Me.Height = 630
            PictureBox1.Height = 540
            Pic_sail1.Top = 480
        Else
            Me.Height = 570
        End If
        '//描画用
        bmp1 = New Bitmap(PictureBox1.Width, PictureBox1.Height)
        ' myGraphics draws into bmp1 and PictureBox1 displays it; 盤面 must exist before the
        ' disp_path call in Form_Load.
        PictureBox1.Image = bmp1
        myGraphics = Graphics.FromImage(bmp1)

        駒mgr = New C駒mgr
        盤面 = New C盤面
    End Sub
    ''' <summary>
    ''' Repaints the bitmap: board always, pieces and PictureBox1 invalidation only in states other
    ''' than -1 and 1.
    ''' </summary>
    Private Sub disp_path()

        myGraphics.Clear(panel_color)

        盤面.draw()

        If 場面_flg <> -1 Then
            If 場面_flg = 1 Then
                Exit Sub
            End If
            駒mgr.draw()

            PictureBox1.Invalidate()

        End If

    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        Dim n As Integer
        ' Pieces can be handled only in test mode (0) or while playing (4).
        If 場面_flg <> 0 And 場面_flg <> 4 Then
            Exit Sub
        End If
        n = 駒mgr.駒を探す(e.Location)
        If n >= 0 Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                移動する駒 = n
            Else
                回転する駒 = n
                回転した向きの累計 = 0
            End If
            '//再描画必要
            bef_pt = e.Location
            Call disp_path()
        End If
    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        ' bef_pt is updated after every move step, so dx and dy are deltas since the last applied
        ' step.
        Dim dx As Single = e.X - bef_pt.X
        Dim dy As Single = e.Y - bef_pt.Y
        '// 移動する駒の座標を変えて
        If 移動する駒 >= 0 Then
            Call 駒mgr.駒(移動する駒).駒trans(dx, dy)
            Call disp_path()
            bef_pt = e.Location
        End If

        '// 回転する場合も同様に、駒の座標を変えて
        If 回転する駒 >= 0 Then
            ' A rotate step needs more than 4 pixels of travel; smaller moves keep adding up
            ' because bef_pt stays put. Vertical drags give down +1, up -1, inverted left of the
            ' piece centre; horizontal drags give right -1, left +1, inverted above it. Example:
            ' dragging down on the right gives +1, dragging up on the left gives -1*-1 = +1, so
            ' circling keeps one sense.
            If Math.Abs(dx) > 4 Or Math.Abs(dy) > 4 Then
                Dim b As Integer
                If Math.Abs(dx) < Math.Abs(dy) Then
                    b = 1
                    If dy < 0 Then b = -1
                    If 駒mgr.駒(回転する駒).ctr.X > e.X Then
                        b = b * -1
                    End If
                Else
                    b = -1
                    If dx < 0 Then b = 1
                    If 駒mgr.駒(回転する駒).ctr.Y > e.Y Then
                        b = b * -1
                    End If
                End If
                Call 駒mgr.駒(回転する駒).駒rotate(b)

                Call disp_path()
                bef_pt = e.Location
                回転した向きの累計 += b

            End If
        End If
    End Sub

    Private Sub PictureBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        If 移動する駒 >= 0 Then
            If CheckBox1.Checked Then
                Call 駒mgr.駒(移動する駒).駒trans境界吸着()
                Call disp_path()
            End If
        End If
        If 回転する駒 >= 0 Then
            ' Rounds to the nearest multiple of 6. Example: total 4 gives Int(7/6)*6-4 = +2 (total
            ' 6); total 2 gives -2 (total 0); total -4 gives Int(-1/6) = -1, so -6+4 = -2 (total
            ' -6).
            If 回転した向きの累計 Mod 6 <> 0 Then
                Dim n As Integer
                n = Int((回転した向きの累計 + 3) / 6) * 6 - 回転した向きの累計
                Call 駒mgr.駒(回転する駒).駒rotate(n)
                Call disp_path()
            End If
        End If

        移動する駒 = -1
        回転する駒 = -1

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim n As Integer
        ' Frames are drawn straight onto the control, not into bmp1; when アニメmov returns False,
        ' the animation is cleaned up and state 3 follows.
        If 場面_flg = 2 Then
            Using g As Graphics = PictureBox1.CreateGraphics     '//描画先
                g.Clear(panel_color)
                If アニメ.アニメmov(g) Then
                    '// 正常にAnimが進行中
                Else
                    駒mgr.アニメの終了時()
                    アニメ.アニメのリソースを廃棄()
                    場面_flg = 3
                End If
            End Using
        End If

        ' Runs once after the animation, then switches to play state 4.
        If 場面_flg = 3 Then
            Call disp_path()
            Label2.Text = "!"
            PictureBkoK03.Visible = True
            PictureBkoA04.Visible = False
            PictureBkoS01.Visible = False
            PictureVtaK03.Visible = True
            Button4.Visible = True
            場面_flg = 4
        End If

        ' Moves the sail 4 px per tick and wraps it to 20 after 2*width+250; PictureVtaK03 mirrors
        ' it and travels the other way.
        n = Pic_sail1.Left + 4
        If n > PictureBox1.Width * 2 + 250 Then
            n = 20
        End If
        Pic_sail1.Left = n
        PictureVtaK03.Left = PictureBox1.Width * 2 - n + 120
    End Sub

    Private Sub Label3_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.DoubleClick
        ' Only works while CheckBox1 is unchecked.
        If CheckBox1.Checked = False Then
            Call 駒mgr.Label3Click()
            Call disp_path()
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        判定中_flg = True
        Call 完成判定()
        判定中_flg = False
    End Sub

    Private Function 完成判定(Optional ByVal msg_flg As Boolean = True) As Boolean

        ' Checks run only in states 0 and 4; the pieces must all be inside and must not intersect.
        If 場面_flg <> 0 And 場面_flg <> 4 Then
            Return False
        End If

        If 駒mgr.どれかの駒が中にない() Then
            If msg_flg Then MsgBox("まだまだ・だネ!")
            Return False
        End If

        If 駒mgr.駒の交差がある() Then
            If msg_flg Then MsgBox("重なってるヨ!")
            Return False
        End If

        完成個数 += 1
        Label1.Text = 完成個数

        Label2.Text = "できたネ！ありがと!"
        PictureBkoK03.Visible = False
        PictureBkoA04.Visible = False
        PictureBkoS01.Visible = True
        PictureVtaK03.Visible = False

        ' In test mode the count goes up, but the pieces are kept and the state stays 0.
        If 場面_flg = 0 Then
            Return False
        End If
        Call 駒mgr.不要なリソースを廃棄()

        Button4.Visible = False
        場面_flg = 1

        Return True
    End Function

    Private Sub ToolTip1_Popup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PopupEventArgs) Handles ToolTip1.Popup
        '// ヒント・・ここまでわざわざ ラ
        If tip_help_cnt = 0 Then
            tip_help_cnt = 1
        Else
            e.Cancel = True
        End If
    End Sub

    Private Sub 駒の自動生成を呼び出す()
        Dim t0, t1 As Integer   '// 秒,ms単位
        Dim msg1 As String
        Dim n As Integer
        ' Masking the sign bit keeps the tick values non-negative.
        t0 = Environment.TickCount And Integer.MaxValue
        msg1 = Label2.Text
        Call 駒mgr.駒を自動生成()
        Call アニメ.アニメ初期化(駒mgr)
        t1 = Environment.TickCount And Integer.MaxValue
        ' Pads generation to at least 6 seconds with a countdown. Example: 1500 ms spent gives
        ' Ceiling(4.5) = 5, shown as 5 down to 1.
        If t1 < t0 + 6000 Then
            n = Math.Ceiling((t0 + 6000 - t1) / 1000)
            Do While n >= 1
                Label2.Text = msg1 & " " & n
                msec_sleep(1000)
                n = n - 1
            Loop
        End If

        場面_flg = 2    '//自動的に進行
        Label2.Text = "と思ったら、あれれっ ?"
    End Sub
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' Disabled during the handler so a modal dialog or the countdown wait cannot re-enter it;
        ' it is re-enabled at the end.
        Timer2.Enabled = False

        If 場面_flg = 1 Then
            Call 駒の自動生成を呼び出す()
        End If

        If 場面_flg = 4 Then
            Label3.Text = "残り時間(秒) " & 残り時間.ToString()
            ' Example: limit 300 with 150 left gives 50.
            ProgressBar1.Value = (100 * 残り時間) / 制限時間
            残り時間 = 残り時間 - 1
            If 残り時間 < 0 Then
                ' Yes grants a full limit again; No frees resources and ends the program.
                If 判定中_flg = False Then
                    Dim msg As String = "時間を追加することができます"
                    msg = msg & vbCrLf & "続けてゲームをするなら、"
                    msg = msg & vbCrLf & "Yesを押してください。"
                    If MsgBox(msg, MsgBoxStyle.YesNo, "残り時間が０です") = MsgBoxResult.Yes Then
                        残り時間 = 制限時間 - 1
                    Else
                        Call リソースを廃棄()
                        Call MsgBox("お疲れさまでした。ｿﾌﾄを終了します。")
                        End
                    End If
                End If
            End If
            If 残り時間 < 0 Then
                残り時間 = 0
            End If
        End If

        ' n cycles 1,2,3,0, so the two pictures swap at 3 and swap back at 0, a short flash every
        ' four ticks.
        Static n As Integer = 0
        n += 1
        If n > 3 Then n = 0
        If (場面_flg = 4) And ((n = 0) Or (n = 3)) Then
            PictureBkoK03.Visible = Not PictureBkoK03.Visible
            PictureBkoA04.Visible = Not PictureBkoA04.Visible
        End If

        If tip_help_cnt > 0 Then
            If tip_help_cnt = 3 Then
                ' Shown on the third tick after ToolTip1 first appears, for 2000 ms.
                ToolTip2.Show("・・でも、どっかにﾋﾐﾂがあるみたいよ・・", PictureBkoK03, 2000)
            End If
            tip_help_cnt += 1
            If tip_help_cnt > 9 Then
                tip_help_cnt = 0
            End If
        End If
        Timer2.Enabled = True
    End Sub

    Private Sub Game_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Call リソースを廃棄()
    End Sub
    ''' <summary>
    ''' Shared by form closing and the time-out exit; it disposes myGraphics, so no drawing may
    ''' follow.
    ''' </summary>
    Private Sub リソースを廃棄()
        Call アニメ.アニメのリソースを廃棄()
        Call 駒mgr.不要なリソースを廃棄()
        myGraphics.Dispose()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Call 固定駒作成()
        Button4.Visible = True
        場面_flg = 0
        Call disp_path()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Button2_main gets the picture box and background colour; afterwards test state 0 allows
        ' handling the pieces.
        Call 駒mgr.Button2_main(PictureBox1, panel_color)
        場面_flg = 0
        Call disp_path()
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

    End Sub

End Class
