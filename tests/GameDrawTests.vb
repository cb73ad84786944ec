Imports System.Reflection

Public Class GameDrawTests
    ''' <summary>
    ''' Each test gets a new FormGame, but the globals it draws from (BackImg, the lock flags, Word)
    ''' are shared and set again in the constructor.
    ''' </summary>
    Private ReadOnly game As New FormGame
    Private ReadOnly w, h As Integer
    Private ReadOnly bm As Bitmap
    Private ReadOnly g As Graphics

    Public Sub New()
        Start()
        w = game.DisplayRectangle.Width : h = game.DisplayRectangle.Height
        bm = New Bitmap(w, h) : g = Graphics.FromImage(bm)
        ' The background is red on top and blue below, so a pixel's colour shows which half of the
        ' picture landed where; with h = 301 the blue starts at row 150.
        BackImg = New Bitmap(w, h) '上红下蓝
        Using gb As Graphics = Graphics.FromImage(BackImg)
            gb.Clear(Color.Red) : gb.FillRectangle(Brushes.Blue, 0, h \ 2, w, h - h \ 2)
        End Using
        BackDhzs = 1 : BackMoveWay = BackMoveWayLb.原地不动 : CxFs = "词目"
        ' Only the back layer is unlocked, so DrawDmt paints the background alone unless a test
        ' unlocks more.
        BackLockYN = False : ForeLockYN = True : TextLockYN = True : PartLockYN = True : ZjLockYN = True
    End Sub

    ''' <summary>
    ''' Colours are compared as ARGB integers because Color equality also compares names, and
    ''' Color.Red is not equal to the same colour read back from a bitmap.
    ''' </summary>
    Private Function Ys(ByVal x As Integer, ByVal y As Integer) As Integer
        Return bm.GetPixel(x, y).ToArgb
    End Function

    ''' <summary>
    ''' The protected mouse handler is invoked by name through reflection to simulate a left click
    ''' at (x, y).
    ''' </summary>
    Private Sub Shu(ByVal nm As String, ByVal x As Integer, ByVal y As Integer)
        GetType(Control).GetMethod(nm, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(game, {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
    End Sub

    <Fact>
    Public Sub LayerIsDrawnOnlyWhileItsLockIsDown()
        BackLockYN = True
        game.DrawDmt(g)
        ' A new Bitmap starts as transparent zero, so opaque black here means DrawDmt laid its own
        ' black ground and skipped the locked background.
        Assert.Equal(Color.Black.ToArgb, Ys(5, 5))
        BackLockYN = False
        Word.cm = "一心一意"
        game.DrawDmt(g)
        Assert.Equal(Color.Red.ToArgb, Ys(5, 5))
        ' The text layer is still locked, so row 70 in the middle shows plain background.
        Assert.Equal(Color.Red.ToArgb, Ys(w \ 2, 70))
        TextLockYN = False
        game.DrawDmt(g)
        Dim wz As Integer = 0
        For x As Integer = 0 To w - 1
            If Ys(x, 70) <> Color.Red.ToArgb Then wz += 1
        Next
        ' Once text is drawn on row 70, some pixels there differ from red, but no more than half
        ' the width.
        Assert.InRange(wz, 10, w \ 2)
    End Sub

    <Fact>
    Public Sub EveryTransitionEndsInTheWholePicture()
        For Each way As BackMoveWayLb In [Enum].GetValues(GetType(BackMoveWayLb))
            BackMoveWay = way
            game.DrawDmt(g)
            ' For any moving transition, the first frame must not already show the picture at both
            ' sample points.
            If way <> BackMoveWayLb.原地不动 Then Assert.False(Ys(5, 5) = Color.Red.ToArgb AndAlso Ys(w \ 2, h \ 4) = Color.Red.ToArgb, way.ToString)
            ' Thirty more frames have to bring trbc to 1.0, with the picture whole and not
            ' flipped.
            For t As Integer = 1 To 30
                game.DrawDmt(g)
            Next
            Assert.Equal(1.0, FormGame.trbc)
            For Each pt As Point In {New Point(5, 5), New Point(w - 5, 5), New Point(w \ 2, h \ 4)}
                Assert.Equal(Color.Red.ToArgb, Ys(pt.X, pt.Y))
            Next
            ' The bottom corners must be blue, so a flipping transition ends upright.
            Assert.Equal(Color.Blue.ToArgb, Ys(5, h - 5))
            Assert.Equal(Color.Blue.ToArgb, Ys(w - 5, h - 5))
        Next
    End Sub

    <Fact>
    Public Sub ParticlesStayAboutTheWindowAndComeBack()
        ' The flower and leaf builders take the area from w0 and h0, so these are set first.
        Dim dp As New DownPartImg With {.w0 = w, .h0 = h}
        For Each lb As PartWay In {PartWay.rain, PartWay.snow, PartWay.lover, PartWay.ball, PartWay.circle, PartWay.fire, PartWay.flower, PartWay.leaf}
            Select Case lb
                Case PartWay.rain : ModImg.GetRainArr(w, h)
                Case PartWay.snow : ModImg.GetSnowArr(w, h)
                Case PartWay.lover : ModImg.GetHeartArr(w, h)
                Case PartWay.ball : ModImg.GetBallArr(w, h)
                Case PartWay.circle : ModImg.GetHxBallArr(w, h)
                Case PartWay.fire : ModImg.GetFireArr(w, h)
                Case PartWay.flower : dp.GetFlowerArr()
                Case PartWay.leaf : dp.GetLeafArr()
            End Select
            PartName = lb
            ' After 400 steps each particle must still be near the window, so particles that leave
            ' are brought back rather than drifting away.
            For t As Integer = 1 To 400
                FormGame.MoveLz(PartImgSz, w, h)
            Next
            For Each p As PartImg In PartImgSz
                Assert.InRange(p.x, -250, w + 250)
                Assert.InRange(p.y, -h, h + 100)
            Next
        Next
        ' After the runs, particles must be marked as ready and the particle layer left unlocked.
        Assert.True(PartImgDown)
        Assert.False(PartLockYN)
        ' The last slot must hold an image, so the builders fill the array up to its upper bound.
        Assert.NotNull(PartImgSz(UBound(PartImgSz)).img)
    End Sub

    <Fact>
    Public Sub MagicSquareClickSlidesTheRowThenMouseUpSolvesIt()
        ' Rows 0 to 15 are the 4×4 cells: column 0 holds the character, 1 its home index, 2 the
        ' colour and 4 a key. Row 16 holds zeros in columns 0 to 3.
        ReDim WordInfor(16, 4)
        For m As Integer = 0 To 15
            ' For m = 0..3, j = 1,2,3,0, so the first row reads 意一三心, one place left of 心意一三.
            Dim j As Integer = If(m < 4, (m + 1) Mod 4, m) '首行左移了一格
            WordInfor(m, 0) = "心意一三"(j Mod 4) : WordInfor(m, 1) = j
            WordInfor(m, 2) = "0,255,0" : WordInfor(m, 4) = "k" & m
        Next
        For r As Integer = 0 To 3
            WordInfor(16, r) = 0
        Next
        fy0 = 1 : Szcy = {DcJmJmZf("心心心心", 1, YSMM)}
        game.Text = "五词魔方" : PartLockYN = True
        Dim s As Integer = Math.Min(w, h) \ 6
        ' The cells are s wide and the grid is centred, so x lies three-quarters into the second
        ' column and y at the middle of the first row.
        Dim x As Integer = (w - 4 * s) \ 2 + s + s * 3 \ 4, y As Integer = (h - 4 * s) \ 2 + s \ 2
        Shu("OnMouseDown", x, y)
        For m As Integer = 0 To 3
            Assert.Equal(CStr(m), WordInfor(m, 1))
            Assert.Equal("k" & m, WordInfor(m, 4))
        Next
        ' One press rotates the first row back into place, carrying each cell's index and key with
        ' it.
        Assert.Equal("心意一三", WordInfor(0, 0) & WordInfor(1, 0) & WordInfor(2, 0) & WordInfor(3, 0))
        Shu("OnMouseUp", x, y)
        ' Solving starts the flower particles and unlocks their layer.
        Assert.Equal(PartWay.flower, PartName)
        Assert.False(PartLockYN)
        PartLockYN = True '飞花不遮格子
        game.DrawDmt(g)
        ' The cell colour "0,255,0" has the same ARGB as Color.Lime, and this point lies inside a
        ' cell of the first row.
        Assert.Equal(Color.Lime.ToArgb, Ys(x - s \ 4, y - s \ 3))
    End Sub

    <Fact>
    Public Sub CoupletShowsItsBackgroundAndTheWordOnTheBanner()
        CxFs = "对联词展" : Word.cm = "一心一意"
        ' GetDlczWP sets the couplet background into both SjBackImg and BackImg, and puts the
        ' banner into ForeCtrl.
        GetDlczWP()
        TextLockYN = True
        Assert.Equal(SjBackImg.GetPixel(5, 5), BackImg.GetPixel(5, 5))
        game.DrawDmt(g)
        Assert.Equal(SjBackImg.GetPixel(5, 5).ToArgb, Ys(5, 5))
        ' The banner is drawn centred, and yellow pixels (high red and green, low blue) count as
        ' its lettering.
        Dim x0 As Integer = (w - ForeCtrl.Width) \ 2, y0 As Integer = (h - ForeCtrl.Height) \ 2, hs As Integer = 0
        For x As Integer = x0 To x0 + ForeCtrl.Width - 1
            For y As Integer = y0 To y0 + ForeCtrl.Height - 1
                Dim c As Color = bm.GetPixel(x, y)
                If c.R > 200 AndAlso c.G > 200 AndAlso c.B < 80 Then hs += 1
            Next
        Next
        Assert.True(hs > 50)  '横批上的黄字
    End Sub

    <Fact>
    Public Sub DesktopItemsAskForAWallpaperThenWriteTheWordsInColumns()
        ' The user's list file is saved as bytes and written back in Finally, whatever the test
        ' does to it.
        Dim scb As String = DirPath & "data\scb.txt", bak() As Byte = File.ReadAllBytes(scb)
        Dim zm As String = Path.GetTempPath() & "zm.bmp"
        Dim yzm As Object = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Control Panel\Desktop", "Wallpaper", Nothing)  '本机原桌面
        ' With the wallpaper key removed, there is no wallpaper to read, which gives the prompt
        ' below.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Control Panel\Desktop\", False)
        Try
            MeGame.rnuBjzm.Enabled = True : MeGame.rnuCjzm.Enabled = True
            MeGame.rnuBjzm.PerformClick()
            Assert.Equal("请先设置好桌面背景图!", MeNet.RichTextBox1.Text)
            File.WriteAllText(scb, "甲" & vbCrLf & vbCrLf & "乙" & vbCrLf, Text.Encoding.GetEncoding("gb2312"))  '空行后的词句不丢
            ' Action 20 records a wallpaper path, and that file does not exist.
            SystemParametersInfo(20, 0, Path.GetTempPath() & "zm无.bmp", 3)
            Word.cm = "缺图测试"
            MeGame.rnuCjzm.PerformClick()
            Assert.Equal("请先设置好桌面背景图!", MeNet.RichTextBox1.Text)
            Using b As New Bitmap(SCREEN_W, SCREEN_H), gb As Graphics = Graphics.FromImage(b)
                gb.Clear(Color.White)
                b.Save(zm)
            End Using
            SystemParametersInfo(20, 0, zm, 3)
            Word.cm = "桌面测试"
            MeGame.rnuCjzm.PerformClick()
            Dim wz As Integer = 0
            ' The words are written into a copy named zm_word.bmp, and the 180 px by 61 px strip
            ' at the top right must contain them below the numbering.
            Using b As New Bitmap(Path.GetTempPath() & "zm_word.bmp")
                For x As Integer = SCREEN_W - 180 To SCREEN_W - 1
                    For y As Integer = 40 To 100
                        If b.GetPixel(x, y).ToArgb <> Color.White.ToArgb Then wz += 1
                    Next
                Next
            End Using
            Assert.True(wz > 50)  '字在序号之下
            ' The blank line is gone, and each word clicked is appended, including 缺图测试, which was
            ' clicked when no wallpaper image could be read.
            Assert.Equal({"甲", "乙", "缺图测试", "桌面测试"}, File.ReadAllLines(scb, Text.Encoding.GetEncoding("gb2312")))
        Finally
            File.WriteAllBytes(scb, bak)
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Control Panel\Desktop\", False)
            ' The user's original wallpaper value is restored if there was one.
            If yzm IsNot Nothing Then SystemParametersInfo(20, 0, yzm, 3)
            For Each f As String In Directory.GetFiles(Path.GetTempPath(), "zm*.bmp") : File.Delete(f) : Next
        End Try
    End Sub

    <Fact>
    Public Sub SimplestAndMiniModesAreStoredAndAutoPlayFollowsTheSetting()
        ' The config file and the message text are backed up because choosing a mode writes to
        ' both.
        Dim cfg As String = DirPath & "data\config.xml", bak As String = File.ReadAllText(cfg), zt As String = MeNet.RichTextBox1.Text
        Try
            AutoMusicYN = False
            Dim fs As New FormSet
            fs.RadioZjms.Checked = True
            Assert.Equal("ZJS", DmtmsYN)
            Assert.Equal("ZJS", ReadXml(cfg, "是否多媒体", "title"))
            ' With AutoMusicYN off, 最简 mode turns off autoStart; it is switched back on so the
            ' next step shows that WB mode turns it off too.
            Assert.False(MyPlayer.settings.autoStart)
            MyPlayer.settings.autoStart = True
            fs.RadioXwbms.Checked = True
            Assert.Equal("WB", DmtmsYN)
            Assert.Equal("WB", ReadXml(cfg, "是否多媒体", "title"))
            Assert.False(MyPlayer.settings.autoStart)
            ' WB mode also keeps the game window hidden and disables mnuCqbj.
            Assert.False(MeGame.Visible)
            Assert.False(MeNet.mnuCqbj.Enabled)
        Finally
            File.WriteAllText(cfg, bak) : MeNet.RichTextBox1.Text = zt
        End Try
    End Sub
End Class
