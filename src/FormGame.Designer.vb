<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormGame
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.rnuJlzm = New System.Windows.Forms.ToolStripMenuItem
        Me.rnuBjzm = New System.Windows.Forms.ToolStripMenuItem
        Me.rnuCjjlzm = New System.Windows.Forms.ToolStripMenuItem
        Me.rnuScbjt = New System.Windows.Forms.ToolStripMenuItem
        Me.rnuCjzm = New System.Windows.Forms.ToolStripMenuItem
        Me.rnuSccj = New System.Windows.Forms.ToolStripMenuItem
        Me.rnuSsYp = New System.Windows.Forms.ToolStripMenuItem
        Me.rnuGbYp = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.rnuJlzm, Me.rnuBjzm, Me.rnuCjjlzm, Me.rnuScbjt, Me.rnuCjzm, Me.rnuSccj, Me.rnuSsYp, Me.rnuGbYp})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(209, 202)
        '
        'rnuJlzm
        '
        Me.rnuJlzm.Name = "rnuJlzm"
        Me.rnuJlzm.Size = New System.Drawing.Size(208, 22)
        Me.rnuJlzm.Text = "成语接龙文字添加到桌面"
        Me.rnuJlzm.Visible = False
        '
        'rnuBjzm
        '
        Me.rnuBjzm.Enabled = False
        Me.rnuBjzm.Name = "rnuBjzm"
        Me.rnuBjzm.Size = New System.Drawing.Size(208, 22)
        Me.rnuBjzm.Text = "把当前背景图存为桌面"
        '
        'rnuCjjlzm
        '
        Me.rnuCjjlzm.Enabled = False
        Me.rnuCjjlzm.Name = "rnuCjjlzm"
        Me.rnuCjjlzm.Size = New System.Drawing.Size(208, 22)
        Me.rnuCjjlzm.Text = "把成语接龙存为桌面"
        '
        'rnuScbjt
        '
        Me.rnuScbjt.Enabled = False
        Me.rnuScbjt.Name = "rnuScbjt"
        Me.rnuScbjt.Size = New System.Drawing.Size(208, 22)
        Me.rnuScbjt.Text = "收藏当前背景图"
        '
        'rnuCjzm
        '
        Me.rnuCjzm.Enabled = False
        Me.rnuCjzm.Name = "rnuCjzm"
        Me.rnuCjzm.Size = New System.Drawing.Size(208, 22)
        Me.rnuCjzm.Text = "把词句写入桌面"
        '
        'rnuSccj
        '
        Me.rnuSccj.Enabled = False
        Me.rnuSccj.Name = "rnuSccj"
        Me.rnuSccj.Size = New System.Drawing.Size(208, 22)
        Me.rnuSccj.Text = "收藏当前词句"
        '
        'rnuSsYp
        '
        Me.rnuSsYp.Enabled = False
        Me.rnuSsYp.Name = "rnuSsYp"
        Me.rnuSsYp.Size = New System.Drawing.Size(208, 22)
        Me.rnuSsYp.Text = "搜索乐谱"
        '
        'rnuGbYp
        '
        Me.rnuGbYp.Enabled = False
        Me.rnuGbYp.Name = "rnuGbYp"
        Me.rnuGbYp.Size = New System.Drawing.Size(208, 22)
        Me.rnuGbYp.Text = "关闭乐谱"
        '
        'FormGame
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(868, 516)
        Me.ContextMenuStrip = Me.ContextMenuStrip1
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.Name = "FormGame"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "多媒体窗口"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents rnuJlzm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents rnuBjzm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents rnuScbjt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents rnuSccj As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents rnuSsYp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents rnuGbYp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents rnuCjzm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents rnuCjjlzm As System.Windows.Forms.ToolStripMenuItem

End Class
