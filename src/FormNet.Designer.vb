Partial Class FormNet
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormNet))
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.speakValum = New System.Windows.Forms.DomainUpDown()
        Me.Panel_up = New System.Windows.Forms.Panel()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.Panel_left = New System.Windows.Forms.Panel()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.PanelRight = New System.Windows.Forms.Panel()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSz = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSyxg = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuYswj = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuJmwj = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuYswjj = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTqwjm = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUpFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.从百度词典上取东西ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.临时用ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.查同ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.从网页上自动取拼音ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPj = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPz = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCqbj = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSgSt = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDele = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuYjxtpz = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFj = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuScbPj = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReg = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTCBox = New System.Windows.Forms.ToolStripComboBox()
        Me.mnuGxjg = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWljs = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCydg = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFyc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuJyc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSeek = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPlay = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStop = New System.Windows.Forms.ToolStripMenuItem()
        Me.Splitter2 = New System.Windows.Forms.Splitter()
        Me.Panel_up.SuspendLayout()
        Me.Panel_left.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelRight.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TreeView1
        '
        Me.TreeView1.BackColor = System.Drawing.Color.FromArgb(CType(CType(160, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.Enabled = False
        Me.TreeView1.ForeColor = System.Drawing.Color.Black
        Me.TreeView1.HotTracking = True
        Me.TreeView1.Indent = 15
        Me.TreeView1.Location = New System.Drawing.Point(0, 0)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(70, 414)
        Me.TreeView1.TabIndex = 30
        '
        'speakValum
        '
        Me.speakValum.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.speakValum.Enabled = False
        Me.speakValum.Items.Add("0")
        Me.speakValum.Items.Add("1")
        Me.speakValum.Items.Add("2")
        Me.speakValum.Items.Add("3")
        Me.speakValum.Items.Add("4")
        Me.speakValum.Items.Add("5")
        Me.speakValum.Items.Add("6")
        Me.speakValum.Items.Add("7")
        Me.speakValum.Items.Add("8")
        Me.speakValum.Items.Add("9")
        Me.speakValum.Items.Add("10")
        Me.speakValum.Location = New System.Drawing.Point(221, 2)
        Me.speakValum.Name = "speakValum"
        Me.speakValum.Size = New System.Drawing.Size(35, 21)
        Me.speakValum.TabIndex = 70
        Me.speakValum.Text = "5"
        Me.ToolTip2.SetToolTip(Me.speakValum, "音量调节")
        '
        'Panel_up
        '
        Me.Panel_up.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel_up.Controls.Add(Me.RichTextBox1)
        Me.Panel_up.Controls.Add(Me.ProgressBar1)
        Me.Panel_up.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel_up.Location = New System.Drawing.Point(0, 25)
        Me.Panel_up.Name = "Panel_up"
        Me.Panel_up.Size = New System.Drawing.Size(259, 200)
        Me.Panel_up.TabIndex = 66
        '
        'RichTextBox1
        '
        Me.RichTextBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(160, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.RichTextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBox1.Location = New System.Drawing.Point(0, 0)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(259, 190)
        Me.RichTextBox1.TabIndex = 69
        Me.RichTextBox1.Text = ""
        '
        'ProgressBar1
        '
        Me.ProgressBar1.BackColor = System.Drawing.Color.White
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ProgressBar1.Location = New System.Drawing.Point(0, 190)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(259, 10)
        Me.ProgressBar1.Step = 1
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar1.TabIndex = 68
        Me.ProgressBar1.Visible = False
        '
        'Splitter1
        '
        Me.Splitter1.BackColor = System.Drawing.Color.Blue
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Location = New System.Drawing.Point(0, 225)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(259, 3)
        Me.Splitter1.TabIndex = 67
        Me.Splitter1.TabStop = False
        '
        'Panel_left
        '
        Me.Panel_left.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel_left.Controls.Add(Me.TreeView1)
        Me.Panel_left.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel_left.Location = New System.Drawing.Point(0, 228)
        Me.Panel_left.Name = "Panel_left"
        Me.Panel_left.Size = New System.Drawing.Size(70, 414)
        Me.Panel_left.TabIndex = 68
        '
        'DataGridView1
        '
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(94, Byte), Integer))
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.ColumnHeadersHeight = 4
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridView1.ColumnHeadersVisible = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowHeadersWidth = 4
        Me.DataGridView1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DataGridView1.RowTemplate.Height = 23
        Me.DataGridView1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DataGridView1.ShowEditingIcon = False
        Me.DataGridView1.Size = New System.Drawing.Size(189, 414)
        Me.DataGridView1.TabIndex = 56
        '
        'PanelRight
        '
        Me.PanelRight.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PanelRight.Controls.Add(Me.WebBrowser1)
        Me.PanelRight.Controls.Add(Me.DataGridView1)
        Me.PanelRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelRight.Location = New System.Drawing.Point(70, 228)
        Me.PanelRight.Name = "PanelRight"
        Me.PanelRight.Size = New System.Drawing.Size(189, 414)
        Me.PanelRight.TabIndex = 69
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.WebBrowser1.Location = New System.Drawing.Point(0, 0)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(189, 414)
        Me.WebBrowser1.TabIndex = 57
        Me.WebBrowser1.Url = New System.Uri("http://www.dictsite.example/telvivik/main.htm", System.UriKind.Absolute)
        '
        'MenuStrip1
        '
        Me.MenuStrip1.AutoSize = False
        Me.MenuStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(164, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.MenuStrip1.BackgroundImage = My.Resources.Resources.v2ant
        Me.MenuStrip1.GripMargin = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.mnuSeek, Me.mnuPlay, Me.mnuStop})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(259, 25)
        Me.MenuStrip1.TabIndex = 5
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSz, Me.mnuPj, Me.mnuPz, Me.ToolStripSeparator3, Me.mnuSave, Me.mnuFj, Me.mnuScbPj, Me.ToolStripSeparator1, Me.mnuAbout, Me.mnuReg, Me.mnuExit})
        Me.mnuFile.ForeColor = System.Drawing.Color.Black
        Me.mnuFile.Margin = New System.Windows.Forms.Padding(0, 0, -2, 0)
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Padding = New System.Windows.Forms.Padding(0)
        Me.mnuFile.Size = New System.Drawing.Size(36, 21)
        Me.mnuFile.Text = "文件"
        '
        'mnuSz
        '
        Me.mnuSz.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSyxg, Me.mnuYswj, Me.mnuJmwj, Me.mnuYswjj, Me.ToolStripMenuItem1, Me.mnuTqwjm, Me.mnuUpFile, Me.从百度词典上取东西ToolStripMenuItem, Me.临时用ToolStripMenuItem, Me.查同ToolStripMenuItem, Me.从网页上自动取拼音ToolStripMenuItem})
        Me.mnuSz.Name = "mnuSz"
        Me.mnuSz.Size = New System.Drawing.Size(136, 22)
        Me.mnuSz.Text = "设置"
        Me.mnuSz.Visible = False
        '
        'mnuSyxg
        '
        Me.mnuSyxg.Name = "mnuSyxg"
        Me.mnuSyxg.Size = New System.Drawing.Size(184, 22)
        Me.mnuSyxg.Text = "加密词目字段"
        '
        'mnuYswj
        '
        Me.mnuYswj.Name = "mnuYswj"
        Me.mnuYswj.Size = New System.Drawing.Size(184, 22)
        Me.mnuYswj.Text = "压缩文件"
        '
        'mnuJmwj
        '
        Me.mnuJmwj.Name = "mnuJmwj"
        Me.mnuJmwj.Size = New System.Drawing.Size(184, 22)
        Me.mnuJmwj.Text = "加密文件"
        '
        'mnuYswjj
        '
        Me.mnuYswjj.Name = "mnuYswjj"
        Me.mnuYswjj.Size = New System.Drawing.Size(184, 22)
        Me.mnuYswjj.Text = "压缩文件夹"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(184, 22)
        Me.ToolStripMenuItem1.Text = "加密字符串"
        '
        'mnuTqwjm
        '
        Me.mnuTqwjm.Name = "mnuTqwjm"
        Me.mnuTqwjm.Size = New System.Drawing.Size(184, 22)
        Me.mnuTqwjm.Text = "提取文件名"
        Me.mnuTqwjm.Visible = False
        '
        'mnuUpFile
        '
        Me.mnuUpFile.Name = "mnuUpFile"
        Me.mnuUpFile.Size = New System.Drawing.Size(184, 22)
        Me.mnuUpFile.Text = "excel处理"
        '
        '从百度词典上取东西ToolStripMenuItem
        '
        Me.从百度词典上取东西ToolStripMenuItem.Name = "从百度词典上取东西ToolStripMenuItem"
        Me.从百度词典上取东西ToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.从百度词典上取东西ToolStripMenuItem.Text = "从百度词典上取东西"
        '
        '临时用ToolStripMenuItem
        '
        Me.临时用ToolStripMenuItem.Name = "临时用ToolStripMenuItem"
        Me.临时用ToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.临时用ToolStripMenuItem.Text = "临时用"
        '
        '查同ToolStripMenuItem
        '
        Me.查同ToolStripMenuItem.Name = "查同ToolStripMenuItem"
        Me.查同ToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.查同ToolStripMenuItem.Text = "查同"
        '
        '从网页上自动取拼音ToolStripMenuItem
        '
        Me.从网页上自动取拼音ToolStripMenuItem.Name = "从网页上自动取拼音ToolStripMenuItem"
        Me.从网页上自动取拼音ToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.从网页上自动取拼音ToolStripMenuItem.Text = "从网页上自动取拼音"
        '
        'mnuPj
        '
        Me.mnuPj.Enabled = False
        Me.mnuPj.Name = "mnuPj"
        Me.mnuPj.Size = New System.Drawing.Size(136, 22)
        Me.mnuPj.Text = "词条编辑"
        '
        'mnuPz
        '
        Me.mnuPz.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCqbj, Me.mnuSgSt, Me.mnuDele, Me.mnuYjxtpz})
        Me.mnuPz.Name = "mnuPz"
        Me.mnuPz.Size = New System.Drawing.Size(136, 22)
        Me.mnuPz.Text = "配置"
        '
        'mnuCqbj
        '
        Me.mnuCqbj.Enabled = False
        Me.mnuCqbj.Name = "mnuCqbj"
        Me.mnuCqbj.Size = New System.Drawing.Size(148, 22)
        Me.mnuCqbj.Text = "手工配置媒体"
        '
        'mnuSgSt
        '
        Me.mnuSgSt.Name = "mnuSgSt"
        Me.mnuSgSt.Size = New System.Drawing.Size(148, 22)
        Me.mnuSgSt.Text = "手工搜索图片"
        '
        'mnuDele
        '
        Me.mnuDele.Enabled = False
        Me.mnuDele.Name = "mnuDele"
        Me.mnuDele.Size = New System.Drawing.Size(148, 22)
        Me.mnuDele.Text = "删除当前配置"
        '
        'mnuYjxtpz
        '
        Me.mnuYjxtpz.Name = "mnuYjxtpz"
        Me.mnuYjxtpz.Size = New System.Drawing.Size(148, 22)
        Me.mnuYjxtpz.Text = "软件系统配置"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(133, 6)
        '
        'mnuSave
        '
        Me.mnuSave.Enabled = False
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.Size = New System.Drawing.Size(136, 22)
        Me.mnuSave.Text = "转存"
        '
        'mnuFj
        '
        Me.mnuFj.Enabled = False
        Me.mnuFj.Name = "mnuFj"
        Me.mnuFj.Size = New System.Drawing.Size(136, 22)
        Me.mnuFj.Text = "分解"
        '
        'mnuScbPj
        '
        Me.mnuScbPj.Name = "mnuScbPj"
        Me.mnuScbPj.Size = New System.Drawing.Size(136, 22)
        Me.mnuScbPj.Text = "收藏本编辑"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(133, 6)
        '
        'mnuAbout
        '
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.Size = New System.Drawing.Size(136, 22)
        Me.mnuAbout.Text = "关于"
        Me.mnuAbout.Visible = False
        '
        'mnuReg
        '
        Me.mnuReg.Name = "mnuReg"
        Me.mnuReg.Size = New System.Drawing.Size(136, 22)
        Me.mnuReg.Text = "注册"
        Me.mnuReg.Visible = False
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Size = New System.Drawing.Size(136, 22)
        Me.mnuExit.Text = "退出"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTCBox, Me.mnuGxjg})
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(44, 21)
        Me.ToolStripMenuItem2.Text = "选项"
        '
        'mnuTCBox
        '
        Me.mnuTCBox.Enabled = False
        Me.mnuTCBox.Items.AddRange(New Object() {"原库", "新库"})
        Me.mnuTCBox.Name = "mnuTCBox"
        Me.mnuTCBox.Size = New System.Drawing.Size(121, 25)
        Me.mnuTCBox.Text = "原库"
        '
        'mnuGxjg
        '
        Me.mnuGxjg.Enabled = False
        Me.mnuGxjg.Name = "mnuGxjg"
        Me.mnuGxjg.Size = New System.Drawing.Size(181, 22)
        Me.mnuGxjg.Text = "更新当前库"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuWljs, Me.mnuCydg, Me.mnuFyc, Me.mnuJyc})
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(44, 21)
        Me.ToolStripMenuItem3.Text = "附加"
        '
        'mnuWljs
        '
        Me.mnuWljs.Enabled = False
        Me.mnuWljs.Name = "mnuWljs"
        Me.mnuWljs.Size = New System.Drawing.Size(124, 22)
        Me.mnuWljs.Text = "网络解释"
        '
        'mnuCydg
        '
        Me.mnuCydg.Enabled = False
        Me.mnuCydg.Name = "mnuCydg"
        Me.mnuCydg.Size = New System.Drawing.Size(124, 22)
        Me.mnuCydg.Text = "成语典故"
        '
        'mnuFyc
        '
        Me.mnuFyc.Enabled = False
        Me.mnuFyc.Name = "mnuFyc"
        Me.mnuFyc.Size = New System.Drawing.Size(124, 22)
        Me.mnuFyc.Text = "反义词"
        '
        'mnuJyc
        '
        Me.mnuJyc.Enabled = False
        Me.mnuJyc.Name = "mnuJyc"
        Me.mnuJyc.Size = New System.Drawing.Size(124, 22)
        Me.mnuJyc.Text = "近义词"
        '
        'mnuSeek
        '
        Me.mnuSeek.AutoSize = False
        Me.mnuSeek.Enabled = False
        Me.mnuSeek.Image = My.Resources.Resources.seek
        Me.mnuSeek.Name = "mnuSeek"
        Me.mnuSeek.Size = New System.Drawing.Size(30, 30)
        Me.mnuSeek.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.mnuSeek.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.mnuSeek.ToolTipText = "搜索"
        '
        'mnuPlay
        '
        Me.mnuPlay.AutoSize = False
        Me.mnuPlay.Enabled = False
        Me.mnuPlay.Image = My.Resources.Resources.play
        Me.mnuPlay.Name = "mnuPlay"
        Me.mnuPlay.Size = New System.Drawing.Size(30, 30)
        Me.mnuPlay.ToolTipText = "播放"
        '
        'mnuStop
        '
        Me.mnuStop.AutoSize = False
        Me.mnuStop.Enabled = False
        Me.mnuStop.Image = My.Resources.Resources._stop
        Me.mnuStop.Name = "mnuStop"
        Me.mnuStop.Size = New System.Drawing.Size(30, 30)
        Me.mnuStop.ToolTipText = "停止"
        '
        'Splitter2
        '
        Me.Splitter2.BackColor = System.Drawing.Color.MediumBlue
        Me.Splitter2.Location = New System.Drawing.Point(70, 228)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(3, 414)
        Me.Splitter2.TabIndex = 68
        Me.Splitter2.TabStop = False
        '
        'FormNet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(259, 642)
        Me.Controls.Add(Me.Splitter2)
        Me.Controls.Add(Me.speakValum)
        Me.Controls.Add(Me.PanelRight)
        Me.Controls.Add(Me.Panel_left)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.Panel_up)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.MaximizeBox = False
        Me.Name = "FormNet"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "清词丽句"
        Me.Panel_up.ResumeLayout(False)
        Me.Panel_left.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelRight.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
End Class
