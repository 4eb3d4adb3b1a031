Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program as Game.Form_Load does, but shows Form2 modeless and presses its button, so
''' no test enters a modal loop. Private members and control events are reached by reflection.
''' </summary>
Friend Module Driver
    Friend Function Run(target As Object, name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).Invoke(target, args)
    End Function

    Friend Function Field(target As Object, name As String) As FieldInfo
        Return target.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic)
    End Function

    Friend Function ShowForm2() As Form2
        Global.TestTri.My.MyProject.Forms.Game = Nothing
        Dim f As Form2 = Global.TestTri.My.MyProject.Forms.Form2
        f.Show()
        Return f
    End Function

    ''' <summary>After the dialog has closed: Form_Load's remaining steps, timers left off.</summary>
    Friend Function AfterDialog() As Game
        Dim g As Game = Global.TestTri.My.MyProject.Forms.Game
        Run(g, "etc初期化")
        Run(g, "disp_path")
        randObj = New Random(g.ランダムSeed)
        Return g
    End Function

    Friend Function Start(rows As Integer, game As Boolean, Optional noTurn As Boolean = False) As Game
        Dim f = ShowForm2()
        f.RadioButton1.Checked = (rows = 6)
        f.RadioButton2.Checked = (rows = 8)
        f.NumericUpDown2.Value = 1
        f.CheckBox1.Checked = noTurn
        If game Then f.Button1.PerformClick() Else f.Button2.PerformClick()
        Return AfterDialog()
    End Function

    Friend Sub Mouse(g As Game, what As String, button As MouseButtons, p As Point)
        Run(g.PictureBox1, "OnMouse" & what, New MouseEventArgs(button, 1, p.X, p.Y, 0))
    End Sub

    ''' <summary>A point well inside the path.</summary>
    Friend Function Inside(path As Drawing2D.GraphicsPath) As Point
        Dim b = path.GetBounds()
        For y = CInt(b.Top) To CInt(b.Bottom)
            For x = CInt(b.Left) To CInt(b.Right)
                If path.IsVisible(x, y) AndAlso path.IsVisible(x - 4, y - 4) AndAlso path.IsVisible(x + 4, y + 4) _
                   AndAlso path.IsVisible(x - 4, y + 4) AndAlso path.IsVisible(x + 4, y - 4) Then Return New Point(x, y)
            Next
        Next
        Throw New InvalidOperationException("no inner point")
    End Function

    ''' <summary>Direction of the first edge, in degrees.</summary>
    Friend Function Angle(path As Drawing2D.GraphicsPath) As Double
        Dim p = path.PathPoints
        Return Math.Atan2(p(1).Y - p(0).Y, p(1).X - p(0).X) * 180 / Math.PI
    End Function

    ''' <summary>Angle difference folded into -180 to 180.</summary>
    Friend Function Turned(a As Double, b As Double) As Double
        Dim d = (b - a) Mod 360
        If d > 180 Then d -= 360
        If d < -180 Then d += 360
        Return d
    End Function
End Module
