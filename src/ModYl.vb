Option Strict Off

''' <summary>
''' 娱乐：成语接龙、词句竞猜、五词魔方、词句魔方、试题（词句考场）的开启与离开
''' </summary>
Module ModYl
    ''' <summary>开始娱乐：tn 为树上所选的娱乐子结点，treePath(1) 为游戏名</summary>
    Friend Sub Ylkq(ByVal tn As TreeNode)
        Dim ms As String = FormNet.treePath(1)
        ' Word is replaced under TextLockYN, matching the locking used in ReadPzwj.
        TextLockYN = True : Word = New Cmxx : TextLockYN = False  '多媒体窗体不显示前一词目
        DrawSpaceGrid(30, False)
        Select Case ms
            Case "成语接龙"  '表格中列出首字，后缀 x 列表、h 环形、无则游戏；选字后搜索
                ' Only a node at level 2 or deeper starts a game, and only if enough idioms load;
                ' an early exit leaves CxFs and the progress bar unchanged.
                If tn.Level < 2 OrElse Not Cyzb() Then Exit Sub
                ' Child index 0, 1, 2 selects the suffix "x", "h" or "" appended to each first
                ' character.
                Dim hz As String = Choose(tn.Index + 1, "x", "h", "")
                Xlk("5,10,15,20,25,30", "10")  '接龙深度
                DrawSpaceGrid(Bcfsz.Count - 1, False)
                ' Bcfsz is a 1-based Collection, so item i goes to grid row i - 1; each item is
                ' decoded with DcJmJmZf mode 2.
                For i As Integer = 1 To Bcfsz.Count
                    MeNet.DataGridView1.Rows(i - 1).Cells(0).Value = DcJmJmZf(Bcfsz(i), 2, YSMM) & hz
                Next
                If hz = "" Then MeGame.Text = ms : MeGame.Show()
                MeNet.SrTs("请在表格中选择成语接龙首字，再按搜索！")
            Case "词句竞猜"  '表格中为释义，0 释义，1 词目，2 拼音
                If Not DataSeek(DirPath & "data\hzck.mdb", "hzck", "select CY,CM,PY from hzck where (instr(CM, ?) = 0 and len(CM) = 4)", "，") Then Exit Sub
                Dim n As Integer = Math.Min(30, MdbTable.Rows.Count)
                Dim sx() As Short = Nothing
                ' A random permutation of all row indices is made, and its first n entries pick n
                ' distinct random rows. For example, 100 rows gives 30 different rows.
                GetSjs(0, MdbTable.Rows.Count - 1, sx)
                ReDim WordInfor(n - 1, 2)
                DrawSpaceGrid(n - 1, False)
                For i As Integer = 0 To n - 1
                    Dim hr As DataRow = MdbTable.Rows(sx(i))
                    WordInfor(i, 0) = hr(0).ToString
                    ' Column 1 is decoded before being kept, while the meaning and pinyin columns
                    ' are stored as read.
                    WordInfor(i, 1) = DcJmJmZf(hr(1).ToString, 2, YSMM)
                    WordInfor(i, 2) = hr(2).ToString
                    MeNet.DataGridView1.Rows(i).Cells(0).Value = WordInfor(i, 0)
                Next
                MeGame.Text = ms : MeGame.Show()
                MeNet.SrTs("请选表格中的释义，输入所猜词语、音码或＝，再按搜索！")
            Case "五词魔方"
                If Not Cyzb() Then Exit Sub
                GetCymf()
                PartLockYN = True  '魔方进行中（MouseUp 判断时要求）
                MeGame.Text = ms : MeGame.Show()
                MeNet.RichTextBox1.Text = "单击格子左右边移动该行，上下边移动该列，排出四个成语！"
            Case "词句魔方"
                Xlk("任意句,八字句,10字句,14字句", "句子类型")
                Cjmf()
                MeGame.Text = ms : MeGame.Show()
            Case "试题"  '试题页载入后由 ImgBrows 解析成词句考场
                If Not NetLinkYN Then
                    MeNet.RichTextBox1.Text = "当前网络存在问题！"
                    Exit Sub
                End If
                FormGame.yxjf = 0
                ' The flag is set before navigating so the loaded page is handled as an exam page
                ' rather than an image search.
                wyym = "nothing"  '不作图片搜索页
                MeImg.WebBrowser1.Navigate("http://www.wordsite.example/telvivik/st/st1.htm")
                MeGame.Text = "词句考场" : MeGame.Show()
                MeNet.RichTextBox1.Text = "试题载入中……"
        End Select
        MeNet.ProgressBar1.Value = 0
        CxFs = ms
    End Sub

    ''' <summary>词句魔方一局：按下拉框的句子类型取十组半句</summary>
    Friend Sub Cjmf()
        ' The arrays are sized to 10×3 and 10×4 before GetGroupMj runs, one row per group of
        ' half-sentences.
        ReDim FormGame.jlMj(9, 2)
        ReDim FormGame.ylWz(9, 3)
        FormGame.GetGroupMj()
        ' Word is reset after GetGroupMj, under TextLockYN, because GetGroupMj uses Word.cm.
        TextLockYN = True : Word = New Cmxx : TextLockYN = False  'GetGroupMj 借用了 Word.cm
        FormGame.ylCjb.Clear() : FormGame.cjXz = -1
        FormGame.yxjf = 0 : FormGame.yxjb = Nothing
        MeNet.RichTextBox1.Text = "先单击左边的前半句，再单击右边与它相接的后半句！"
    End Sub

    ''' <summary>离开娱乐：下拉框回到原库、新库，多媒体窗体回到原标题，游戏各层关闭</summary>
    Friend Sub Ylhy()
        Xlk("原库,新库", "原库")
        MeNet.mnuTCBox.Enabled = False
        MeGame.Text = "多媒体窗口"
        FormGame.ylYN = False
        ZjLockYN = True : PartLockYN = True
        ' In "DMT" mode the multimedia form stays visible after leaving a game.
        If DmtmsYN <> "DMT" Then MeGame.Hide()
    End Sub

    '四字成语读入 Szcy，得出成语首字表与接龙字表
    Private Function Cyzb() As Boolean
        ' Szcy receives four-character entries without a full-width comma, in stored form. Either
        ' query or GetBcfCysz failing shows the message and returns False.
        If GetArrData(Szcy, DirPath & "data\hzck.mdb", "hzck", "select CM from hzck where (instr(CM, ?) = 0 and len(CM) = 4)", "，") AndAlso GetBcfCysz(New Collection, True) Then Return True
        MeNet.RichTextBox1.Text = "成语太少，不能进行！"
        Return False
    End Function

    '下拉框换成 xm 各项，显示 wz
    Private Sub Xlk(ByVal xm As String, ByVal wz As String)
        MeNet.mnuTCBox.Items.Clear()
        MeNet.mnuTCBox.Items.AddRange(xm.Split(","c))
        ' The displayed text need not be one of the items; Ylkq passes labels such as "句子类型".
        MeNet.mnuTCBox.Text = wz
        MeNet.mnuTCBox.Enabled = True
    End Sub
End Module
