' Lets the user tag the current entry with category values and append them to a daily text file.
' Clicking one of the seven category labels (Label3 to Label9) records the category in clickXm,
' highlights that label and loads fixed root names into TreeView1. TreeView1_AfterSelect then uses
' clickXm and the selected node's path to grow child nodes from hard-coded comma lists through
' fill_treeleaf2. When a node with no children and no further list is chosen, it writes the joined
' path back into that category's label. The labels become clickable once their text is longer than
' two characters, which GetPjxx ensures by writing a three-character prefix that the save step
' later strips again; Button1 appends one "+"-joined record built from those labels to a file
' named by Jqm and today's date, and Button2 opens the upload form only when that same file exists
' and has content.
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Text

''' <summary>
''' Each category label holds a three-character prefix such as "词性:" followed by its value. The
''' click handlers test its length, Button1_Click strips it with Mid(text, 4), and
''' TreeView1_AfterSelect and GetPjxx rewrite it, so all four places depend on the same prefix
''' width.
''' </summary>
Public Class FormPj
    '保存文件，上传表名  
    Private clickXm As String '记录上次点击的类目
    '大类前景色
    Private Sub foreColorReset() '设置未点击项目的前景色
        ' Resets all seven category labels to the idle colour; each click handler calls this first
        ' and then paints only its own sender white, so after a click the clicked label is the
        ' only white one.
        Label3.ForeColor = Color.Aqua
        Label4.ForeColor = Color.Aqua
        Label5.ForeColor = Color.Aqua
        Label6.ForeColor = Color.Aqua
        Label7.ForeColor = Color.Aqua
        Label8.ForeColor = Color.Aqua
        Label9.ForeColor = Color.Aqua
    End Sub
    Private Sub Label3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label3.Click
        ' Only labels whose text is longer than two characters react. A bare prefix like "词性:" is
        ' already three characters, so any label filled by GetPjxx passes, while shorter text
        ' leaves the tree, clickXm and the colours untouched.
        If Len(sender.text) > 2 Then
            clickXm = Nothing  '清空树时 Mono 选中的结点不算选择
            ' Clearing discards every node and expansion from the previous category, so the new
            ' roots start with no children and fill_treeleaf2's add-once check starts afresh for
            ' them.
            TreeView1.Nodes.Clear()
            Dim cls, str As String
            cls = "名词,动词,形容,其它,句子"
            Dim caarray() As String
            caarray = cls.Split(",")
            ' Root nodes are added directly by text and get no Tag, unlike the children created by
            ' fill_treeleaf2, which are tagged with their position.
            For Each str In caarray
                TreeView1.Nodes.Add(str)
            Next str
            ' Assigned only after the roots exist, so the next selection is read against this
            ' category's table; the value must match a Case label in TreeView1_AfterSelect
            ' exactly, or the tree will not grow and no label will be written.
            clickXm = "词性"
            foreColorReset() '设置未点击项目的前景色
            ' sender is typed Object, so this property set is late-bound under Option Strict Off;
            ' it works for any sender that exposes ForeColor, here the clicked label.
            sender.forecolor = Color.White
        End If
    End Sub
    '结构
    Private Sub Label4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label4.Click
        If Len(sender.text) > 2 Then
            clickXm = Nothing
            TreeView1.Nodes.Clear()
            Dim cls, str As String
            ' For this category AfterSelect handles only Level 0: selecting a root expands it from
            ' a comma list, except "补充", which has no list and counts as a finished leaf at once.
            ' Any Level 1 node is always a leaf, and its joined path goes to Label4.
            cls = "主谓,并列,偏正,动宾,补充,其它"
            Dim caarray() As String
            caarray = cls.Split(",")
            For Each str In caarray
                TreeView1.Nodes.Add(str)
            Next str
            clickXm = "结构"
            foreColorReset() '设置未点击项目的前景色
            sender.forecolor = Color.White
        End If
    End Sub
    '分类
    Private Sub Label5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label5.Click
        If Len(sender.text) > 2 Then
            clickXm = Nothing
            TreeView1.Nodes.Clear()
            Dim cls, str As String
            ' Roots of this category get the deepest handling in AfterSelect, with lists keyed on
            ' Level 0, 1 and 2, so finished paths can reach four segments before they are written
            ' into Label5.
            cls = "外观,语言,能力,素质,人生,情谊,国政,文教,事业,时空,事物"
            Dim caarray() As String
            caarray = cls.Split(",")
            For Each str In caarray
                TreeView1.Nodes.Add(str)
            Next str
            clickXm = "分类"
            foreColorReset() '设置未点击项目的前景色
            sender.forecolor = Color.White
        End If
    End Sub
    '频度
    Private Sub Label6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label6.Click
        If Len(sender.text) > 2 Then
            clickXm = Nothing
            TreeView1.Nodes.Clear()
            Dim cls, str As String
            ' AfterSelect has an empty case for this category, so each root is a leaf on first
            ' selection and its own text becomes the value, e.g. selecting "常用－中性" sets Label6 to
            ' "频度:常用－中性".
            cls = "常用－阳性,常用－中性,常用－阴性,少用－阳性,少用－中性,少用－阴性"
            Dim caarray() As String
            caarray = cls.Split(",")
            For Each str In caarray
                TreeView1.Nodes.Add(str)
            Next str
            clickXm = "频度"
            foreColorReset() '设置未点击项目的前景色
            sender.forecolor = Color.White
        End If
    End Sub

    '词类
    Private Sub Label7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label7.Click
        If Len(sender.text) > 2 Then
            clickXm = Nothing
            TreeView1.Nodes.Clear()
            Dim cls, str As String
            ' As with 频度, AfterSelect never adds children here, so selecting a root such as "成语"
            ' immediately sets Label7 to "词类:成语".
            cls = "单字,词语,成语,诗词,名言,俗语,原理,事件"
            Dim caarray() As String
            caarray = cls.Split(",")
            For Each str In caarray
                TreeView1.Nodes.Add(str)
            Next str
            clickXm = "词类"
            foreColorReset() '设置未点击项目的前景色
            sender.forecolor = Color.White
        End If
    End Sub
    '正反
    Private Sub Label8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label8.Click
        If Len(sender.text) > 2 Then
            clickXm = Nothing
            TreeView1.Nodes.Clear()
            Dim cls, str As String
            ' Every root name in this list is two characters long. The leaf step for this category
            ' inserts ":" after the second character of the joined path, so a root of another
            ' length would split the label text in the wrong place.
            cls = "行为,品性,性状,时空"
            Dim caarray() As String
            caarray = cls.Split(",")
            For Each str In caarray
                TreeView1.Nodes.Add(str)
            Next str
            clickXm = "正反"
            foreColorReset() '设置未点击项目的前景色
            sender.forecolor = Color.White
        End If
    End Sub
    '级别
    Private Sub Label9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label9.Click
        If Len(sender.text) > 2 Then
            clickXm = Nothing
            TreeView1.Nodes.Clear()
            Dim cls, str As String
            ' AfterSelect has no branch for this category either; selecting "中级", for example,
            ' sets Label9 to "级别:中级" directly.
            cls = "最高级,中级,初级,零级"
            Dim caarray() As String
            caarray = cls.Split(",")
            For Each str In caarray
                TreeView1.Nodes.Add(str)
            Next str
            clickXm = "级别"
            foreColorReset() '设置未点击项目的前景色
            sender.forecolor = Color.White
        End If
    End Sub
    '保存
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim ny, ye, nr, ri, fn As String
        Dim d As Date = Today
        ' Year, month and day come from plain ToString, so there is no zero padding: a month of 3
        ' and a day of 7 give "-3-7". Button2_Click rebuilds the same name with the format
        ' "yyyy-M-d", which is also unpadded; the two must stay in step or the upload check will
        ' not find the saved file.
        ye = d.Year.ToString
        ny = d.Month.ToString
        ri = d.Day.ToString
        nr = ye & "-" & ny & "-" & ri
        ' All saves on one day for the same Jqm go into one file. DirPath is joined to "data\"
        ' with no separator added, so this relies on DirPath ending in one.
        fn = DirPath & "data\" & "yhpj" & "-" & Jqm & "-" & nr & ".txt"
        Try
            Dim fs As StreamWriter
            ' The True argument opens the file in append mode and creates it when absent, so every
            ' successful click adds one line and earlier records are kept; Encoding.Default
            ' selects the platform's default text encoding.
            fs = New StreamWriter(fn, True, Encoding.Default)
            Dim s As String = Nothing
            Dim hd As String = Word.cy
            ' Carriage returns are removed from the text before it is embedded, so CR characters
            ' from it do not enter the record.
            hd = hd.Replace(Chr(13), "")
            ' Record layout: Word.py, Word.cm and the cleaned hd, then the values of Label3,
            ' Label4, Label5, Label6, Label8, Label9 and finally Label7, all joined by "+".
            ' Mid(text, 4) drops the first three characters, i.e. the prefix: "结构:主谓名动"
            ' contributes "主谓名动", and a label holding only its prefix contributes an empty field.
            ' s starts as Nothing, which VB concatenation treats as an empty string.
            s = s & Word.py & "+" & Word.cm & "+" & hd & "+" & Mid(Label3.Text, 4) & "+" & Mid(Label4.Text, 4) & "+" & Mid(Label5.Text, 4) & "+" & Mid(Label6.Text, 4) & "+" & Mid(Label8.Text, 4) & "+" & Mid(Label9.Text, 4) & "+" & Mid(Label7.Text, 4)
            fs.WriteLine(s)
            fs.Close()
        Catch err As Exception
            ' On any failure while opening or writing, a message goes to MeNet.RichTextBox1 and
            ' the sub returns before the sound, so the sound only follows a save that reached the
            ' end of the Try block.
            MeNet.RichTextBox1.Text = "保存失败!"
            Exit Sub
        End Try

        Dim url As String
        url = DirPath & "sound\都的一声.wav"
        ' The sound file is optional; when it is missing the save still completes, just without
        ' the cue.
        If File.Exists(url) Then
            PlaySx(url)
        End If
    End Sub
    '子项(末级)选定后
    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        ' FullPath joins node texts from the root with the tree's path separator, and this split
        ' uses "\", so tm(0) is the root text, tm(1) the Level 1 text and so on. tm has Level + 1
        ' elements, so reading tm(k) is only valid when Level is at least k.
        Dim tm As String() = TreeView1.SelectedNode.FullPath.Split("\")

        ' t holds the comma-separated child list chosen for the selected node. Besides feeding
        ' fill_treeleaf2, its staying Nothing is one half of the leaf test after the dispatch.
        Dim t As String = Nothing '定点输出文字
        ' Dispatch first on the category in clickXm, then on path segments and Level. Branches
        ' that pass a literal array to fill_treeleaf2 leave t as Nothing, but the children they
        ' add make the node non-leaf; branches that set t split it into the child list.
        Select Case clickXm
            Case "词性"
                Select Case tm(0)
                    Case "名词"
                        ' Level 0 always expands a 词性 root. Deeper levels look at tm(1), and only
                        ' Level 1 nodes with a matching name get children, so every Level 2 node
                        ' under 名词 is a leaf, e.g. "名词\人物\达人".
                        If TreeView1.SelectedNode.Level = 0 Then
                            fill_treeleaf2(New String() {"人物", "动物", "植物", "器物", "景物", "时间", "空间", "人性", "人生", "人文", "情感", "事物", "社会"}, 1)
                        Else
                            Select Case tm(1)
                                Case "人物"
                                    If TreeView1.SelectedNode.Level = 1 Then
                                        fill_treeleaf2(New String() {"达人", "凡人", "小人", "坏人", "仇敌", "亲友", "鬼神", "官职", "器官", "形貌"}, 1)
                                    End If
                                Case "动物"
                                    If TreeView1.SelectedNode.Level = 1 Then
                                        fill_treeleaf2(New String() {"飞禽", "走兽", "爬虫", "器官"}, 1)
                                    End If
                                Case "植物"
                                    If TreeView1.SelectedNode.Level = 1 Then
                                        fill_treeleaf2(New String() {"花叶", "草木", "器官"}, 1)
                                    End If
                                Case "器物"
                                    If TreeView1.SelectedNode.Level = 1 Then
                                        fill_treeleaf2(New String() {"建筑", "家居", "器具", "钱财", "服饰", "饮食", "军品", "杂货"}, 1)
                                    End If
                                Case "景物"
                                    If TreeView1.SelectedNode.Level = 1 Then
                                        fill_treeleaf2(New String() {"星辰", "天地", "山水", "景观", "气象", "物质"}, 1)
                                    End If
                                Case "时间"
                                    If TreeView1.SelectedNode.Level = 1 Then
                                        fill_treeleaf2(New String() {"时量", "时期", "时刻", "次序"}, 1)
                                    End If

                                Case "空间"
                                    If TreeView1.SelectedNode.Level = 1 Then
                                        fill_treeleaf2(New String() {"地区", "地点", "处所", "方位", "线路", "界域"}, 1)
                                    End If

                                Case "人性"
                                    If TreeView1.SelectedNode.Level = 1 Then
                                        fill_treeleaf2(New String() {"性格", "能力", "品德", "意志", "思想", "声望"}, 1)
                                    End If

                                Case "人生"
                                    If TreeView1.SelectedNode.Level = 1 Then
                                        fill_treeleaf2(New String() {"言论", "计策", "职业", "生活", "交际", "成败", "规则", "行为"}, 1)
                                    End If

                                Case "人文"

                                    If TreeView1.SelectedNode.Level = 1 Then
                                        fill_treeleaf2(New String() {"文本", "作品", "文法", "音乐", "戏曲", "书画", "科教", "体育", "真理"}, 1)
                                    End If

                                Case "情感"
                                    If TreeView1.SelectedNode.Level = 1 Then
                                        fill_treeleaf2(New String() {"友情", "恋情", "关情", "欢情", "悲情", "情欲", "情态"}, 1)
                                    End If
                                Case "事物"
                                    If TreeView1.SelectedNode.Level = 1 Then
                                        fill_treeleaf2(New String() {"情势", "组成", "信息", "事件", "发展", "因果", "变化", "声色"}, 1)
                                    End If
                                Case "社会"
                                    If TreeView1.SelectedNode.Level = 1 Then
                                        fill_treeleaf2(New String() {"机构", "政务", "法制", "经贸", "军事", "世态", "生产", "医务"}, 1)
                                    End If
                            End Select
                        End If
                    Case "动词"
                        If TreeView1.SelectedNode.Level = 0 Then
                            fill_treeleaf2(New String() {"动作", "行为", "存在", "变化", "心理", "意愿", "趋向", "判断", "使令"}, 1)
                        Else
                            ' Only "动作" has a further list; other Level 1 verbs such as "行为" get
                            ' no children and are leaves.
                            Select Case tm(1)
                                Case "动作"
                                    If TreeView1.SelectedNode.Level = 1 Then
                                        fill_treeleaf2(New String() {"四肢", "五官", "躯体", "内脏", "大脑"}, 1)

                                    End If

                            End Select
                        End If
                    Case "形容"
                        If TreeView1.SelectedNode.Level = 0 Then
                            fill_treeleaf2(New String() {"形状", "性质", "状态", "量值"}, 1)
                        Else
                            Select Case tm(1)
                                Case "形状"
                                    If TreeView1.SelectedNode.Level = 1 Then
                                        fill_treeleaf2(New String() {"人物", "动物", "植物", "物体", "事物", "意识"}, 1)

                                    End If

                                Case "性质"
                                    If TreeView1.SelectedNode.Level = 1 Then
                                        fill_treeleaf2(New String() {"好的", "坏的"}, 1)

                                    End If

                                Case "状态"
                                    If TreeView1.SelectedNode.Level = 1 Then
                                        fill_treeleaf2(New String() {"表现", "本质", "性状", "差别"}, 1)

                                    End If

                            End Select
                        End If
                    Case "其它"
                        ' Children of 其它 never get a list of their own, so "其它\数词" is a leaf; the
                        ' leaf step then uses "数词" rather than "其它" as the 结构 value.
                        If TreeView1.SelectedNode.Level = 0 Then
                            fill_treeleaf2(New String() {"数词", "量词", "代词", "叹词", "连词"}, 1)
                        End If
                    Case "句子"
                        ' 句子 paths can reach Level 2 through "风光", but the leaf step exits for 句子
                        ' after Label3 and before Label4 is touched.
                        If TreeView1.SelectedNode.Level = 0 Then
                            fill_treeleaf2(New String() {"风光", "意志", "事业", "哲理", "情感", "战争", "时光", "生活", "爱心", "励志"}, 1)
                        Else
                            Select Case tm(1)
                                Case "风光"
                                    If TreeView1.SelectedNode.Level = 1 Then
                                        fill_treeleaf2(New String() {"山水", "日月", "气象", "花草"}, 1)

                                    End If
                            End Select
                        End If



                End Select
            Case "结构"
                ' 结构 expands only Level 0 nodes. Each root maps to a comma string, so one
                ' split-and-fill after the Select serves all roots. "补充" sets nothing and leaves t
                ' Nothing, so selecting it writes "结构:补充" at once.
                If TreeView1.SelectedNode.Level = 0 Then
                    Select Case tm(0)
                        Case "主谓"
                            t = "名动,名形,代动,代形,名名"
                        Case "并列"
                            t = "ABCD,AABB,动名动名,名动名动,名形名形,形名形名,形动形动"
                        Case "偏正"
                            t = "定名,状动"
                        Case "动宾"
                            t = "动代,动名"
                        Case "补充"

                        Case "其它"
                            t = "附加,连贯,对称,兼语,紧缩,连动,连接,象声,复杂"
                    End Select
                    ' Under VB string comparison, t <> Nothing is False both for Nothing and for
                    ' an empty string, so a root without a list is never given an empty child.
                    If t <> Nothing Then
                        Dim ta() As String
                        ta = t.Split(",")
                        fill_treeleaf2(ta, 1)
                    End If
                End If

            Case "分类"
                ' 分类 branches add children on up to three levels. No branch handles Level 3, so
                ' every fourth-segment node is a leaf.
                Select Case tm(0)
                    Case "外观"
                        If TreeView1.SelectedNode.Level = 0 Then
                            fill_treeleaf2(New String() {"形貌", "姿态", "行为", "心思", "物态"}, 1)
                        ElseIf TreeView1.SelectedNode.Level = 1 Then
                            ' At Level 1 under 外观, "行为" and "物态" get their own lists; the other
                            ' children, "形貌", "姿态" and "心思", get the three-way 阳性/中性/阴性 split.
                            If tm(1) = "行为" Then
                                t = "规矩,迅速,徐缓,艰难,拘束"
                            ElseIf tm(1) = "物态" Then
                                t = "明暗,形状,混杂,状态,运动,气势,规模,深度,速度"
                            Else
                                t = "阳性,中性,阴性"
                            End If
                            Dim ta() As String
                            ta = t.Split(",")
                            fill_treeleaf2(ta, 1)
                        ElseIf TreeView1.SelectedNode.Level = 2 Then
                            ' At Level 2 the list depends on both the split value tm(2) and the
                            ' parent tm(1). Children of "行为" and "物态" match no inner case, so t
                            ' stays Nothing and they are leaves: "外观\物态\明暗" sets Label5 to
                            ' "分类:外观物态明暗".
                            Select Case tm(2)
                                Case "阳性"
                                    Select Case tm(1)
                                        Case "形貌"
                                            t = "美丽,英俊,健壮,慈善,年轻,华贵"
                                        Case "姿态"
                                            t = "威武,恭敬,严肃,镇静,和善,娇艳,欢笑"
                                        Case "心思"
                                            t = "开朗,会心,同心"
                                    End Select
                                Case "中性"
                                    Select Case tm(1)
                                        Case "形貌"
                                            t = "体貌,衣着,举止"
                                        Case "姿态"
                                            t = "羞愧,反复,屈辱,哭泣,犹豫,厌恶,模棱"
                                        Case "心思"
                                            t = "思虑,思量,同情,忆念,乡思,迷糊"
                                    End Select
                                Case "阴性"
                                    Select Case tm(1)
                                        Case "形貌"
                                            t = "丑陋,胖瘦,虚弱,凶恶,苍老,猥琐"
                                        Case "姿态"
                                            t = "猥琐,恶怒,惊慌,骄横,轻佻,冷淡,附势,虚伪"
                                        Case "心思"
                                            t = "戒心,悔心,异心,疑心,祸心,幻想,悲愁"
                                    End Select
                                Case "行为"
                                    t = "规矩,迅速,徐缓,艰难,拘束"
                            End Select
                            If t <> Nothing Then
                                Dim ta() As String
                                ta = t.Split(",")
                                fill_treeleaf2(ta, 1)
                            End If

                        End If
                    Case "语言"
                        If TreeView1.SelectedNode.Level = 0 Then
                            ' Here the split comes first and the concrete terms second, so a 语言
                            ' leaf path has three segments, e.g. "语言\阴性\谣传".
                            fill_treeleaf2(New String() {"阳性", "中性", "阴性"}, 1)
                        ElseIf TreeView1.SelectedNode.Level = 1 Then
                            Select Case tm(1)
                                Case "阳性"
                                    t = "畅言,要言,忠言,公论,赞颂,劝诫,信誓"
                                Case "中性"
                                    t = "评论,争论,笑语,密语,呼吁,妙语,甜言,絮聒"
                                Case "阴性"
                                    t = "责骂,浮夸,嘲讽,谣传,荒谬,含糊,雷同,枯燥,奉承"
                            End Select
                            If t <> Nothing Then
                                Dim ta() As String
                                ta = t.Split(",")
                                fill_treeleaf2(ta, 1)
                            End If


                        End If
                    Case "能力"
                        If TreeView1.SelectedNode.Level = 0 Then
                            fill_treeleaf2(New String() {"气力", "才干", "见识", "声名"}, 1)
                        ElseIf TreeView1.SelectedNode.Level = 1 Then
                            ' Only "才干" branches into 阳性/中性/阴性 and is handled again at Level 2;
                            ' children of the other three are leaves.
                            Select Case tm(1)
                                Case "气力"
                                    t = "强壮,众盛,单薄,衰微"
                                Case "才干"
                                    t = "阳性,中性,阴性"
                                Case "见识"
                                    t = "明见,预见,成见,偏见,浅见,无见"
                                Case "声名"
                                    t = "求名,成名,美名,盛名,丑名,虚名,无名"
                            End Select
                            If t <> Nothing Then
                                Dim ta() As String
                                ta = t.Split(",")
                                fill_treeleaf2(ta, 1)
                            End If
                        ElseIf TreeView1.SelectedNode.Level = 2 Then
                            Select Case tm(1)

                                Case "才干"
                                    Select Case tm(2)
                                        Case "阳性"
                                            t = "奇才,辩才,多才,多智,艺高,得用"
                                        Case "中性"
                                            t = "强弱,不遇,蛰居,优缺"
                                        Case "阴性"
                                            t = "才尽,庸才,愚昧,健忘,自扰"
                                    End Select
                                    If t <> Nothing Then
                                        Dim ta() As String
                                        ta = t.Split(",")
                                        fill_treeleaf2(ta, 1)
                                    End If
                            End Select
                        End If
                    Case "素质"
                        If TreeView1.SelectedNode.Level = 0 Then
                            fill_treeleaf2(New String() {"性格", "品德", "意志"}, 1)
                        ElseIf TreeView1.SelectedNode.Level = 1 Then
                            ' Every Level 1 child of 素质 gets the same three-way split, whichever
                            ' child it is; the concrete terms appear only at Level 2, chosen by
                            ' both tm(2) and tm(1).
                            fill_treeleaf2(New String() {"阳性", "中性", "阴性"}, 1)

                        ElseIf TreeView1.SelectedNode.Level = 2 Then
                            Select Case tm(2)
                                Case "阳性"
                                    Select Case tm(1)
                                        Case "性格"
                                            t = "深沉,勇敢,刚直,勤奋"
                                        Case "品德"
                                            t = "端正,高尚,纯洁,豁达,淳朴,容忍,谦虚,谨慎,忠诚,侠义,慈善"
                                        Case "意志"
                                            t = "报国,远大,豪壮,坚决,专一,振奋,英勇"
                                    End Select
                                Case "中性"
                                    Select Case tm(1)
                                        Case "性格"
                                            t = "本性,淡泊,倔强,孤僻,疲顽,好酒,急躁"
                                        Case "品德"
                                            t = "自弃,自持,自全,折中,微瑕,诡秘"
                                        Case "意志"
                                            t = "功业,报恩,报仇"
                                    End Select
                                Case "阴性"
                                    Select Case tm(1)
                                        Case "性格"
                                            t = "柔弱,圆滑,放浪,高傲,残忍,吝啬,懒慢,嫉妒"
                                        Case "品德"
                                            t = "贪婪,无耻,背信,弃义,合污,枉法,助恶,掠美,偷盗,淫乱"
                                        Case "意志"
                                            t = "不专,颓弱,微小"
                                    End Select
                            End Select
                            If t <> Nothing Then
                                Dim ta() As String
                                ta = t.Split(",")
                                fill_treeleaf2(ta, 1)
                            End If
                        End If


                    Case "人生"
                        ' 人生, 情谊 and 时空 stop after two levels of lists, so their Level 2 nodes are
                        ' always leaves.
                        If TreeView1.SelectedNode.Level = 0 Then
                            fill_treeleaf2(New String() {"生命", "生活", "应酬", "境遇"}, 1)
                        ElseIf TreeView1.SelectedNode.Level = 1 Then
                            Select Case tm(1)
                                Case "生命"
                                    t = "初生,幼小,青年,壮年,老年,疾病,临终,死亡,杀害,死后,寄概"
                                Case "生活"
                                    t = "服饰,行旅,饮食,起居,闲适,俭朴,孤寂,豪奢,贫富,辛苦"
                                Case "应酬"
                                    t = "宾主,欢迎,冷遇,馈赠,请托,祝贺,吊唁,宴会"
                                Case "境遇"
                                    t = "否泰,幸运,厄运,灾祸,窘境,险境,恶化,落网,绝境,好转,命运"
                            End Select
                            If t <> Nothing Then
                                Dim ta() As String
                                ta = t.Split(",")
                                fill_treeleaf2(ta, 1)
                            End If
                        End If

                    Case "情谊"
                        If TreeView1.SelectedNode.Level = 0 Then
                            fill_treeleaf2(New String() {"亲属", "婚恋", "友谊", "情绪"}, 1)
                        ElseIf TreeView1.SelectedNode.Level = 1 Then
                            Select Case tm(1)
                                Case "亲属"
                                    t = "育婴,教养,慈爱,孝顺,贤良,不肖,友爱,不和,孤独"
                                Case "婚恋"
                                    t = "钟情,联姻,结婚,和好,反目,离异,戚属"
                                Case "友谊"
                                    t = "择交,新交,旧交,深交,浅交,绝交,别离,想望,讯息,相会,相仇,谅解"
                                Case "情绪"
                                    t = "感触,欢喜,悲痛,后悔,怨恨,恐惧,烦乱,忧愁,怜爱,自慰,幽情,纠结,怜悯"
                            End Select
                            If t <> Nothing Then
                                Dim ta() As String
                                ta = t.Split(",")
                                fill_treeleaf2(ta, 1)
                            End If
                        End If

                    Case "国政"
                        If TreeView1.SelectedNode.Level = 0 Then
                            fill_treeleaf2(New String() {"国家", "政治", "军事"}, 1)
                        ElseIf TreeView1.SelectedNode.Level = 1 Then
                            ' As with 素质, the split is added under every Level 1 node and the
                            ' concrete terms are chosen at Level 2 from the split and the parent.
                            fill_treeleaf2(New String() {"阳性", "中性", "阴性"}, 1)
                        ElseIf TreeView1.SelectedNode.Level = 2 Then
                            Select Case tm(2)
                                Case "阳性"
                                    Select Case tm(1)
                                        Case "国家"
                                            t = "统一,富强,太平"
                                        Case "政治"
                                            t = "图治,爱民,礼贤,治罪"
                                        Case "军事"
                                            t = "兵强,奋战,犒赏"
                                    End Select
                                Case "中性"
                                    Select Case tm(1)
                                        Case "国家"
                                            t = "疆域,人民,外交,朝代"
                                        Case "政治"
                                            t = "用人,教化,执法"
                                        Case "军事"
                                            t = "将士,战备,用兵,兵法,休战"
                                    End Select
                                Case "阴性"
                                    Select Case tm(1)
                                        Case "国家"
                                            t = "内乱,外侮,分裂,危亡,民瘼,民变"
                                        Case "政治"
                                            t = "姑宽,严酷,冤枉,失治"
                                        Case "军事"
                                            t = "战败,兵弱,战祸"
                                    End Select
                            End Select
                            If t <> Nothing Then
                                Dim ta() As String
                                ta = t.Split(",")
                                fill_treeleaf2(ta, 1)
                            End If
                        End If
                    Case "文教"
                        If TreeView1.SelectedNode.Level = 0 Then
                            fill_treeleaf2(New String() {"教育", "文艺", "写作"}, 1)
                        ElseIf TreeView1.SelectedNode.Level = 1 Then
                            Select Case tm(1)
                                ' 教育 and 写作 share the split, while 文艺 gets its terms directly. At
                                ' Level 2 the empty 文艺 case makes those terms leaves, and Case
                                ' Else handles the two split parents.
                                Case "教育", "写作"
                                    t = "阳性,中性,阴性"
                                Case "文艺"
                                    t = "书画,歌舞,音乐,影像"
                            End Select
                            If t <> Nothing Then
                                Dim ta() As String
                                ta = t.Split(",")
                                fill_treeleaf2(ta, 1)
                            End If
                        ElseIf TreeView1.SelectedNode.Level = 2 Then
                            Select Case tm(1)
                                Case "文艺"

                                Case Else
                                    Select Case tm(2)
                                        Case "阳性"
                                            Select Case tm(1)
                                                Case "教育"
                                                    t = "劝学,博学,善学,尊师"
                                                Case "写作"
                                                    t = "善文,敏捷,新颖,严谨,精炼,博雅,隽永,明晰,生动,雄豪,优异,赏识"
                                            End Select
                                        Case "中性"
                                            Select Case tm(1)
                                                Case "教育"
                                                    t = "学生,求学,究理,授业"
                                                Case "写作"
                                                    t = "著述,修饰,出版,报酬"
                                            End Select
                                        Case "阴性"
                                            Select Case tm(1)
                                                Case "教育"
                                                    t = "失策,未达"
                                                Case "写作"
                                                    t = "粗劣,冗长,空洞"
                                            End Select
                                    End Select
                                    If t <> Nothing Then
                                        Dim ta() As String
                                        ta = t.Split(",")
                                        fill_treeleaf2(ta, 1)
                                    End If
                            End Select
                        End If

                    Case "事业"
                        If TreeView1.SelectedNode.Level = 0 Then
                            fill_treeleaf2(New String() {"官职", "工作", "职业"}, 1)
                        ElseIf TreeView1.SelectedNode.Level = 1 Then
                            ' Same shape as 文教: 官职 and 工作 branch through the split, while 职业 terms
                            ' become leaves one level earlier through the empty 职业 case below.
                            Select Case tm(1)
                                Case "官职", "工作"
                                    t = "阳性,中性,阴性"
                                Case "职业"
                                    t = "经商,务农,技艺,医务"
                            End Select
                            If t <> Nothing Then
                                Dim ta() As String
                                ta = t.Split(",")
                                fill_treeleaf2(ta, 1)
                            End If
                        ElseIf TreeView1.SelectedNode.Level = 2 Then
                            Select Case tm(1)
                                Case "职业"

                                Case Else
                                    Select Case tm(2)
                                        Case "阳性"
                                            Select Case tm(1)
                                                Case "官职"
                                                    t = "升迁,勤政,无私,忠贞,清廉,功绩"
                                                Case "工作"
                                                    t = "紧要,补救,好办,可靠,机密,预防,借鉴,治本,扼要,革新,果断,实干,合作,利用"
                                            End Select
                                        Case "中性"
                                            Select Case tm(1)
                                                Case "官职"
                                                    t = "去职,登场,官多,微贱"
                                                Case "工作"
                                                    t = "成效,多头,合作,成败,轻缓,条件,准则,采择,计策,步骤,考核,时机"
                                            End Select
                                        Case "阴性"
                                            Select Case tm(1)
                                                Case "官职"
                                                    t = "钻营,擅权,仗势,勾结,贪贿,暴虐,剥削,溷食"
                                                Case "工作"
                                                    t = "扯皮,舍本,粗莽,拘泥,敷衍,误施,难办,徒劳,权宜"
                                            End Select
                                    End Select
                                    If t <> Nothing Then
                                        Dim ta() As String
                                        ta = t.Split(",")
                                        fill_treeleaf2(ta, 1)
                                    End If
                            End Select
                        End If
                    Case "时空"
                        If TreeView1.SelectedNode.Level = 0 Then
                            fill_treeleaf2(New String() {"自然", "人工", "时序", "气象", "环境"}, 1)
                        ElseIf TreeView1.SelectedNode.Level = 1 Then
                            Select Case tm(1)
                                Case "自然"
                                    t = "天地,星辰,日月,山水,幻境,景物,处所"
                                Case "人工"
                                    t = "都市,乡镇,建筑,道路"
                                Case "时序"
                                    t = "古今,岁月,春季,夏季,秋季,冬季,昼夜,时刻,时量"
                                Case "气象"
                                    t = "预兆,风雨,云雾,雷电,冰雪"
                                Case "环境"
                                    t = "邻居,繁盛,嘈杂,寂静,习俗,影响"
                            End Select
                            If t <> Nothing Then
                                Dim ta() As String
                                ta = t.Split(",")
                                fill_treeleaf2(ta, 1)
                            End If
                        End If
                    Case "事物"
                        If TreeView1.SelectedNode.Level = 0 Then
                            fill_treeleaf2(New String() {"生物", "人物", "财物", "事件", "社会", "精神", "关系", "性状"}, 1)
                        ElseIf TreeView1.SelectedNode.Level = 1 Then
                            ' Only 人物 and 性状 are split and revisited at Level 2; the terms under
                            ' the other six are Level 2 leaves.
                            Select Case tm(1)
                                Case "生物"
                                    t = "动物,植物,器官"
                                Case "人物"
                                    t = "阳性,中性,阴性"
                                Case "财物"
                                    t = "珠宝,书籍,什物,酒食,珍奇,浩繁,零碎,无用,毁弃,器物"
                                Case "事件"
                                    t = "事例,发生,发展,变化,结果,时机"
                                Case "社会"
                                    t = "机构,团体"
                                Case "精神"
                                    t = "文档,法则"
                                Case "关系"
                                    t = "关联,转化,因果,密级,变化,比较"
                                Case "性状"
                                    t = "阳性,中性,阴性"
                            End Select
                            If t <> Nothing Then
                                Dim ta() As String
                                ta = t.Split(",")
                                fill_treeleaf2(ta, 1)
                            End If
                        ElseIf TreeView1.SelectedNode.Level = 2 Then
                            Select Case tm(1)
                                Case "人物"
                                    Select Case tm(2)
                                        Case "阳性"
                                            t = "好人,伟人,能人,友人,亲人"
                                        Case "中性"
                                            t = "凡人,匠人,生人,老少,男女"
                                        Case "阴性"
                                            t = "小人,恶人,仇人,坏人,敌人"
                                    End Select
                                Case "性状"
                                    Select Case tm(2)
                                        Case "阳性"
                                            t = "奇幻,完美,珍贵,安全,长处,真实,稳定"
                                        Case "中性"
                                            t = "寻常,罕有,相称,差距"
                                        Case "阴性"
                                            t = "低劣,败坏,危险,缺陷,虚假,不稳"
                                    End Select
                            End Select
                            If t <> Nothing Then
                                Dim ta() As String
                                ta = t.Split(",")
                                fill_treeleaf2(ta, 1)
                            End If
                        End If
                End Select
            ' 频度 and 词类, like 级别 further down, do nothing here. t stays Nothing, and since their
            ' roots never receive children, every selection in these categories is a leaf.
            Case "频度"

            Case "词类"

            Case "正反"
                ' 正反 is organised by Level alone: keyed on tm(0) at Level 0, on tm(0) and tm(1) at
                ' Level 1, and on all three segments at Level 2, with one split-and-fill after
                ' each level serving all roots.
                If TreeView1.SelectedNode.Level = 0 Then


                    Select Case tm(0)
                        Case "行为"
                            t = "个人,社会,方式"
                        Case "品性"
                            t = "行为,品德,形貌,境况,性格,能力,身份"
                        Case "性状"
                            t = "外观,人文,质量,数量,关系,运动,类别,演化"
                        Case "时空"
                            t = "时令,气象,空间"

                    End Select
                    If t <> Nothing Then
                        Dim ta() As String
                        ta = t.Split(",")
                        fill_treeleaf2(ta, 1)
                    End If
                ElseIf TreeView1.SelectedNode.Level = 1 Then
                    Select Case tm(0)
                        Case "行为"
                            Select Case tm(1)
                                Case "个人"
                                    t = "工作,情感,生活,思维"
                                Case "社会"
                                    t = "对已,对人,对事,对公"
                                Case "方式"
                                    ' Entries joined with "-" are single nodes naming a pair of
                                    ' opposites. No Level 2 case matches them, so they are leaves,
                                    ' and the hyphen stays in the label text.
                                    t = "慎重-随便,郑重-轻率,直接-间接,回避-亲自,率领-追随,宽容-严厉,同心-离心,团结-松散,解决-搁置,斗争-妥协,合作-单干,固定-移动,合法-非法,公开-隐秘,激烈-平和,有意-无意,前进-后退,积极-消极,独立-依赖,热情-冷淡,镇定-慌张,变通-固执"
                            End Select
                        Case "品性"
                            Select Case tm(1)
                                Case "行为"
                                    t = "大方-羞涩,可怜-可恨,轻闲-劳累,自在-拘束,熟练-生疏,高傲-谦逊,光荣-可耻,规矩-放肆,活泼-死板,警惕-松懈,老实-狡猾,同心-异心,无私-自私,小心-粗心,周到-疏忽,主动-被动,自愿-强迫,认真-马虎,坚定-动摇"
                                Case "品德"
                                    t = "忠-奸,恩-仇,善-恶,荣耀-羞耻,高尚-卑鄙,诚实-虚伪,俭朴-奢侈,守信-失信"
                                Case "形貌"
                                    t = "外貌,姿态"
                                Case "境况"
                                    t = "饱-饿,富-贫,安逸-艰苦,幸福-悲惨,幸运-倒霉,得意-失意,进取-颓废,富裕-贫穷"
                                Case "性格"
                                    t = "宽容-严厉,慈爱-凶恶,刚烈-柔弱,果断-犹豫,勤劳-懒惰,洒脱-拘谨,乖巧-淘气,温和-暴躁,大方-吝啬,啰嗦-爽快,寡言-多言,英勇-怯懦"
                                Case "能力"
                                    t = "强-弱,聪明-愚蠢,成熟-幼稚,杰出-平庸,灵巧-笨拙,敏捷-迟钝,强悍-懦弱,伟大-渺小,非凡-平凡,闻名-无名,能干-无能,专业-业余,渊博-贫乏"
                                Case "身份"
                                    t = "你-我,男-女,老-少,官-民,将-士,敌-友,主-客,君-臣,夫-妇,长辈-晚辈,前辈-后辈,亲人-仇人,王-寇,好人-坏人,名人-凡人"
                            End Select

                        Case "性状"
                            Select Case tm(1)
                                Case "外观"
                                    t = "直-曲,正-偏,厚-薄,粗-细,高-低,正-反,香-臭,同-异,软-硬,雌-雄,贵-贱,浓-淡,钝-锐,干-湿,苦-甜,黑-白,亮-暗,新-旧,相似-相反,逼真-失真,光滑-粗糙,紧凑-松散,清澈-浑浊,纯净-混杂,干净-肮脏,清晰-迷糊"
                                Case "人文"
                                    t = "吉-凶,真-假,对-错,福-祸,难-易,理屈-理直,先进-落后,安全-危险,精彩-糟糕,有趣-无聊,繁华-萧条,繁荣-荒凉,富饶-贫瘠,豪华-简陋,有用-无用"
                                Case "质量"
                                    t = "优-劣,真-假,重要-次要,准确-误差,有益-无益,本质-表面,相符-不符,独特-普通,严重-轻微,均匀-悬殊,精巧-笨重,完美-瑕疵,坚固-脆弱,优良-低劣,简略-详细,上等-下等"
                                Case "数量"
                                    t = "有-无,大-小,实-虚,空-满,轻-重,单-双,多-少,丰收-歉收,丰富-贫乏,充足-不足,有限-无限,具体-抽象"
                                Case "关系"
                                    t = "简-繁,聚-散,彼-此,统一-分裂,相对-绝对,融化-冻结,开放-封闭,和睦-仇恨,亲近-疏远,平衡-失衡,友好-敌对,相宜-不宜,有关-无关,完整-残缺"
                                Case "运动"
                                    t = "升-降,快-慢,出-入,出发-到达,静止-运动,猛烈-微弱,寂静-嘈杂,热闹-冷清,流畅-阻塞,平稳-波动"
                                Case "类别"
                                    t = "实物,抽象"
                                Case "演化"
                                    t = "生-死,分-合,出现-消失,繁荣-衰败,进化-退化,开始-结束,顺利-波折,提高-降低,壮大-衰微,进步-落后,增加-减少,好转-恶化,剧变-渐变,冻结-融化,扩展-收缩,发展-停滞"
                            End Select
                        Case "时空"
                            Select Case tm(1)
                                Case "时令"
                                    t = "朝-暮,迟-早,古-今,春夏-秋冬,及时-迟误,漫长-短暂,过去-将来,年轻-古老,现实-理想,临时-永久"
                                Case "气象"
                                    t = "冷-热,风-云,雨-雪,水-火,雷电-天灾"
                                Case "空间"
                                    t = "方位,处所,特性"
                            End Select
                    End Select
                    If t <> Nothing Then
                        Dim ta() As String
                        ta = t.Split(",")
                        fill_treeleaf2(ta, 1)
                    End If
                ElseIf TreeView1.SelectedNode.Level = 2 Then
                    ' Only the hyphen-free Level 1 children, such as "外貌", "姿态", "实物", "抽象" and
                    ' "方位", plus the four under 个人 and 社会, are expanded again here; their children
                    ' are Level 3 nodes, which are always leaves.
                    Select Case tm(0)
                        Case "行为"
                            Select Case tm(1)
                                Case "个人"
                                    Select Case tm(2)
                                        Case "工作"
                                            t = "开-关,去-留,收藏-丢弃,爱惜-糟蹋,保密-泄密,安居-流浪,创新-守旧,播种-收获,工作-休息,示弱-逞强"
                                        Case "情感"
                                            t = "喜-悲,哭-笑,爱-恨,好心-恶意,起劲-没劲,放心-担心,开心-愤怒,惬意-苦闷,轻松-沉重,希望-失望,有情-无情"
                                        Case "生活"
                                            t = "吞-吐,脱-穿,开-关,去-留,收-支,安静-吵闹,积蓄-消耗"
                                        Case "思维"
                                            t = "坚持-放弃,遵守-违反,牢记-忘记,相信-怀疑,顿悟-不解,明白-糊涂,悔改-顽固,专心-分心,冷静-激动,满意-不满"
                                    End Select
                                Case "社会"
                                    Select Case tm(2)
                                        Case "对已"
                                            t = "借-还,买-卖,接受-拒绝,坦白-抗拒,反抗-服从,给予-索取,守法-犯法"
                                        Case "对人"
                                            t = "文-武,问-答,爱护-伤害,保卫-抛弃,感恩-负义,帮助-阻碍,安慰-恐吓,奖励-惩罚,报仇-投敌,关心-冷落,尊重-歧视,敬重-侮辱,温柔-粗暴,苛刻-优待,器重-冷落,喜欢-讨厌"
                                        Case "对事"
                                            t = "成-败,赢-输,得-失,收-放,保护-破坏,肯定-否定,承认-否认,拥护-反对,建设-拆除,涉及-回避"
                                        Case "对公"
                                            t = "爱国-卖国,安定-动乱,和平-战争,进攻-防守"
                                    End Select
                            End Select

                        Case "品性"
                            Select Case tm(1)
                                Case "形貌"
                                    Select Case tm(2)
                                        Case "外貌"
                                            t = "美-丑,胖-痩,奢侈-寒酸,威武-猥琐,康健-虚弱,高雅-低俗,年少-年迈,顺眼-碍眼"
                                        Case "姿态"
                                            t = "苏醒-昏迷,忙-闲,紧张-轻松,兴奋-抑制"
                                    End Select
                            End Select

                        Case "性状"
                            Select Case tm(1)
                                Case "类别"
                                    Select Case tm(2)
                                        Case "实物"
                                            t = "天然-人造,金银-财宝,衣-食,住-行,禽-兽,鱼-虫,花-叶,草-木,肢体-器官"
                                        Case "抽象"
                                            t = "公-私,经验-教训,开支-收入,恐怖-安宁,理论-实践,理直-理亏,正义-邪恶,美好-丑恶,权利-义务,挑战-机遇,文明-野蛮,优点-缺点,真理-谬论,事实-谣言,原因-结果"
                                    End Select
                            End Select
                        Case "时空"
                            Select Case tm(1)
                                Case "空间"
                                    Select Case tm(2)
                                        Case "方位"
                                            t = "首-末,上-下,近-远,东西-南北,前-后,内-外,起点-终点"
                                        Case "处所"
                                            t = "天-地,山脉-河海,乡村-城镇,天堂-地狱,故乡-异乡"
                                        Case "特性"
                                            t = "密-疏,宽-窄,连续-间断,平坦-凸凹,熟悉-陌生"
                                    End Select
                            End Select
                    End Select
                    If t <> Nothing Then
                        Dim ta() As String
                        ta = t.Split(",")
                        fill_treeleaf2(ta, 1)
                    End If
                End If
            Case "级别"

        End Select
        ' Leaf test: a node is final only when no list was chosen in this pass and it has no
        ' children from an earlier pass. Reselecting an already expanded node therefore only
        ' re-runs fill_treeleaf2, which adds nothing, and leaves every label unchanged.
        Dim leng As Integer = TreeView1.SelectedNode.Nodes.Count
        If t = Nothing And leng = 0 Then '说明已无子项目，点击的是末项
            Dim strtemp As String = Nothing '定点输出文字
            Dim tn2 As String = TreeView1.SelectedNode.FullPath '选定的节点项目
            ' Removing the separators joins the path into one string, e.g. "名词\人物\达人" becomes
            ' "名词人物达人".
            strtemp = tn2.Replace("\", "")  '把标识代码转换成点击的项目
            Select Case clickXm   '根据上次点击是哪个类别（大类的名称），把末尾点击的项目放入到合适的位置显示
                ' Each category writes only its own label, with the same prefix GetPjxx wrote, so
                ' Button1_Click can still strip it with Mid(text, 4).
                Case Is = "词性"
                    Label3.Text = "词性:" & strtemp
                    Dim sArray() As String
                    ' For 词性 the leaf also updates Label4, using the root name as the 结构 value:
                    ' "名词\人物\达人" gives Label3 "词性:名词人物达人" and Label4 "结构:名词".
                    sArray = tn2.Split("\")
                    Dim ss As String = sArray(0)
                    ' 句子 leaves stop here, so Label4 keeps its earlier value; for 其它 the second
                    ' segment replaces the root, so "其它\数词" gives "结构:数词".
                    If ss = "句子" Then
                        Exit Sub
                    ElseIf ss = "其它" Then
                        ss = sArray(1)
                    End If
                    Label4.Text = "结构:" & ss
                Case Is = "结构"
                    Label4.Text = "结构:" & strtemp
                Case Is = "分类"
                    Label5.Text = "分类:" & strtemp
                Case Is = "频度"
                    Label6.Text = "频度:" & strtemp
                Case Is = "词类"
                    Label7.Text = "词类:" & strtemp
                Case Is = "正反"
                    ' The colon goes after the first two characters, which are the root name:
                    ' "品性\能力\强-弱" joins to "品性能力强-弱", and Label8 becomes "正反:品性:能力强-弱".
                    strtemp = Mid(strtemp, 1, 2) & ":" & Mid(strtemp, 3)
                    Label8.Text = "正反:" & strtemp
                Case Is = "级别"
                    Label9.Text = "级别:" & strtemp
            End Select
        End If
    End Sub
    '根据类别填充子节点
    Friend Sub fill_treeleaf2(ByVal arraylb As System.Array, ByVal n As Byte)
        ' Adds one TreeNode per array element, as a root when n is 0 and under the selected node
        ' otherwise; every call shown here passes 1. Each node's Tag is n + i, so with n = 1 the
        ' children are tagged 1, 2, 3 in array order.
        Try
            Dim i As Integer
            For i = 0 To arraylb.Length - 1
                Dim tn As New TreeNode
                ' arraylb is typed System.Array, so arraylb(i) is a late-bound index under Option
                ' Strict Off, and its element is converted to String on assignment.
                Dim strTitle As String = arraylb(i)
                tn.Tag = n + i
                If n = 0 Then
                    tn.Text = strTitle
                    TreeView1.Nodes.Add(tn)
                Else
                    ' The count is read afresh on every iteration. On a first fill of a three-item
                    ' list it is 0, 1 and 2 as nodes go in, so all three are added; on any later
                    ' selection it is already 3, so nothing is added. A node that already has at
                    ' least as many children as the list is never extended.
                    Dim childCount As Integer = TreeView1.SelectedNode.Nodes.Count '子节点的个数
                    If childCount < arraylb.Length Then '只添加一次下级
                        tn.Text = strTitle
                        TreeView1.SelectedNode.Nodes.Add(tn)
                    End If
                End If
            Next i
        Catch ex As Exception
            ' Any exception in the loop, such as reading SelectedNode.Nodes while no node is
            ' selected, is reported with a message box, and the remaining items are skipped.
            MsgBox("节点载入错误！", MsgBoxStyle.Information, "提示")
        End Try
    End Sub
    Private Sub FormPj_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub
    '据当前词条（Word 及 WordInfor 中同 ID 行）填写拼音、词目、词义和各类目，类目标签带前缀后方可点击
    Friend Sub GetPjxx()
        ' Copies the three Word values into the display controls; Button1_Click later reads
        ' Word.cy again rather than TextBox1 when it builds the record.
        Label10.Text = Word.py
        Label1.Text = Word.cm
        TextBox1.Text = Word.cy
        ' Defaults to four empty strings, so when no row matches, or the lookup fails before any
        ' match, the four labels show only their prefixes.
        Dim fl() As String = {"", "", "", ""} 'CX,JG,ZF,JB
        ' Any error in the scan, for example WordInfor being Nothing so that UBound throws, is
        ' swallowed, and fl keeps what it held: the defaults or a row already copied.
        Try
            ' Linear scan over the first dimension of WordInfor, comparing column 0 with Word.ID
            ' as text. The loop does not stop at a match, so with duplicate IDs the last matching
            ' row wins; columns 6 to 9 supply the four stored values.
            For i As Integer = 0 To UBound(WordInfor)
                If WordInfor(i, 0) = CStr(Word.ID) Then fl = New String() {WordInfor(i, 6), WordInfor(i, 7), WordInfor(i, 8), WordInfor(i, 9)}
            Next
        Catch ex As Exception
        End Try
        ' Every label is rewritten with its prefix, which is at least three characters and so
        ' enables the click handlers. 分类, 频度 and 词类 are always reset to an empty value, because no
        ' column is read for them.
        Label3.Text = "词性:" & fl(0)
        Label4.Text = "结构:" & fl(1)
        Label5.Text = "分类:"
        Label6.Text = "频度:"
        Label7.Text = "词类:"
        Label8.Text = "正反:" & fl(2)
        Label9.Text = "级别:" & fl(3)
    End Sub
    Friend Sub FormPj_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' This handler does not set e.Cancel, so it never stops the form from closing.
        pjMs = False '关闭后由词条编辑菜单重建
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Upload is offered only when RegYN is True; otherwise a beep and a message end the click.
        If RegYN Then
            Dim url As String
            ' Formatting with "yyyy-M-d" gives the same unpadded date as the ToString parts in
            ' Button1_Click, so this names today's save file for the same Jqm.
            url = DirPath & "data\" & "yhpj" & "-" & Jqm & "-" & Format(Today, "yyyy-M-d") & ".txt"
            If File.Exists(url) Then
                Dim FY As New IO.FileInfo(url)
                ' The size test is in bytes over the whole file and separates an existing but
                ' effectively empty file from one that holds saved records.
                If FY.Length > 10 Then
                    ' A new FormMain is created on each click and shown modally, so this form
                    ' stays blocked until the upload window closes.
                    Dim frmM As New FormMain
                    frmM.Text = "词条编辑上传"
                    frmM.ShowDialog()
                Else
                    MsgBox("词条编辑文件中还没有内容，请先保存！")
                End If
            Else
                MsgBox("词条编辑文件还未生成，请先保存！")
            End If
        Else
            Beep()
            MsgBox("因故不能上传!", vbOKOnly Or vbInformation, "提示")
        End If
    End Sub

End Class
