Imports System.Drawing.Imaging

''' <summary>手工配置媒体窗口 ImgBrows：效果、粒子、文字，及媒体配置（image\名.tif）的保存与读回</summary>
Public Class ImgBrowsTests
    Public Sub New()
        Start()
        ' DoEvents handles the pending messages of the shown window before any test sets the text
        ' of its boxes.
        MeImg.Show()
        Application.DoEvents()
    End Sub

    '在 tempImg 中画一幅纯色图
    Private Shared Function Ht(ByVal mc As String, ByVal ys As Color, ByVal gs As ImageFormat) As String
        ' Writes a 40×30 image of one color to tempImg under name mc in format gs and returns the
        ' path. FileMode.Create overwrites an earlier file of the same name. The Using block
        ' closes the stream before the path is returned, so callers can open the file again.
        Dim lj As String = DirPath & "tempImg\" & mc
        Using bmp As New Bitmap(40, 30), g As Graphics = Graphics.FromImage(bmp), fs As New FileStream(lj, FileMode.Create)
            g.Clear(ys)
            bmp.Save(fs, gs)
        End Using
        Return lj
    End Function

    <Fact>
    Public Sub EffectAndParticleBoxesSetWhatTheGameWindowDraws()
        MeImg.mnuBjQj.Text = "背景"
        ' With the box on 背景, choosing each mnuComb item by its text must set BackMoveWay to the
        ' enum member of the same name, so the item texts must match the member names exactly.
        For Each s As String In MeImg.mnuComb.Items
            MeImg.mnuComb.Text = s
            Assert.Equal(s, BackMoveWay.ToString)
        Next
        ' 左右对接 is left as the last background choice before switching to 前景. The foreground
        ' choices must then drive ForeMoveWay only, BackMoveWay must keep 左右对接, and switching back
        ' must show it in the box again.
        MeImg.mnuComb.Text = "左右对接"
        MeImg.mnuBjQj.Text = "前景"
        Assert.Equal(7, MeImg.mnuComb.Items.Count)
        For Each s As String In MeImg.mnuComb.Items
            MeImg.mnuComb.Text = s
            Assert.Equal(s, ForeMoveWay.ToString)
        Next
        Assert.Equal(BackMoveWayLb.左右对接, BackMoveWay)
        MeImg.mnuBjQj.Text = "背景"
        Assert.Equal("左右对接", MeImg.mnuComb.Text)
        ' lz follows the first eight mnuComb2 items in order, so reordering those items breaks the
        ' index-by-index comparison below.
        Dim lz() As PartWay = {PartWay.flower, PartWay.snow, PartWay.leaf, PartWay.circle, PartWay.rain, PartWay.fire, PartWay.lover, PartWay.ball}
        For i As Integer = 0 To 7
            MeImg.mnuComb2.Text = MeImg.mnuComb2.Items(i)
            Assert.Equal(lz(i), PartName)
            Assert.False(PartLockYN)
            ' Every choice after the first must leave an image of positive width in PartImgSz(0).
            If i > 0 Then Assert.True(PartImgSz(0).img.Width > 0)   '飞花的图由 DownPartImg 画
        Next
        ' 无 is the one choice that sets PartWay.粒子 and locks the particles, the opposite of the
        ' eight choices above.
        MeImg.mnuComb2.Text = "无"
        Assert.Equal(PartWay.粒子, PartName)
        Assert.True(PartLockYN)
    End Sub

    <Fact>
    Public Sub TextEditorChangesTheMeaningAfterACancel()
        CxFs = "字数"
        Word.cy = "旧解释"
        ' mnuJs fills TextBox1 from Word.cy. Cancelling and reopening checks that a cancel does
        ' not stop the next edit from being saved by ButtonWc.
        MeImg.mnuJs.PerformClick()
        Assert.Equal("旧解释", MeImg.TextBox1.Text)
        MeImg.ButtonQx.PerformClick()
        MeImg.mnuJs.PerformClick()
        MeImg.TextBox1.Text = "新解释"
        MeImg.ButtonWc.PerformClick()
        Assert.Equal("新解释", Word.cy)
        Assert.Equal("信息已更改！", MeNet.RichTextBox1.Text)
        ' After saving, the change message is shown and MenuStrip1 is enabled again.
        Assert.True(MeImg.MenuStrip1.Enabled)
        ' In 英语 mode the editor text includes Word.cm, so replacing glad with happy there must
        ' also change Word.cm.
        CxFs = "英语" : Word.cm = "glad" : Word.py = "ɡlæd|"
        MeImg.mnuJs.PerformClick()
        MeImg.TextBox1.Text = MeImg.TextBox1.Text.Replace("glad", "happy")
        MeImg.ButtonWc.PerformClick()
        Assert.Equal("happy", Word.cm)  '英语词目也可改
        CxFs = "字数"
    End Sub

    <Fact>
    Public Sub PictureCategoryListsItsPicturesOfTheImageList()
        Dim lj As String = vbLf & "http://www.imgsource.example/source/imagezy/"
        ' Each entry is a line break followed by a path whose file-name prefix decides the group.
        ' 背景 must list only the BJZHC picture, and 前景 must list the QJZHC and OJZHC ones. The
        ' BJZSM picture appears in neither list.
        ImgTpList.AddRange({lj & "BJZHC_桃花.jpg", lj & "QJZHC_荷花.png", lj & "OJZHC_梅花.gif", lj & "BJZSM_松树.jpg"})
        Try
            MeImg.mnuBjQj.Text = "背景"
            MeImg.mnuDtJt.Text = "静态"
            MeImg.mnuZwhc.PerformClick()
            Dim ym As String = File.ReadAllText(DirPath & "data/tphtm.htm")
            ' The written page points the picture at the imageslt folder instead of the imagezy
            ' folder it was listed under.
            Assert.Contains("/source/imageslt/BJZHC_桃花.jpg""", ym)
            Assert.DoesNotContain("荷花", ym)
            Assert.DoesNotContain("松树", ym)
            MeImg.mnuBjQj.Text = "前景"
            MeImg.mnuZwhc.PerformClick()
            ym = File.ReadAllText(DirPath & "data/tphtm.htm")
            Assert.Contains("荷花", ym)
            Assert.Contains("梅花", ym)
            Assert.DoesNotContain("桃花", ym)
        Finally
            ' ImgTpList is emptied and 背景 restored here, so later tests see neither the added
            ' entries nor the foreground setting.
            ImgTpList.Clear()
            MeImg.mnuBjQj.Text = "背景"
        End Try
    End Sub

    <Fact>
    Public Sub MusicListComesFromTheSite()
        ' While Zx runs, the music menu must leave the message box empty and write a page linking
        ' 梅花三弄.wma. After Zx has ended, the same click must report the read failure.
        SiteTests.Zx(Sub()
                         MeNet.RichTextBox1.Text = ""
                         MeImg.mnuSy_yq.PerformClick()
                         Assert.Equal("", MeNet.RichTextBox1.Text)
                         Assert.Contains(">梅花三弄.wma</a>", File.ReadAllText(DirPath & "data/tphtm.htm"))
                     End Sub)
        MeImg.mnuSy_yq.PerformClick()
        Assert.Equal("读远程资源失败！", MeNet.RichTextBox1.Text)
    End Sub

    <Fact>
    Public Sub SavedCardComesBackWhenTheWordIsClickedAgain()
        Xz("字数\4字")
        Dim n As Integer = Jg().IndexOf("一心一意")
        ' With DmtmsYN at DMT, saving the card writes image\<ID>.tif for the clicked word, and
        ' clicking the word again reads it back.
        DmtmsYN = "DMT"
        Dim pzwj As String = Nothing
        Try
            Dj(n)
            pzwj = DirPath & "image\" & Word.ID & ".tif"
            ' A red background and a blue foreground let the reload be checked by pixel color
            ' alone.
            BackImgBdPath = Ht("bj.bmp", Color.Red, ImageFormat.Bmp)
            BackImg = GetImgForArray(BackImgBdPath)
            BackDhzs = 1
            ForeImgBdPath = Ht("qj.png", Color.Blue, ImageFormat.Png)
            ForeImgWebPath = ForeImgBdPath
            ForeImg = GetImgForArray(ForeImgBdPath)
            ForeDhzs = 1
            fx = 7 : fy = 8 : fw = 40 : fh = 30
            MeImg.mnuBjQj.Text = "背景"
            MeImg.mnuComb.Text = "圆形展开"
            MeImg.mnuBjQj.Text = "前景"
            MeImg.mnuComb.Text = "缓降"
            MeImg.mnuComb2.Text = "下雪"
            ' The music URL carries a query with &, and the texts contain & too. The asserts after
            ' the reload require all of them to come back unchanged.
            MyPlayer.URL = DirPath & "tempImg\梅花三弄.wma?a=1&b=2"
            Word.cy = "专心 & 一意"
            Word.userName = "甲&乙"
            MeImg.mnuPzgx.PerformClick()
            Assert.Equal("保存成功!", MeNet.RichTextBox1.Text)
            Assert.True(File.Exists(pzwj))

            ' Every saved setting is cleared before the second click, so the values asserted
            ' afterwards can only come from the card file.
            BackImg = Nothing : ForeImg = Nothing : BackMoveWay = 0 : ForeMoveWay = 0 : fx = 0
            MeImg.mnuComb2.Text = "无"
            MyPlayer.URL = Nothing
            Word.cy = "" : Word.userName = ""
            Dj(n)
            Assert.Equal(Color.Red.ToArgb, BackImg.GetPixel(1, 1).ToArgb)
            Assert.Equal(BackMoveWayLb.圆形展开, BackMoveWay)
            Assert.Equal(Color.Blue.ToArgb, ForeImg.GetPixel(1, 1).ToArgb)
            Assert.Equal(BackMoveWayLb.缓降, ForeMoveWay)
            Assert.Equal(New Single() {7, 8, 40, 30}, New Single() {fx, fy, fw, fh})
            Assert.Equal(PartWay.snow, PartName)
            Assert.False(PartLockYN)
            Assert.EndsWith("梅花三弄.wma?a=1&b=2", MyPlayer.URL)
            Assert.Equal("专心 & 一意", Word.cy)
            Assert.Equal("一心一意", Word.cm)
            Assert.Equal("甲&乙", Word.userName)
            MeImg.mnuPzgx.PerformClick()
            Assert.Equal("保存成功!", MeNet.RichTextBox1.Text)
            ' The card is saved again from the reloaded state, and only ForeImg is cleared. The
            ' next click must still restore the blue foreground.
            ForeImg = Nothing
            Dj(n)
            Assert.Equal(Color.Blue.ToArgb, ForeImg.GetPixel(1, 1).ToArgb)
        Finally
            ' DmtmsYN is put back to WB, and the card is deleted along with every tempImg file
            ' whose name starts with the word's ID.
            DmtmsYN = "WB"
            If pzwj IsNot Nothing Then File.Delete(pzwj)
            For Each f As String In Directory.GetFiles(DirPath & "tempImg", Word.ID & "*.*")
                File.Delete(f)   '读回时写出的背景、前景
            Next
        End Try
    End Sub
End Class
