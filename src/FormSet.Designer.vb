<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSet
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioZjms = New System.Windows.Forms.RadioButton()
        Me.RadioXwbms = New System.Windows.Forms.RadioButton()
        Me.RadioDmtms = New System.Windows.Forms.RadioButton()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.RadioWcz = New System.Windows.Forms.RadioButton()
        Me.RadioYwcz = New System.Windows.Forms.RadioButton()
        Me.RadioZwcz = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RadioBdtp = New System.Windows.Forms.RadioButton()
        Me.RadioBztp = New System.Windows.Forms.RadioButton()
        Me.RadioSctp = New System.Windows.Forms.RadioButton()
        Me.RadioZpml = New System.Windows.Forms.RadioButton()
        Me.CheckZdbc = New System.Windows.Forms.CheckBox()
        Me.CheckZdlz = New System.Windows.Forms.CheckBox()
        Me.CheckZdsy = New System.Windows.Forms.CheckBox()
        Me.ButWzys = New System.Windows.Forms.Button()
        Me.ButClose = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.CheckSdpy = New System.Windows.Forms.CheckBox()
        Me.CheckZdwlt = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.RadioQbcj = New System.Windows.Forms.RadioButton()
        Me.RadioYbcj = New System.Windows.Forms.RadioButton()
        Me.RadioJbcj = New System.Windows.Forms.RadioButton()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.RadioYy = New System.Windows.Forms.RadioButton()
        Me.RadioJzcz = New System.Windows.Forms.RadioButton()
        Me.RadioDccz = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(160, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.RadioZjms)
        Me.GroupBox1.Controls.Add(Me.RadioXwbms)
        Me.GroupBox1.Controls.Add(Me.RadioDmtms)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(93, 93)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "显示模式"
        '
        'RadioZjms
        '
        Me.RadioZjms.AutoSize = True
        Me.RadioZjms.Location = New System.Drawing.Point(10, 65)
        Me.RadioZjms.Name = "RadioZjms"
        Me.RadioZjms.Size = New System.Drawing.Size(59, 16)
        Me.RadioZjms.TabIndex = 2
        Me.RadioZjms.TabStop = True
        Me.RadioZjms.Text = "最简式"
        Me.RadioZjms.UseVisualStyleBackColor = True
        '
        'RadioXwbms
        '
        Me.RadioXwbms.AutoSize = True
        Me.RadioXwbms.Location = New System.Drawing.Point(10, 43)
        Me.RadioXwbms.Name = "RadioXwbms"
        Me.RadioXwbms.Size = New System.Drawing.Size(59, 16)
        Me.RadioXwbms.TabIndex = 1
        Me.RadioXwbms.TabStop = True
        Me.RadioXwbms.Text = "迷你式"
        Me.RadioXwbms.UseVisualStyleBackColor = True
        '
        'RadioDmtms
        '
        Me.RadioDmtms.AutoSize = True
        Me.RadioDmtms.ForeColor = System.Drawing.Color.Black
        Me.RadioDmtms.Location = New System.Drawing.Point(10, 21)
        Me.RadioDmtms.Name = "RadioDmtms"
        Me.RadioDmtms.Size = New System.Drawing.Size(59, 16)
        Me.RadioDmtms.TabIndex = 0
        Me.RadioDmtms.TabStop = True
        Me.RadioDmtms.Text = "多媒体"
        Me.RadioDmtms.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.RadioWcz)
        Me.GroupBox5.Controls.Add(Me.RadioYwcz)
        Me.GroupBox5.Controls.Add(Me.RadioZwcz)
        Me.GroupBox5.Location = New System.Drawing.Point(12, 108)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(92, 94)
        Me.GroupBox5.TabIndex = 3
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "词展模式"
        '
        'RadioWcz
        '
        Me.RadioWcz.AutoSize = True
        Me.RadioWcz.Location = New System.Drawing.Point(10, 66)
        Me.RadioWcz.Name = "RadioWcz"
        Me.RadioWcz.Size = New System.Drawing.Size(59, 16)
        Me.RadioWcz.TabIndex = 2
        Me.RadioWcz.TabStop = True
        Me.RadioWcz.Text = "无词展"
        Me.RadioWcz.UseVisualStyleBackColor = True
        '
        'RadioYwcz
        '
        Me.RadioYwcz.AutoSize = True
        Me.RadioYwcz.Location = New System.Drawing.Point(10, 44)
        Me.RadioYwcz.Name = "RadioYwcz"
        Me.RadioYwcz.Size = New System.Drawing.Size(71, 16)
        Me.RadioYwcz.TabIndex = 1
        Me.RadioYwcz.TabStop = True
        Me.RadioYwcz.Text = "英文词展"
        Me.RadioYwcz.UseVisualStyleBackColor = True
        '
        'RadioZwcz
        '
        Me.RadioZwcz.AutoSize = True
        Me.RadioZwcz.ForeColor = System.Drawing.Color.Black
        Me.RadioZwcz.Location = New System.Drawing.Point(10, 22)
        Me.RadioZwcz.Name = "RadioZwcz"
        Me.RadioZwcz.Size = New System.Drawing.Size(71, 16)
        Me.RadioZwcz.TabIndex = 0
        Me.RadioZwcz.TabStop = True
        Me.RadioZwcz.Text = "中文词展"
        Me.RadioZwcz.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadioBdtp)
        Me.GroupBox2.Controls.Add(Me.RadioBztp)
        Me.GroupBox2.Controls.Add(Me.RadioSctp)
        Me.GroupBox2.Controls.Add(Me.RadioZpml)
        Me.GroupBox2.Location = New System.Drawing.Point(11, 212)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(186, 110)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "背景图来源"
        '
        'RadioBdtp
        '
        Me.RadioBdtp.AutoSize = True
        Me.RadioBdtp.ForeColor = System.Drawing.Color.Black
        Me.RadioBdtp.Location = New System.Drawing.Point(22, 86)
        Me.RadioBdtp.Name = "RadioBdtp"
        Me.RadioBdtp.Size = New System.Drawing.Size(119, 16)
        Me.RadioBdtp.TabIndex = 4
        Me.RadioBdtp.TabStop = True
        Me.RadioBdtp.Text = "取自百度搜索图片"
        Me.RadioBdtp.UseVisualStyleBackColor = True
        '
        'RadioBztp
        '
        Me.RadioBztp.AutoSize = True
        Me.RadioBztp.Location = New System.Drawing.Point(22, 42)
        Me.RadioBztp.Name = "RadioBztp"
        Me.RadioBztp.Size = New System.Drawing.Size(95, 16)
        Me.RadioBztp.TabIndex = 3
        Me.RadioBztp.TabStop = True
        Me.RadioBztp.Text = "取自本站图片"
        Me.RadioBztp.UseVisualStyleBackColor = True
        '
        'RadioSctp
        '
        Me.RadioSctp.AutoSize = True
        Me.RadioSctp.Location = New System.Drawing.Point(22, 64)
        Me.RadioSctp.Name = "RadioSctp"
        Me.RadioSctp.Size = New System.Drawing.Size(119, 16)
        Me.RadioSctp.TabIndex = 2
        Me.RadioSctp.TabStop = True
        Me.RadioSctp.Text = "取自本软件收藏图"
        Me.RadioSctp.UseVisualStyleBackColor = True
        '
        'RadioZpml
        '
        Me.RadioZpml.AutoSize = True
        Me.RadioZpml.Location = New System.Drawing.Point(22, 22)
        Me.RadioZpml.Name = "RadioZpml"
        Me.RadioZpml.Size = New System.Drawing.Size(119, 16)
        Me.RadioZpml.TabIndex = 0
        Me.RadioZpml.TabStop = True
        Me.RadioZpml.Text = "取照片或图片目录"
        Me.RadioZpml.UseVisualStyleBackColor = True
        '
        'CheckZdbc
        '
        Me.CheckZdbc.AutoSize = True
        Me.CheckZdbc.Location = New System.Drawing.Point(23, 24)
        Me.CheckZdbc.Name = "CheckZdbc"
        Me.CheckZdbc.Size = New System.Drawing.Size(144, 16)
        Me.CheckZdbc.TabIndex = 2
        Me.CheckZdbc.Text = "是否自动保存配置文件"
        Me.CheckZdbc.UseVisualStyleBackColor = True
        '
        'CheckZdlz
        '
        Me.CheckZdlz.AutoSize = True
        Me.CheckZdlz.Location = New System.Drawing.Point(23, 45)
        Me.CheckZdlz.Name = "CheckZdlz"
        Me.CheckZdlz.Size = New System.Drawing.Size(144, 16)
        Me.CheckZdlz.TabIndex = 3
        Me.CheckZdlz.Text = "是否自动配置粒子效果"
        Me.CheckZdlz.UseVisualStyleBackColor = True
        '
        'CheckZdsy
        '
        Me.CheckZdsy.AutoSize = True
        Me.CheckZdsy.Location = New System.Drawing.Point(23, 66)
        Me.CheckZdsy.Name = "CheckZdsy"
        Me.CheckZdsy.Size = New System.Drawing.Size(120, 16)
        Me.CheckZdsy.TabIndex = 4
        Me.CheckZdsy.Text = "是否自动播放声音"
        Me.CheckZdsy.UseVisualStyleBackColor = True
        '
        'ButWzys
        '
        Me.ButWzys.BackColor = System.Drawing.SystemColors.Control
        Me.ButWzys.Location = New System.Drawing.Point(12, 471)
        Me.ButWzys.Name = "ButWzys"
        Me.ButWzys.Size = New System.Drawing.Size(116, 25)
        Me.ButWzys.TabIndex = 5
        Me.ButWzys.Text = "桌面文字颜色"
        Me.ButWzys.UseVisualStyleBackColor = False
        '
        'ButClose
        '
        Me.ButClose.BackColor = System.Drawing.SystemColors.Control
        Me.ButClose.Location = New System.Drawing.Point(142, 471)
        Me.ButClose.Name = "ButClose"
        Me.ButClose.Size = New System.Drawing.Size(55, 25)
        Me.ButClose.TabIndex = 6
        Me.ButClose.Text = "关闭"
        Me.ButClose.UseVisualStyleBackColor = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CheckSdpy)
        Me.GroupBox3.Controls.Add(Me.CheckZdwlt)
        Me.GroupBox3.Controls.Add(Me.CheckZdsy)
        Me.GroupBox3.Controls.Add(Me.CheckZdlz)
        Me.GroupBox3.Controls.Add(Me.CheckZdbc)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 331)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(185, 135)
        Me.GroupBox3.TabIndex = 7
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "自动模式"
        '
        'CheckSdpy
        '
        Me.CheckSdpy.AutoSize = True
        Me.CheckSdpy.ForeColor = System.Drawing.Color.Black
        Me.CheckSdpy.Location = New System.Drawing.Point(23, 108)
        Me.CheckSdpy.Name = "CheckSdpy"
        Me.CheckSdpy.Size = New System.Drawing.Size(96, 16)
        Me.CheckSdpy.TabIndex = 7
        Me.CheckSdpy.Text = "是否声道飘移"
        Me.CheckSdpy.UseVisualStyleBackColor = True
        '
        'CheckZdwlt
        '
        Me.CheckZdwlt.AutoSize = True
        Me.CheckZdwlt.ForeColor = System.Drawing.Color.Black
        Me.CheckZdwlt.Location = New System.Drawing.Point(23, 87)
        Me.CheckZdwlt.Name = "CheckZdwlt"
        Me.CheckZdwlt.Size = New System.Drawing.Size(144, 16)
        Me.CheckZdwlt.TabIndex = 5
        Me.CheckZdwlt.Text = "是否自动搜索网络图片"
        Me.CheckZdwlt.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.RadioQbcj)
        Me.GroupBox4.Controls.Add(Me.RadioYbcj)
        Me.GroupBox4.Controls.Add(Me.RadioJbcj)
        Me.GroupBox4.Location = New System.Drawing.Point(113, 7)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(84, 94)
        Me.GroupBox4.TabIndex = 9
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "词库范围"
        '
        'RadioQbcj
        '
        Me.RadioQbcj.AutoSize = True
        Me.RadioQbcj.Location = New System.Drawing.Point(10, 65)
        Me.RadioQbcj.Name = "RadioQbcj"
        Me.RadioQbcj.Size = New System.Drawing.Size(71, 16)
        Me.RadioQbcj.TabIndex = 2
        Me.RadioQbcj.TabStop = True
        Me.RadioQbcj.Text = "全部词句"
        Me.RadioQbcj.UseVisualStyleBackColor = True
        '
        'RadioYbcj
        '
        Me.RadioYbcj.AutoSize = True
        Me.RadioYbcj.Location = New System.Drawing.Point(10, 43)
        Me.RadioYbcj.Name = "RadioYbcj"
        Me.RadioYbcj.Size = New System.Drawing.Size(71, 16)
        Me.RadioYbcj.TabIndex = 1
        Me.RadioYbcj.TabStop = True
        Me.RadioYbcj.Text = "一般词句"
        Me.RadioYbcj.UseVisualStyleBackColor = True
        '
        'RadioJbcj
        '
        Me.RadioJbcj.AutoSize = True
        Me.RadioJbcj.ForeColor = System.Drawing.Color.Black
        Me.RadioJbcj.Location = New System.Drawing.Point(10, 21)
        Me.RadioJbcj.Name = "RadioJbcj"
        Me.RadioJbcj.Size = New System.Drawing.Size(71, 16)
        Me.RadioJbcj.TabIndex = 0
        Me.RadioJbcj.TabStop = True
        Me.RadioJbcj.Text = "基本词句"
        Me.RadioJbcj.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.RadioYy)
        Me.GroupBox6.Controls.Add(Me.RadioJzcz)
        Me.GroupBox6.Controls.Add(Me.RadioDccz)
        Me.GroupBox6.Location = New System.Drawing.Point(113, 108)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(81, 94)
        Me.GroupBox6.TabIndex = 10
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "词展内容"
        '
        'RadioYy
        '
        Me.RadioYy.AutoSize = True
        Me.RadioYy.Location = New System.Drawing.Point(10, 66)
        Me.RadioYy.Name = "RadioYy"
        Me.RadioYy.Size = New System.Drawing.Size(47, 16)
        Me.RadioYy.TabIndex = 2
        Me.RadioYy.TabStop = True
        Me.RadioYy.Text = "应用"
        Me.RadioYy.UseVisualStyleBackColor = True
        '
        'RadioJzcz
        '
        Me.RadioJzcz.AutoSize = True
        Me.RadioJzcz.Location = New System.Drawing.Point(10, 44)
        Me.RadioJzcz.Name = "RadioJzcz"
        Me.RadioJzcz.Size = New System.Drawing.Size(47, 16)
        Me.RadioJzcz.TabIndex = 1
        Me.RadioJzcz.TabStop = True
        Me.RadioJzcz.Text = "句子"
        Me.RadioJzcz.UseVisualStyleBackColor = True
        '
        'RadioDccz
        '
        Me.RadioDccz.AutoSize = True
        Me.RadioDccz.ForeColor = System.Drawing.Color.Black
        Me.RadioDccz.Location = New System.Drawing.Point(10, 22)
        Me.RadioDccz.Name = "RadioDccz"
        Me.RadioDccz.Size = New System.Drawing.Size(47, 16)
        Me.RadioDccz.TabIndex = 0
        Me.RadioDccz.TabStop = True
        Me.RadioDccz.Text = "单词"
        Me.RadioDccz.UseVisualStyleBackColor = True
        '
        'FormSet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(160, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(215, 498)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.ButWzys)
        Me.Controls.Add(Me.ButClose)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(225, 600)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(225, 443)
        Me.Name = "FormSet"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "软件系统配置"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioXwbms As System.Windows.Forms.RadioButton
    Friend WithEvents RadioDmtms As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioBdtp As System.Windows.Forms.RadioButton
    Friend WithEvents RadioBztp As System.Windows.Forms.RadioButton
    Friend WithEvents RadioSctp As System.Windows.Forms.RadioButton
    Friend WithEvents RadioZpml As System.Windows.Forms.RadioButton
    Friend WithEvents CheckZdbc As System.Windows.Forms.CheckBox
    Friend WithEvents CheckZdlz As System.Windows.Forms.CheckBox
    Friend WithEvents CheckZdsy As System.Windows.Forms.CheckBox
    Friend WithEvents ButWzys As System.Windows.Forms.Button
    Friend WithEvents ButClose As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckZdwlt As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioQbcj As System.Windows.Forms.RadioButton
    Friend WithEvents RadioYbcj As System.Windows.Forms.RadioButton
    Friend WithEvents RadioJbcj As System.Windows.Forms.RadioButton
    Friend WithEvents RadioZjms As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioWcz As System.Windows.Forms.RadioButton
    Friend WithEvents RadioYwcz As System.Windows.Forms.RadioButton
    Friend WithEvents RadioZwcz As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioJzcz As System.Windows.Forms.RadioButton
    Friend WithEvents RadioDccz As System.Windows.Forms.RadioButton
    Friend WithEvents RadioYy As System.Windows.Forms.RadioButton
    Friend WithEvents CheckSdpy As System.Windows.Forms.CheckBox
End Class
