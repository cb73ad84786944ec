Imports System.Drawing.Imaging
Imports System.Net
Imports System.Text

''' <summary>站点替身开着时读网站的作业，及断网时它们的提示</summary>
Public Class SiteTests
    ''' <summary>
    ''' A random folder under temp, filled once by the shared constructor and passed to Site.Zd.Ks
    ''' in Zx.
    ''' </summary>
    Private Shared wjj As String   '测试站点文件夹

    Public Sub New()
        Start()
    End Sub

    Shared Sub New()
        ' Runs once before the first SiteTests instance. Each file is stored under a path that
        ' starts with a host name, followed by the request path.
        wjj = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Xwj("www.wordsite.example/telvivik/telvivik.txt", Gb("1.2"))
        Xwj("www.site.example/telvivik/cygs/一心一意.txt", Gb("专心致志。"))
        Xwj("www.musicdata.example/AutoMv/data/器乐.txt", Gb("梅花三弄.wma" & vbCrLf))
        Dim mc As New StringBuilder
        ' The JPEG is saved once, and the same bytes from ms are written under all eleven names.
        ' BackImg.txt lists those names, one per line.
        Using ms As New MemoryStream, bmp As New Bitmap(40, 25), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.Red)
            bmp.Save(ms, ImageFormat.Jpeg)
            For i As Integer = 1 To 11
                mc.AppendLine("BJFGT_图" & i)
                Xwj("www.imgsource.example/source/imagezy/BJFGT_图" & i & ".jpg", ms.ToArray)
            Next
        End Using
        Xwj("www.imgsource.example/telvivik/BackImg.txt", Gb(mc.ToString))
    End Sub

    '在测试文件夹中写一个站点文件
    Private Shared Sub Xwj(ByVal lj As String, ByVal bt() As Byte)
        ' Creates any missing folders on the way before writing, so nested request paths can be
        ' stored directly.
        Dim wj As String = Path.Combine(wjj, lj)
        Directory.CreateDirectory(Path.GetDirectoryName(wj))
        File.WriteAllBytes(wj, bt)
    End Sub

    '开站点替身，网络请求经它代理，做完 zy 后复原
    Friend Shared Sub Zx(ByVal zy As Action)
        ' Port 0 is passed in, and the port actually used is read back from LocalEndpoint. The
        ' default web proxy then points at that port. Finally restores the previous proxy and
        ' stops the listener even when zy throws, so later tests run offline again.
        Dim tl As Sockets.TcpListener = Site.Zd.Ks(0, wjj)
        Dim jdl As IWebProxy = WebRequest.DefaultWebProxy
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & CType(tl.LocalEndpoint, IPEndPoint).Port & "/")
        Try
            zy()
        Finally
            WebRequest.DefaultWebProxy = jdl
            tl.Stop()
        End Try
    End Sub

    Private Shared Function Gb(ByVal s As String) As Byte()
        ' Site text files are stored as GB2312 bytes.
        Return Encoding.GetEncoding("gb2312").GetBytes(s)
    End Function

    <Fact>
    Public Sub OnlineVersionAndIdiomStoryComeFromTheSite()
        Zx(Sub()
               ' With the site answering, NetBbh reads 1.2 and the 一心一意 story is appended to the
               ' message box. 高兴 has no story file, so it gives the read failure.
               Assert.True(NetLinked())
               Assert.Equal(1.2, NetBbh)
               MeNet.mnuCydg.Enabled = True
               Word.cm = "一心一意"
               MeNet.mnuCydg.PerformClick()
               Assert.EndsWith("成语典故：专心致志。", MeNet.RichTextBox1.Text)
               Word.cm = "高兴"
               MeNet.mnuCydg.PerformClick()
               Assert.Equal("读数据失败！", MeNet.RichTextBox1.Text)
           End Sub)
    End Sub

    <Fact>
    Public Sub ManualPictureSearchSetsASitePicture()
        Zx(Sub()
               ' NetLinkYN is forced True so the picture code reads from the site, and it is reset
               ' in Finally for later tests.
               NetLinkYN = True
               Try
                   GetSjBackImgName()
                   Assert.Equal(11, SjBackImgLb.Count)
                   BackImgType = BackImgSelectType.本站图片
                   BackImg = Nothing
                   MeNet.mnuSgSt.PerformClick()
                   ' JPEG does not keep exact colors, so the loaded red picture is checked by a
                   ' high red value and a low green value.
                   Assert.True(BackImg.GetPixel(1, 1).R > 200 AndAlso BackImg.GetPixel(1, 1).G < 50)
               Finally
                   NetLinkYN = False
               End Try
           End Sub)
    End Sub

    <Fact>
    Public Sub BackgroundMusicIsASongOfTheSiteList()
        ' Inside Zx, the song from the site list comes back as a full URL. Outside it,
        ' getMusicFile gives Nothing.
        Zx(Sub() Assert.Equal("http://www.media-host.example/AutoMv/music/梅花三弄.wma", getMusicFile()))
        Assert.Null(getMusicFile())
    End Sub

    <Fact>
    Public Sub OnlineStartWithoutPictureNamesFallsBackToTheDefault()
        SjBackImgLb.Clear()
        BackImg = Nothing
        NetLinkYN = True
        Try
            ' With no picture names listed and NetLinkYN True, GetSjBackImg must still set some
            ' BackImg.
            GetSjBackImg()
            Assert.NotNull(BackImg)
        Finally
            NetLinkYN = False
        End Try
    End Sub

    <Fact>
    Public Sub WordMusicPausesResumesAndStops()
        Xz("字数\4字")
        DmtmsYN = "DMT" : AutoMusicYN = True
        Try
            FormGame.srcBitmap = New Bitmap(8, 8)  '上一个词的乐谱
            ' Only the click runs inside Zx. Pause, resume and stop are checked afterwards without
            ' the site, and stopping disables mnuStop.
            Zx(Sub() Dj(0))
            Assert.Equal(WMPLib.WMPPlayState.wmppsPlaying, MyPlayer.playState)
            MeNet.mnuPlay.PerformClick()
            Assert.Equal(WMPLib.WMPPlayState.wmppsPaused, MyPlayer.playState)
            MeNet.mnuPlay.PerformClick()
            Assert.Equal(WMPLib.WMPPlayState.wmppsPlaying, MyPlayer.playState)
            MeNet.mnuStop.PerformClick()
            Assert.Equal(WMPLib.WMPPlayState.wmppsStopped, MyPlayer.playState)
            Assert.False(MeNet.mnuStop.Enabled)
            MeGame.rnuSsYp.PerformClick()
            ' By this point Zx has ended, so the game window's search reports that there is no
            ' network.
            Assert.Equal("网络不通无法找！", MeNet.RichTextBox1.Text)
        Finally
            DmtmsYN = "WB" : AutoMusicYN = False
        End Try
    End Sub

    <Fact>
    Public Sub WebExplanationStopsAtTheLicenceCheck()
        MeNet.mnuWljs.Enabled = True
        Word.cm = "一心一意"
        MeNet.mnuWljs.PerformClick()
        ' RegYN is False here, so the web explanation shows the unregistered message instead of
        ' searching.
        Assert.Equal("未注册时用IE人工搜索！", MeNet.RichTextBox1.Text)
    End Sub

    <Fact>
    Public Sub OfflineStoryAndSitePictureShowTheirMessages()
        Word.cm = "一心一意"
        MeNet.mnuCydg.Enabled = True
        ' Without Zx, the same story request fails, and the site-picture search reports that no
        ' picture was found.
        MeNet.mnuCydg.PerformClick()
        Assert.Equal("读数据失败！", MeNet.RichTextBox1.Text)
        BackImgType = BackImgSelectType.本站图片
        MeNet.mnuSgSt.PerformClick()
        Assert.Equal("没找到图片！", MeNet.RichTextBox1.Text)
    End Sub
End Class
