Imports System.Text

Public Class FormTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so Start runs before every test.
    ''' </summary>
    Public Sub New()
        Start()
    End Sub

    <Fact>
    Public Sub FjSplitsWordIntoPrefixRootSuffixWithMeanings()
        Word.cm = "unhappiness"
        Dim f As New FormMain
        ' The title chosen before Show decides what FormMain does with Word.cm.
        f.Text = "英语单词分解"
        f.Show()
        Dim s As String = f.TextBox1.Text
        f.Close()
        Assert.StartsWith("unhappiness = un + happi + ness", s)
        ' The expected meanings come from FormNet's parallel arrays, looked up by the index of the
        ' affix, so the test follows whatever text those arrays hold.
        Assert.Contains("前缀：un  " & FormNet.yyqzcy(Array.IndexOf(FormNet.yyqzcm, "un")), s)
        Assert.Contains("后缀：ness  " & FormNet.yyhzcy(Array.IndexOf(FormNet.yyhzcm, "ness")), s)
    End Sub

    <Fact>
    Public Sub PjShowsCurrentWordAndSaveAppendsLineToTodaysFile()
        CxFs = "词目"
        WordInfor = New String(,) {{"3", "gāo xìng", "x", "愉快而兴奋。", "glad", "gx", "形容", "偏正", "hh", "4", ""}}
        Word.ID = 3 : Word.py = "gāo xìng" : Word.cm = "高兴" : Word.cy = "愉快而兴奋。"
        MeNet.mnuPj.Enabled = True
        MeNet.mnuPj.PerformClick()
        Assert.True(pjMs)
        Assert.Equal("词性:形容", MePj.Label3.Text)
        Assert.Equal("级别:4", MePj.Label9.Text)
        ' The name is built from the machine code and the date, with no zero-padding, so month 3
        ' gives "-3-".
        Dim fn As String = DirPath & "data\yhpj-" & Jqm & "-" & Today.Year & "-" & Today.Month & "-" & Today.Day & ".txt"
        File.Delete(fn)
        MePj.Button1.PerformClick()
        ' Fields are joined with "+", and empty fields still keep their separator, which gives the
        ' run of "+++".
        Assert.Equal("gāo xìng+高兴+愉快而兴奋。+形容+偏正+++hh+4+", File.ReadAllText(fn, Encoding.Default).TrimEnd())
        File.Delete(fn) : Directory.CreateDirectory(fn)  '写不进时告知，不响成功声
        MePj.Button1.PerformClick()
        Directory.Delete(fn)
        Assert.Equal("保存失败!", MeNet.RichTextBox1.Text)
        ' OnClick is protected, and labels have no PerformClick, so it is called through
        ' reflection.
        Dim dj As Reflection.MethodInfo = GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        dj.Invoke(MePj.Label6, {EventArgs.Empty})
        MePj.TreeView1.SelectedNode = MePj.TreeView1.Nodes(0)
        Assert.Equal("频度:常用－阳性", MePj.Label6.Text)
        dj.Invoke(MePj.Label7, {EventArgs.Empty})  '下一类目清树不改前一选择
        Assert.Equal("频度:常用－阳性", MePj.Label6.Text)
        MePj.Close()
        Assert.False(pjMs)
    End Sub

    <Fact>
    Public Sub RegShowsMachineCodeAndUploadRefusesUnregistered()
        ' This run is not registered, so the machine code is shown and the upload refuses.
        RegCheck()
        Assert.False(RegYN)
        Dim f As New FormMain
        f.Text = "用户注册"
        f.Show()
        Assert.Contains(Jqm, f.TextBox1.Text)
        f.Close()
        Dim xx As String = MeNet.RichTextBox1.Text
        f = New FormMain
        f.Text = "词条编辑上传"
        f.Show()
        Assert.Equal("因故不能上传!", MeNet.RichTextBox1.Text)
        Assert.True(f.IsDisposed)
        MeNet.RichTextBox1.Text = xx '启动测试还要读启动时的消息
    End Sub
End Class
