
''' <summary>词展：树上开字幕条，歌词的读入与查找，词展文字按词展模式、词展内容选取</summary>
Public Class LrcTests
    Public Sub New()
        Start()
    End Sub

    '等到条件成立，最多 10 秒
    Private Shared Sub Dd(ByVal tj As Func(Of Boolean))
        ' Polls tj every 20 ms while handling window messages, so form timers and painting keep
        ' running. The wait ends when tj is True or after 10 seconds without failing, which is why
        ' callers assert afterwards.
        Dim sw As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
        Do Until tj() OrElse sw.ElapsedMilliseconds > 10000
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    <Fact>
    Public Sub CzFromTreeShowsTextStripUntilEnded()
        ' Selecting node 15 and then its first child must open FormLrc and put CxFs into 词展.
        Dim gen As TreeNode = MeNet.TreeView1.Nodes(15)
        MeNet.TreeView1.SelectedNode = gen
        MeNet.TreeView1.SelectedNode = gen.Nodes(0)
        Dim lrc As Form = Application.OpenForms("FormLrc")
        Assert.NotNull(lrc)
        Assert.Equal("词展", CxFs)
        Dd(Function() lrc.BackgroundImage IsNot Nothing)
        ' The strip's background image must span the full SCREEN_W.
        Assert.Equal(SCREEN_W, lrc.BackgroundImage.Width)
        ' Clearing czYN must make the form dispose itself within the wait.
        czYN = False
        Dd(Function() lrc.IsDisposed)
        Assert.True(lrc.IsDisposed)
    End Sub

    <Fact>
    Public Sub LyricTimeLinesAreReadOthersSkipped()
        ' The [ti:] line is skipped. Each timed line keeps its tag and gains > before its text,
        ' and its mm:ss.xx becomes seconds: 01:06.50 gives 60 + 6.5 = 66.5. LrcBj gets "0" for
        ' each line.
        ModLrc.GetLrc({"[ti:梅花三弄]", "[00:03.00]凌寒独自开", "[01:06.50]遥知不是雪"})
        Assert.Equal(New Single() {3, 66.5}, ModLrc.LrcHx)
        Assert.Equal(New String() {"[00:03.00]>凌寒独自开", "[01:06.50]>遥知不是雪"}, ModLrc.LrcGc)
        Assert.Equal(New String() {"0", "0"}, ModLrc.LrcBj)
    End Sub

    <Fact>
    Public Sub FindTimePointGivesTheLineStartedLast()
        Dim hx() As Single = {0.5, 3, 6}
        ' The result is -1 before the first start time. Otherwise it is the line whose start time
        ' was passed last: 5.9 lies between 3 and 6 and gives 1, and 30 lies past the last start
        ' and gives 2.
        Assert.Equal(-1, ModLrc.FindTimePoint(0.2, hx, 0))
        Assert.Equal(1, ModLrc.FindTimePoint(5.9, hx, 0))
        Assert.Equal(2, ModLrc.FindTimePoint(30, hx, 0))
    End Sub

    <Fact>
    Public Sub CzTextFollowsModeAndContent()
        ' Both settings are saved here and restored in Finally, because the test changes them.
        Dim ms As String = AutoYycz, nr As String = Cznr, wz As String = Nothing
        Try
            AutoYycz = "zw" : Cznr = "dc" : ModXzch.GetCzText(wz)
            Assert.True(Len(wz) >= 3 AndAlso InStr(wz, "，") = 0, wz)   '词：三字以上无逗号
            Cznr = "jz" : ModXzch.GetCzText(wz)
            Assert.Contains("，", wz)                                      '句子
            Cznr = "yy" : ModXzch.GetCzText(wz)
            Assert.EndsWith(vbCrLf, wz)                                    '名言按 "/" 分行
            AutoYycz = "yw" : Cznr = "dc" : ModXzch.GetCzText(wz)
            Assert.Matches("^[A-Za-z]+" & vbCrLf & ".+", wz)               '英语单词与解释
            ' wz is reset to Nothing first, so the Null assert shows that GetCzText leaves it
            ' unset in mode no.
            AutoYycz = "no" : wz = Nothing : ModXzch.GetCzText(wz)
            Assert.Null(wz)                                                '无词展：字幕条查找失败
        Finally
            AutoYycz = ms : Cznr = nr
        End Try
    End Sub
End Class
