Imports System.Reflection

''' <summary>娱乐：成语接龙的接龙规则，五词魔方的行列判断，词句竞猜的音码</summary>
Public Class GameTests
    Public Sub New()
        Start()
    End Sub

    '在表格中选首字格 gz 后搜索，返回输入框中的成语
    Private Function Jlss(ByVal gz As String) As String()
        ' The grid row is found by the position of gz in Jg(), so gz must be one of the listed
        ' first-character cells. After the seek click, the text box is split on ASCII commas and
        ' empty pieces are dropped.
        MeNet.DataGridView1.CurrentCell = MeNet.DataGridView1.Rows(Jg().IndexOf(gz)).Cells(0)
        MeNet.mnuSeek.PerformClick()
        Return MeNet.RichTextBox1.Text.Split({","c}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    '每个成语以前一个的末字开头
    Private Sub Jlgz(ByVal cl() As String)
        ' Index 3 is the fourth character, so this check assumes four-character idioms. For
        ' example, 一心一意 followed by 意气风发 passes because both cl(0)(3) and cl(1)(0) are 意. An empty
        ' list or a one-item list passes with nothing checked.
        For i As Integer = 1 To cl.Length - 1
            Assert.Equal(cl(i - 1)(3), cl(i)(0))
        Next
    End Sub

    <Fact>
    Public Sub ChainListFollowsLastCharacters()
        Xz("娱乐\成语接龙\接龙列表")
        Dim cl() As String = Nothing
        ' Every attempt is checked by Jlgz. cl keeps the last attempt, so if all five attempts
        ' come up short, the length assert reports on that last one.
        For i As Integer = 1 To 5  '随机取的成语偶尔接不下去
            cl = Jlss("一x")
            Jlgz(cl)
            If cl.Length >= 5 Then Exit For
        Next
        Assert.True(cl.Length >= 5)
        Assert.StartsWith("一", cl(0))
    End Sub

    <Fact>
    Public Sub RingReturnsToItsStartCharacter()
        Xz("娱乐\成语接龙\环形接龙")
        Dim cl() As String = Jlss("一h")
        Jlgz(cl)
        Assert.Equal(11, cl.Length)  '深度 10，另加收尾的成语
        Assert.StartsWith("一", cl(0))
        Assert.EndsWith("一", cl(10))
        For Each gz As String In Jg()  '每个首字：环中无重复的成语，或请另选字
            cl = Jlss(gz)
            ' A first character that cannot close a ring shows this whole message instead of a
            ' list, so it is skipped rather than split and checked.
            If MeNet.RichTextBox1.Text = "请另选字或增大接龙深度！" Then Continue For
            Jlgz(cl)
            ' The set and the array have the same size only when no idiom appears twice in the
            ' ring.
            Assert.Equal(cl.Length, New HashSet(Of String)(cl).Count)
        Next
    End Sub

    <Fact>
    Public Sub ChainNeedsAHundredIdioms()
        Xz("娱乐\成语接龙\接龙列表")
        Dim sz() As String = Szcy
        ' New String(98) has indexes 0 to 98, so the list holds 99 empty slots, one fewer than a
        ' hundred. The previous array is put back afterwards.
        Szcy = New String(98) {}
        Assert.False(ModXzch.GetBcfCysz(New Collection, True))
        Szcy = sz
    End Sub

    '五词魔方：前 n 格换回原序号 0..n-1（字、序号、颜色三列），再松开鼠标
    Private Sub Mfpl(ByVal n As Integer)
        ' For each target slot t, slots t to 15 are scanned for the cell whose sequence column
        ' reads t, and all three columns of that cell are swapped into slot t. With n = 4, only
        ' slots 0 to 3 are put in order and the rest stay shuffled.
        For t As Integer = 0 To n - 1
            For c As Integer = t To 15
                If Val(WordInfor(c, 1)) <> t Then Continue For
                For l As Integer = 0 To 2
                    Dim x As String = WordInfor(t, l) : WordInfor(t, l) = WordInfor(c, l) : WordInfor(c, l) = x
                Next
            Next
        Next
        ' OnMouseUp is protected, so reflection calls it on MeGame with a left-button release at
        ' 0,0, as if the player let go after the moves.
        GetType(Control).GetMethod("OnMouseUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(MeGame, New Object() {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
    End Sub

    <Fact>
    Public Sub FiveIdiomCubeChecksLinesAndTheHiddenIdiom()
        Xz("娱乐\五词魔方")
        Mfpl(4)
        Assert.Equal("1", WordInfor(16, 0))  '第一行成语排好
        Assert.True(PartLockYN)
        Mfpl(16)
        Assert.False(PartLockYN)  '四行排好，共用字组成 Szcy 中的成语：放花
        Assert.Equal(PartWay.flower, PartName)
    End Sub

    <Fact>
    Public Sub GuessByPinyinInitials()
        Xz("娱乐\词句竞猜")
        Dj(0)
        Dim cm As String = WordInfor(0, 1)
        ' CM is matched in its stored ciphered form, so the cell text goes through DcJmJmZf with
        ' mode 1 first. The YM that is found is then typed back in upper case.
        DataSeek(DirPath & "data\hzck.mdb", "hzck", "select YM from hzck where (CM = ?)", DcJmJmZf(cm, 1, YSMM))
        Ss("zzzz")
        Assert.Equal("", MeNet.RichTextBox1.Text)
        Assert.Null(Word.cm)
        Ss(UCase(MdbRow(0)))
        Assert.Equal(cm, Word.cm)
        Assert.Equal(WordInfor(0, 2), Word.py)
    End Sub
End Class
