''' <summary>
''' Drives the main window's searches end to end. Each test picks tree paths or types search text,
''' then checks the grid results, the clicked word's fields, menu states and message texts. The
''' constructor sets mnuTCBox to 原库 before every test, so each test starts on the original library.
''' Tests that switch DmtmsYN to DMT put WB back in Finally. One test builds a new library from the
''' results and switches back to the original at its end.
''' </summary>
Public Class SearchTests
    Public Sub New()
        Start()
        MeNet.mnuTCBox.Text = "原库"
    End Sub

    <Fact>
    Public Sub TreeLeavesSearchByLengthPatternKindAndTheme()
        Xz("字数\2字")
        Assert.NotEmpty(Jg())
        Assert.All(Jg(), Sub(c) Assert.True(c.Length = 2 AndAlso Not c.Contains("，")))
        Xz("句子\8字")
        ' Length counts characters, so an eight-character sentence is nine long once its
        ' full-width comma is included.
        Assert.All(Jg(), Sub(c) Assert.True(c.Length = 9 AndAlso c.Contains("，")))
        Xz("叠字\AABB")
        ' AABB means the first two characters are equal and the last two are equal, as in 高高兴兴.
        Assert.All(Jg(), Sub(c) Assert.True(c(0) = c(1) AndAlso c(2) = c(3)))
        Xz("结构\主谓")
        Assert.NotEmpty(Jg())
        Xz("词性\名词")
        Assert.NotEmpty(Jg())
        Xz("趣味\动物类\走兽类")
        ' Every 走兽类 result must contain at least one character from this set.
        Assert.All(Jg(), Sub(c) Assert.Matches("[马麝熊骆豹豺狗狐狼鼠兔猴兽骡驴牛猪羊鹿象猫耗狮犬虎蝙]", c))
        Xz("分类")
        ' 分类 and 相对 are not built yet, and both show the same notice instead of results.
        Assert.Equal("还在建设中，敬请期待！", MeNet.RichTextBox1.Text)
        Xz("相对")
        Assert.Equal("还在建设中，敬请期待！", MeNet.RichTextBox1.Text)
    End Sub

    <Fact>
    Public Sub GridShowsEveryResultOneARow()
        Xz("字数\4字")
        Dim n As Integer = MdbTable.Rows.Count
        Assert.True(n > 60)
        ' The grid must show exactly as many entries as MdbTable has rows. After a search,
        ' mnuTCBox and mnuSave are enabled.
        Assert.Equal(n, Jg().Count)
        Assert.True(MeNet.mnuTCBox.Enabled)
        Assert.True(MeNet.mnuSave.Enabled)
    End Sub

    <Fact>
    Public Sub PinyinLettersThenTypedCodeAndBack()
        Xz("音码")
        ' 音码 replaces the tree with letter nodes, with A first and 返回 last.
        Assert.Equal("A", MeNet.TreeView1.Nodes(0).Text)
        Assert.Equal("返回", MeNet.TreeView1.Nodes(MeNet.TreeView1.Nodes.Count - 1).Text)
        Xz("Y")
        Assert.NotEmpty(Jg())
        MeNet.RichTextBox1.Text = "yx"
        ' OnKeyUp is protected, so reflection raises an Enter key-up on the text box. The typed
        ' code yx must then list 一心一意.
        Dim m As Reflection.MethodInfo = GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        m.Invoke(MeNet.RichTextBox1, New Object() {New KeyEventArgs(Keys.Enter)})
        Assert.Contains("一心一意", Jg())
        Dj(Jg().IndexOf("一心一意"))
        Assert.Equal("yī xīn yī yì", Word.py)
        Xz("返回")
        ' 返回 brings back the eighteen top-level nodes.
        Assert.Equal(18, MeNet.TreeView1.Nodes.Count)
    End Sub

    <Fact>
    Public Sub RecordPagesFollowEachOther()
        Xz("记录号")
        Ss("100")
        Dj(0)
        Assert.Equal(100, Word.ID)
        Xz("记录号\第一页")
        ' Pages hold 32 records, and page p starts at record (p − 1) × 32 + 1. The first row of
        ' page 2 is therefore ID 33.
        Assert.Equal(32, Jg().Count)
        Xz("记录号\上一页")
        ' 上一页 from the first page stays on page 1.
        Assert.Equal(1, curePage)
        Xz("记录号\下一页")
        Assert.Equal(32, Jg().Count)
        Dj(0)
        Assert.Equal(33, Word.ID)
        Xz("记录号\最后一页")
        Dj(0)
        Assert.Equal((curePage - 1) * 32 + 1, Word.ID)
        ' On the last page, Recodnum must lie above (p − 1) × 32 and at most p × 32.
        Assert.True(Recodnum <= curePage * 32 AndAlso Recodnum > (curePage - 1) * 32)
    End Sub

    <Fact>
    Public Sub TypedWordAndMeaningSearches()
        Xz("词目\第一个字")
        Ss("一")
        Assert.NotEmpty(Jg())
        Assert.All(Jg(), Sub(c) Assert.StartsWith("一", c))
        Xz("词目\第三四字")
        Ss("光大")
        Assert.Contains("发扬光大", Jg())
        Xz("词义")
        Ss("愉快")
        Assert.NotEmpty(Jg())
        ' An empty search shows a red prompt instead of running.
        Ss("")
        Assert.Equal("此处请输入自己的内容！", MeNet.RichTextBox1.Text)
        Assert.Equal(Color.Red, MeNet.RichTextBox1.ForeColor)
    End Sub

    <Fact>
    Public Sub ClickShowsExplanationAndOpensTheWordMenus()
        Xz("词目\任意个字")
        Ss("高兴")
        Dj(Jg().IndexOf("高兴"))
        Assert.Equal("高兴", Word.cm)
        Assert.Contains("【释义】" & Word.cy, MeNet.RichTextBox1.Text)
        Assert.True(MeNet.mnuWljs.Enabled AndAlso MeNet.mnuCydg.Enabled)
        ' In text mode mnuFyc starts disabled. Even when enabled by hand, the click gives the
        ' text-mode refusal.
        Assert.False(MeNet.mnuFyc.Enabled)
        MeNet.mnuFyc.Enabled = True
        MeNet.mnuFyc.PerformClick()
        Assert.Equal("文本模式下不能使用！", MeNet.RichTextBox1.Text)
        DmtmsYN = "DMT"
        Try
            ' In DMT mode, clicking the word enables the antonym and other word menus. Each menu
            ' then puts its section, with a fitting word, into Word.cy.
            Dj(Jg().IndexOf("高兴"))
            Assert.True(MeNet.mnuFyc.Enabled AndAlso MeNet.mnuCqbj.Enabled)
            MeNet.mnuFyc.PerformClick()
            Assert.Contains("【反义词】", Word.cy)
            Assert.Contains("悲伤", Word.cy)
            MeNet.mnuJyc.PerformClick()
            Assert.Contains("【近义词】", Word.cy)
            Assert.Contains("快乐", Word.cy)
        Finally
            DmtmsYN = "WB"
        End Try
    End Sub

    <Fact>
    Public Sub FavouritesListAndClick()
        Xz("收藏本")
        ' scb.txt is read as GB2312. Its first line must be both the first result and the clicked
        ' word.
        Dim scb() As String = File.ReadAllLines(DirPath & "data/scb.txt", Text.Encoding.GetEncoding("gb2312"))
        Assert.Equal(scb(0), Jg()(0))
        Dj(0)
        Assert.Equal(scb(0), Word.cm)
        Assert.NotEqual("", Word.cy)
        Xz("英语\收藏本")
        Dj(0)
        ' The English favourites' first entry must have Chinese text in Word.cy.
        Assert.Matches("\p{IsCJKUnifiedIdeographs}", Word.cy)
    End Sub

    <Fact>
    Public Sub EnglishAffixVocabularyMeaningAndSentences()
        Xz("英语\词缀\前缀")
        Ss("un")
        Assert.All(Jg(), Sub(c) Assert.StartsWith("un", c))
        Xz("英语\词汇\级别\初中英语")
        Ss("a")
        Assert.NotEmpty(Jg())
        Dj(0)
        Assert.Equal(Jg()(0), Word.cm)
        Assert.Matches("\p{IsCJKUnifiedIdeographs}", Word.cy)
        Assert.True(MeNet.mnuFj.Enabled)
        Xz("英语\词汇\级别\大学英语词组")
        Ss("g")
        Assert.Equal({"give up"}, Jg())  '不混入小学四年级
        DmtmsYN = "DMT"
        Try
            ' Only one result exists, so row 1 is empty, and the antonym menu asks for a word
            ' instead of searching.
            MeNet.DataGridView1.CurrentCell = MeNet.DataGridView1.Rows(1).Cells(0)  '空格子
            MeNet.mnuFyc.Enabled = True
            MeNet.mnuFyc.PerformClick()
            Assert.Equal("请选择表格中的单词！", MeNet.RichTextBox1.Text)
        Finally
            DmtmsYN = "WB"
        End Try
        Xz("英语\词汇\词意")
        Ss("快乐")
        Assert.NotEmpty(Jg())
        Xz("英语\句子\英语短句")
        Ss("i")
        Assert.NotEmpty(Jg())
    End Sub

    <Fact>
    Public Sub NewLibraryIsRebuiltFromTheResults()
        Xz("字数\4字")
        Dim n As Integer = Jg().Count
        ' Index 1 builds 新库 from the current results. hzck.mdb is removed, hzck-bak.db is kept,
        ' and table cxjg holds the n result IDs.
        MeNet.mnuTCBox.SelectedIndex = 1
        Assert.Equal("更新成功！", MeNet.RichTextBox1.Text)
        Assert.False(File.Exists(DirPath & "data/hzck.mdb"))
        Assert.True(File.Exists(DirPath & "data/hzck-bak.db"))
        Assert.Equal("新库", MeNet.mnuTCBox.Text)
        Assert.True(DataSeek(DirPath & "data\hzck.mdb", "cxjg", "select ID from cxjg"))
        Assert.Equal(n, MdbTable.Rows.Count)
        Xz("字数\2字")
        ' The new library holds only the 4字 results, so a 2字 search finds nothing, while 4字 gives
        ' n again. Index 0 then brings back the full library.
        Assert.Equal("库中可能无此数据或解密失败！", MeNet.RichTextBox1.Text)
        Xz("字数\4字")
        Assert.Equal(n, Jg().Count)
        MeNet.mnuTCBox.SelectedIndex = 0
        Xz("字数\2字")
        Assert.NotEmpty(Jg())
    End Sub

    <Fact>
    Public Sub SaveWritesTheResultList()
        Xz("叠字\AABB")
        Assert.Equal(1, Jg().Count Mod 2)
        File.Delete(DirPath & "data/temp.txt")
        MeNet.mnuSave.PerformClick()
        ' The file is read in the system default encoding. The first line is the free-version
        ' notice, and the words start from the third line, separated by spaces. Collected and
        ' sorted, they must equal the sorted results, so none is lost or written twice.
        Dim l() As String = File.ReadAllLines(DirPath & "data/temp.txt", Text.Encoding.Default)
        Assert.Equal("免费版本中转存数目受限制！", l(0))
        Assert.Contains(Jg()(0), l(2))
        Dim cs As New List(Of String)
        For i As Integer = 2 To l.Length - 1
            cs.AddRange(l(i).Split({" "c}, StringSplitOptions.RemoveEmptyEntries))
        Next
        cs.Sort() : Dim jgb As List(Of String) = Jg() : jgb.Sort()
        Assert.Equal(jgb, cs)
    End Sub

    <Fact>
    Public Sub DoubledPatternsTakeNoWordOfAnotherPattern()
        Xz("叠字\ABC")
        Assert.NotEmpty(Jg())
        ' ABC needs three different characters. AABC needs an equal first pair and two characters
        ' that each differ from their left neighbour.
        Assert.All(Jg(), Sub(c) Assert.True(c(0) <> c(1) AndAlso c(1) <> c(2) AndAlso c(0) <> c(2), c))
        Xz("叠字\AABC")
        Assert.NotEmpty(Jg())
        Assert.All(Jg(), Sub(c) Assert.True(c(0) = c(1) AndAlso c(1) <> c(2) AndAlso c(2) <> c(3), c))
    End Sub

    <Fact>
    Public Sub SentenceKindsEachFindTheirSentences()
        Xz("词性\句子")
        Dim n As Integer = Jg().Count
        Dim m As Integer = 0
        For Each lb As String In {"风光", "意志", "事业", "哲理", "情感", "战争", "时光", "生活", "爱心", "励志"}
            Xz("词性\句子\" & lb)
            Assert.NotEmpty(Jg())
            ' Every category result has a full-width comma, and together the ten categories find
            ' fewer sentences than the whole 句子 list.
            Assert.All(Jg(), Sub(c) Assert.Contains("，", c))
            m += Jg().Count
        Next
        Assert.True(m < n)  '其余的句子留给词句魔方
    End Sub

    <Fact>
    Public Sub FunGroupsListAWordOnce()
        Xz("趣味\动物类\走兽类")
        Assert.NotEmpty(Jg())
        ' The set has the same size as the list only if no word repeats.
        Assert.Equal(Jg().Count, New HashSet(Of String)(Jg()).Count)
    End Sub

    <Fact>
    Public Sub FavouriteRowOffersNoAntonymsOrSynonyms()
        Xz("收藏本")
        DmtmsYN = "DMT"
        Try
            Dj(0)
            ' In DMT mode, a favourites row enables neither the antonym menu nor the synonym menu.
            Assert.False(MeNet.mnuFyc.Enabled OrElse MeNet.mnuJyc.Enabled)
        Finally
            DmtmsYN = "WB"
        End Try
    End Sub
End Class
