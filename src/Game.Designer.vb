<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Game
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Game))
        Me.Button1 = New System.Windows.Forms.Button
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button4 = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.PictureVtaK03 = New System.Windows.Forms.PictureBox
        Me.PictureBkoA04 = New System.Windows.Forms.PictureBox
        Me.PictureBkoK03 = New System.Windows.Forms.PictureBox
        Me.PictureBkoS01 = New System.Windows.Forms.PictureBox
        Me.Pic_sail1 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.PictureVtaK03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBkoA04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBkoK03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBkoS01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_sail1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(666, 3)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(73, 21)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "定形で開始"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(352, 34)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ProgressBar1.RightToLeftLayout = True
        Me.ProgressBar1.Size = New System.Drawing.Size(279, 10)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar1.TabIndex = 2
        Me.ProgressBar1.Value = 100
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Location = New System.Drawing.Point(352, 12)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(133, 16)
        Me.CheckBox1.TabIndex = 3
        Me.CheckBox1.Text = "吸着効果を有効にする"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(666, 25)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(73, 19)
        Me.Button2.TabIndex = 4
        Me.Button2.Text = "駒生成ﾃｽﾄ"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(226, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 31)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "完成数"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(48, 23)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(133, 19)
        Me.Button4.TabIndex = 7
        Me.Button4.Text = "完成をみてもらう"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Green
        Me.Label2.Location = New System.Drawing.Point(55, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(7, 12)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(531, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(69, 12)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "残り時間(秒)"
        '
        'Timer2
        '
        Me.Timer2.Interval = 1000
        '
        'PictureVtaK03
        '
        Me.PictureVtaK03.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PictureVtaK03.Image = CType(resources.GetObject("PictureVtaK03.Image"), System.Drawing.Image)
        Me.PictureVtaK03.Location = New System.Drawing.Point(308, 474)
        Me.PictureVtaK03.Name = "PictureVtaK03"
        Me.PictureVtaK03.Size = New System.Drawing.Size(48, 48)
        Me.PictureVtaK03.TabIndex = 13
        Me.PictureVtaK03.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureVtaK03, "博士～ヒントをくださ～い")
        '
        'PictureBkoA04
        '
        Me.PictureBkoA04.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PictureBkoA04.Image = My.Resources.Resources.BkoS01
        Me.PictureBkoA04.Location = New System.Drawing.Point(28, 65)
        Me.PictureBkoA04.Name = "PictureBkoA04"
        Me.PictureBkoA04.Size = New System.Drawing.Size(48, 48)
        Me.PictureBkoA04.TabIndex = 12
        Me.PictureBkoA04.TabStop = False
        '
        'PictureBkoK03
        '
        Me.PictureBkoK03.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PictureBkoK03.Image = My.Resources.Resources.BkoK03
        Me.PictureBkoK03.Location = New System.Drawing.Point(28, 65)
        Me.PictureBkoK03.Name = "PictureBkoK03"
        Me.PictureBkoK03.Size = New System.Drawing.Size(48, 48)
        Me.PictureBkoK03.TabIndex = 11
        Me.PictureBkoK03.TabStop = False
        '
        'PictureBkoS01
        '
        Me.PictureBkoS01.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PictureBkoS01.Image = My.Resources.Resources.BkoS01
        Me.PictureBkoS01.Location = New System.Drawing.Point(111, 65)
        Me.PictureBkoS01.Name = "PictureBkoS01"
        Me.PictureBkoS01.Size = New System.Drawing.Size(48, 48)
        Me.PictureBkoS01.TabIndex = 10
        Me.PictureBkoS01.TabStop = False
        '
        'Pic_sail1
        '
        Me.Pic_sail1.Image = My.Resources.Resources.sail3
        Me.Pic_sail1.Location = New System.Drawing.Point(160, 422)
        Me.Pic_sail1.Name = "Pic_sail1"
        Me.Pic_sail1.Size = New System.Drawing.Size(75, 100)
        Me.Pic_sail1.TabIndex = 5
        Me.Pic_sail1.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Location = New System.Drawing.Point(12, 50)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(727, 478)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 50
        Me.ToolTip1.AutoPopDelay = 1500
        Me.ToolTip1.InitialDelay = 50
        Me.ToolTip1.ReshowDelay = 10
        '
        'ToolTip2
        '
        Me.ToolTip2.IsBalloon = True
        Me.ToolTip2.ToolTipTitle = "まぁ～Ｖ太ったら～"
        '
        'Game
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(749, 545)
        Me.Controls.Add(Me.PictureVtaK03)
        Me.Controls.Add(Me.PictureBkoA04)
        Me.Controls.Add(Me.PictureBkoK03)
        Me.Controls.Add(Me.PictureBkoS01)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Pic_sail1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.PictureBox1)
        Me.DoubleBuffered = True
        Me.MaximizeBox = False
        Me.Name = "Game"
        Me.Text = "水着 !カムバック!"
        CType(Me.PictureVtaK03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBkoA04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBkoK03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBkoS01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_sail1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Pic_sail1 As System.Windows.Forms.PictureBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents PictureBkoS01 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBkoK03 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBkoA04 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureVtaK03 As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip

End Class
