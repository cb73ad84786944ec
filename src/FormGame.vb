' Runs an animated display window whose background thread draws a layered frame roughly every mfR
' milliseconds into a shared BufferedGraphics and, while media plays, calls back to the UI thread
' to draw a progress bar and track lyrics. Mouse and key handlers change shared state such as the
' WordInfor grid, the jlMj/ylWz pairing tables, the arrow direction and speed, and the drag
' offsets, and the drawing layers pick up those changes on the next frame. Lock flags such as
' BackLockYN, TextLockYN, ZjLockYN and PartLockYN are raised around updates so the matching layer
' is skipped while it changes. Context-menu handlers record the current term in a text file and
' repaint the desktop wallpaper with text or the scrolling image, keeping a "_bak" copy of the
' untouched wallpaper. GetGroupMj fills the tables that the 词句魔方 clicks and DrawCj later read.
Imports System.Threading
Imports System.IO
Imports System.Management
Imports System.Net
Imports System.Text
Partial Public Class FormGame
    Dim offset As Point                    ' 窗体定位
    ''' <summary>
    ''' Set on every MouseDown; rnuCjjlzm maps it from form coordinates to screen coordinates to
    ''' place PictureTextImg on the wallpaper.
    ''' </summary>
    Dim MousePressPoint As Point           ' 鼠标位置

    ''' <summary>
    ''' Image of the scroll layer drawn by DrawZj; rnuSsYp downloads a new one only while this is
    ''' Nothing, otherwise it just unlocks the layer.
    ''' </summary>
    Public Shared srcBitmap As Bitmap  '滚动图片
    Public Shared LrcGch As String '歌词刷新
    ''' <summary>
    ''' Left edge of srcBitmap; DrawZj lowers it by 1 per frame and resets it to the window width
    ''' once the image has fully left on the left.
    ''' </summary>
    Public Shared mX As Integer   '记坐标
    ''' <summary>
    ''' Direction of the 成语接龙 avatar as -1, 0 or 1; KeyDown sets one axis and zeroes the other, and
    ''' Load starts both at 1 so the first movement is diagonal.
    ''' </summary>
    Public Shared arrowX As Integer '方向键
    Public Shared arrowY As Integer '方向键

    ''' <summary>
    ''' Background transition progress from 0 to 1; DrawBj resets it when the image or transition
    ''' changes and adds 0.04 per frame, so a transition takes 25 frames.
    ''' </summary>
    Public Shared trbc As Double  '图片透明
    ''' <summary>
    ''' Game score; a 词句魔方 match adds the group's remaining value divided by 5, and a correct 词句考场
    ''' answer adds 2.
    ''' </summary>
    Public Shared yxjf As Single   '词句积分
    Public Shared wordY As Single '词句值
    ''' <summary>
    ''' x0/y0 hold the mouse-down point, xi/yi the drag offset kept after the last release;
    ''' MouseMove combines them into dx/dy.
    ''' </summary>
    Private x0 As Integer   '移动
    Private xi As Integer   '移动
    Private y0 As Integer    '移动
    Private yi As Integer   '移动
    ''' <summary>
    ''' Live drag offset added to the scroll layer's position in DrawZj.
    ''' </summary>
    Private dx As Integer  '记坐标
    Private dy As Integer  '记坐标
    ''' <summary>
    ''' Avatar position, wrapped into the window by DrawZj with Mod so it re-enters from the
    ''' opposite edge.
    ''' </summary>
    Public Shared xMove As Single   '位移
    Public Shared yMove As Single      '位移
    ''' <summary>
    ''' Avatar step per frame; KeyDown sets it to 4 on a new direction and adds 1 for each repeated
    ''' press in the same direction.
    ''' </summary>
    Public Shared Ai As Single   '位移加速度
    ''' <summary>
    ''' Set to 1 by GetSongTime when the playback position rounds to one second.
    ''' </summary>
    Public Shared clickJs As Short       '单击判断
    Public Shared upText As String '成语接龙提示文字
    Public Shared yxjb As String '游戏级别
    ''' <summary>
    ''' Start of the current 词句考场 question; DrawCj shows 60 minus the whole seconds elapsed since
    ''' it.
    ''' </summary>
    Public Shared startTime As DateTime
    ''' <summary>
    ''' Width in pixels of the playback progress bar that GetSongTime paints on MeNet.Splitter1.
    ''' </summary>
    Public Shared cymfBqs As Integer  '词句魔方遮盖项数
    Public Shared wztpY As Integer '文字图片 y坐标
    Public Shared wztpW As Integer  '文字图片 宽度

    Private Const BC As Short = 50   '默认每人操作时间（毫秒）
    Public Const HBWH As Short = 1200 '图片拉宽或压缩的宽度点
    ''' <summary>
    ''' Sleep between frames in ShowDmt; with 50 the loop aims at about 20 frames a second plus
    ''' drawing time.
    ''' </summary>
    Private mfR As Short = 50    '每次操作时间（毫秒）
    ''' <summary>
    ''' In 词句考场, Kcdj and DrawCj read columns 0 to 5 of a row as the question stem, four options and
    ''' the correct answer.
    ''' </summary>
    Public Shared jlMj(,) As String '词句魔方记录密码 0 前半句密码，1 后半句密码，2 整句在数据库位置
    ''' <summary>
    ''' Column 2 is the row where group j's second half is drawn on the right; column 3 starts at
    ''' 100 in GetGroupMj and drops by 25 per wrong pairing.
    ''' </summary>
    Public Shared ylWz(,) As Short  '0 长宽，1 频率 ，2 随机顺序数字 ，3 剩余值 
    Public Shared dcwz(,) As String '内容对错，0 前半文字，1 后半文字
    Private sxwz As String   '刷新文字
    ''' <summary>
    ''' Indices of 词句魔方 groups already matched; a count of 10 ends the round.
    ''' </summary>
    Public Shared ylCjb As New ArrayList  '词句组合表
    ''' <summary>
    ''' -1 means no first half is selected; Cjmfdj sets it when a left box is clicked and clears it
    ''' after a match.
    ''' </summary>
    Public Shared cjXz As Integer = -1  '词句魔方所选前半句
    Private cjRecod As Boolean  '成就记录
    Public Shared ylYN As Boolean   '用联判断
    ''' <summary>
    ''' Lets WebBrowser1_NewWindow cancel just the first new-window request; after that the flag is
    ''' False.
    ''' </summary>
    Private eCancel As Boolean = True '防止弹出新窗口
    ''' <summary>
    ''' In 词句考场 this is the index of the current question, advanced by Kcxt.
    ''' </summary>
    Public Shared zjcsSelect As Integer '主角出生处
    Public Shared fsfjFW As Point  '放烟花 射火箭 范围
    ''' <summary>
    ''' Balance sweep: sdValue = zfValue * sin(jsdValue * sdTime), so with 60 and 2.5 the balance
    ''' swings between -60 and 60.
    ''' </summary>
    Private sdValue As Single  '声道值
    Private zfValue As Single  '幅值
    Private jsdValue As Single
    Private sdTime As Double
    Public Shared MyVoice2 As New SpeechLib.SpVoice()
    ''' <summary>
    ''' Buffer allocated once in Load for the display rectangle of that moment; ShowDmt renders
    ''' every frame through it.
    ''' </summary>
    Public Shared currentContext As BufferedGraphicsContext
    Public Shared myBuffer As BufferedGraphics
    Public Shared displayObj As Object

    ''' <summary>
    ''' Lets the drawing thread run GetSongTime on the UI thread through Invoke.
    ''' </summary>
    Private Delegate Sub getPlayTime() '获取播放时间

    ''' <summary>
    ''' MouseMove and MouseDown are wired here because their handlers carry no Handles clause.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AddHandler Me.MouseMove, AddressOf FormGame_MouseMove
        AddHandler Me.MouseDown, AddressOf FormGame_MouseDown
    End Sub

    ''' <summary>
    ''' Cancelling the close keeps this form alive; FormGame_Closing also runs on the same event and
    ''' clears SeekImgRun.
    ''' </summary>
    Friend Sub Telvivik_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        e.Cancel = True
    End Sub
    ''' <summary>
    ''' In 对联词展 (taken from treePath(1)) or 全屏词展 mode a click brings MeNet back and returns this
    ''' form to a normal bordered window; exceptions are ignored.
    ''' </summary>
    Private Sub FormGame_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        Try
            If UBound(FormNet.treePath) >= 1 Then
                If FormNet.treePath(1) = "对联词展" Then
                    MeNet.Show()
                    MeNet.WindowState = FormWindowState.Normal
                    MeGame.WindowState = FormWindowState.Normal
                    MeGame.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
                    Exit Sub
                End If
            End If
            If CxFs = "全屏词展" Then
                MeNet.Show()
                MeNet.WindowState = FormWindowState.Normal
                MeGame.WindowState = FormWindowState.Normal
                MeGame.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Example: pressing Right three times after moving up gives Ai = 4, then 5, then 6, and arrowY
    ''' becomes 0.
    ''' </summary>
    Private Sub FormGame_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Right Then
            If arrowX = 1 Then
                Ai = Ai + 1
            Else
                Ai = 4
            End If
            arrowX = 1
            arrowY = 0
        ElseIf e.KeyCode = Keys.Left Then
            If arrowX = -1 Then
                Ai = Ai + 1
            Else
                Ai = 4
            End If
            arrowX = -1
            arrowY = 0
        ElseIf e.KeyCode = Keys.Up Then
            If arrowY = -1 Then
                Ai = Ai + 1
            Else
                Ai = 4
            End If
            arrowY = -1
            arrowX = 0
        ElseIf e.KeyCode = Keys.Down Then
            If arrowY = 1 Then
                Ai = Ai + 1
            Else
                Ai = 4
            End If
            arrowY = 1
            arrowX = 0
        End If

    End Sub
    ''' <summary>
    ''' Picks a base size from the screen resolution, but the height is then replaced by four fifths
    ''' of MeNet's height and the form is placed against MeNet's right edge.
    ''' </summary>
    Private Sub FormGame_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If SCREEN_W = 1024 And SCREEN_H = 768 Then
            Me.Size = New Size(730, 580)
        ElseIf SCREEN_W = 1280 And SCREEN_H = 1024 Then
            Me.Size = New Size(850, 680)
        ElseIf SCREEN_W = 1440 And SCREEN_H = 900 Then
            Me.Size = New Size(1000, 680)
        Else
            Me.Size = New Size(900, 680)
        End If
        With Me
            .ContextMenuStrip1.Enabled = True
            .rnuJlzm.Enabled = False
            ' Example: MeNet 700 pixels tall gives a height of 560 regardless of the resolution
            ' branch above.
            .Height = (4 * MeNet.Height) / 5
            .Location = New Point(MeNet.Left + MeNet.Width, MeNet.Top)
        End With
        ' Balance sweep parameters used by GetSongTime: amplitude 60 and rate 2.5, starting from
        ' time 0.
        zfValue = 60    '音量
        jsdValue = 2.5 '变化速度
        sdTime = 0
        arrowX = 1
        arrowY = 1
        currentContext = BufferedGraphicsManager.Current
        ' The buffer is sized after the form size is final; the drawing thread starts last so
        ' myBuffer and displayObj exist before the first frame.
        myBuffer = currentContext.Allocate(Me.CreateGraphics(), Me.DisplayRectangle)
        displayObj = Me
        BackLockYN = False
        ' A background thread, so it does not keep the process alive when the application exits.
        Dim thID As New Thread(New ThreadStart(AddressOf ShowDmt))
        thID.IsBackground = True
        thID.Start()
    End Sub
    ''' <summary>
    ''' Runs together with Telvivik_Closing; clears SeekImgRun even though the close itself is
    ''' cancelled.
    ''' </summary>
    Friend Sub FormGame_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        SeekImgRun = False
    End Sub
    ''' <summary>
    ''' Appends the current term to the collection file, rewrites the file, then paints the last
    ''' nine collected terms as vertical columns onto a copy of the wallpaper and applies it.
    ''' </summary>
    Private Sub rnuCjzm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rnuCjzm.Click
        Dim myWallpaper As String '原路径
        Dim FilePath As String = Nothing '文件路径
        If CxFs = "英语" Then
            FilePath = DirPath & "data\scbEng.txt"
        Else
            FilePath = DirPath & "data\scb.txt"
        End If
        If Not File.Exists(FilePath) Then
            Dim fs As New FileStream(FilePath, FileMode.Create)
            fs.Close()
        End If
        Dim mCol As New Collection
        Dim lineStr As String
        Dim sw As StreamWriter
        Try
            ' TextLockYN is raised only while Word.cm is read so the text layer is not drawn
            ' during the read.
            TextLockYN = True  '锁住文字
            Dim cymc As String = Word.cm
            TextLockYN = False
            Dim msr As New StreamReader(FilePath, System.Text.Encoding.GetEncoding("gb2312"))
            Do
                lineStr = msr.ReadLine
                If lineStr Is Nothing Then Exit Do
                ' A line equal to the current term, after trimming, ends the method without
                ' writing, so duplicates are not stored.
                If Trim(lineStr) = cymc Then
                    MeNet.RichTextBox1.Text = "词目雷同！"
                    msr.Close()
                    mCol.Clear()
                    Exit Sub
                End If
                If lineStr <> "" Then mCol.Add(lineStr)
            Loop
            msr.Close()
        Catch ex As Exception
            MeNet.RichTextBox1.Text = "读文件失败！"
            Exit Sub
        End Try
        mCol.Add(Word.cm) '追加记录
        ' False overwrites the whole file with the in-memory list, which already contains the old
        ' lines plus the new term.
        sw = New StreamWriter(FilePath, False, System.Text.Encoding.Default)
        Dim j As Integer
        For j = 1 To mCol.Count
            sw.WriteLine(mCol.Item(j))
        Next
        sw.Close()
        ' Keeps the newest nine entries: with 12 entries, 3 are removed from the front; with 9 or
        ' fewer nothing is removed.
        If mCol.Count >= 10 Then
            For j = 1 To mCol.Count - 9
                mCol.Remove(1)
            Next
        End If
        Dim myReg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser '路径
        myReg = myReg.OpenSubKey("Control Panel\Desktop\", True)
        myWallpaper = Nothing
        If Not myReg Is Nothing Then
            myWallpaper = myReg.GetValue("Wallpaper", "nothing")
        End If
        ' A missing registry key is treated like an unset wallpaper value.
        If myReg Is Nothing Then myWallpaper = "nothing" Else myReg.Close()
        If myWallpaper = "nothing" Then
            Beep()
            MeNet.RichTextBox1.Text = "请先设置好桌面背景图!"
            Exit Sub
        End If
        Dim BackImg As New Bitmap(SCREEN_W, SCREEN_H, Imaging.PixelFormat.Format24bppRgb)
        Dim WordImg As Bitmap = Nothing
        Dim newWp As String = myWallpaper
        Dim backPath As String = Nothing
        Try
            ' Example: a wallpaper "C:\p\a_word.bmp" gives the clean copy "C:\p\a_bak.bmp" and the
            ' new path "C:\p\a.bmp", so the name alternates between runs.
            If InStr(myWallpaper, "_word") > 0 Then '有字背景图存在
                backPath = Mid(myWallpaper, 1, InStr(myWallpaper, "_word") - 1) & "_bak" & Microsoft.VisualBasic.Right(myWallpaper, 4)
                If File.Exists(backPath) Then  '有原图是底照
                    WordImg = New Bitmap(backPath)
                Else
                    Beep()
                    MeNet.RichTextBox1.Text = "设置出错!"
                    Exit Sub
                End If
                newWp = Replace(myWallpaper, "_word", "")  '新路径
            Else
                ' Uses the first dot in the full path; for "C:\p\a.bmp" that gives
                ' "C:\p\a_bak.bmp" as the clean copy and "C:\p\a_word.bmp" as the new wallpaper.
                Dim j0 As Integer = InStr(myWallpaper, ".") - 1
                If j0 > 1 Then
                    backPath = Mid(myWallpaper, 1, InStr(myWallpaper, ".") - 1) & "_bak" & Microsoft.VisualBasic.Right(myWallpaper, 4)
                End If
                ' The untouched wallpaper is saved as the _bak copy the first time, so later runs
                ' draw text on the original and not on earlier text.
                If Not File.Exists(backPath) Then  '以前无原图
                    If File.Exists(myWallpaper) Then
                        WordImg = New Bitmap(myWallpaper)
                        WordImg.Save(backPath)
                    End If
                Else
                    If File.Exists(backPath) Then
                        WordImg = New Bitmap(backPath)
                    End If
                End If
                If j0 > 1 Then
                    newWp = Mid(myWallpaper, 1, InStr(myWallpaper, ".") - 1) & "_word" & Microsoft.VisualBasic.Right(myWallpaper, 4)  '新路径
                End If
            End If

        Catch ex As Exception
            Beep()
            MeNet.RichTextBox1.Text = "操作失败!"
            Exit Sub
        End Try
        If WordImg Is Nothing Then Beep() : MeNet.RichTextBox1.Text = "请先设置好桌面背景图!" : Exit Sub

        Dim format1 As New StringFormat

        Dim ConfigFile As String = DirPath & "data\config.xml"
        Dim s2 As String = ReadXml(ConfigFile, "文字颜色", "title") '色彩
        Dim clrYrgb As Color = ColorStringToColor(s2, False)
        Dim fnt1 As New Font("宋体", 12, FontStyle.Bold)
        Dim brushN As New SolidBrush(clrYrgb)
        Dim myG As Graphics = Graphics.FromImage(BackImg)
        myG.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
        ' The base image is stretched to the full screen size before text is drawn over it.
        myG.DrawImage(WordImg, 0, 0, SCREEN_W, SCREEN_H)
        For j = 1 To mCol.Count
            ' Columns run right to left 20 pixels apart (12-point font plus 8): with SCREEN_W
            ' 1024, entry 1 sits at x 1004 with its index 0 on top and its text in a 20-pixel-wide
            ' strip below.
            myG.DrawString((j - 1).ToString, fnt1, brushN, SCREEN_W - (fnt1.Size + 8) * j, 0)
            myG.DrawString(mCol.Item(j), fnt1, brushN, New RectangleF(SCREEN_W - (fnt1.Size + 8) * j, fnt1.Size + 8, fnt1.Size + 8, SCREEN_H), format1)
        Next
        Try
            BackImg.Save(newWp, Imaging.ImageFormat.Bmp)
        Catch ex As Exception
            Beep()
            MeNet.RichTextBox1.Text = "保存失败!"
            WordImg.Dispose()
            Exit Sub
        End Try
        Try
            SystemParametersInfo(20, 0, newWp, 3)
        Catch ex2 As Exception
            MeNet.RichTextBox1.Text = "保存失败!"
        End Try
        WordImg.Dispose()
        myG.Dispose()
        mCol.Clear()
        BackImg.Dispose()
        fnt1.Dispose()
        brushN.Dispose()
        format1.Dispose()
    End Sub
    ''' <summary>
    ''' Uses the same wallpaper path handling as rnuCjzm, but paints PictureTextImg at the last
    ''' mouse-down point instead of the term list.
    ''' </summary>
    Private Sub rnuCjjlzm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rnuCjjlzm.Click
        If srcBitmap Is Nothing Then Exit Sub
        Dim myReg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser '路径
        myReg = myReg.OpenSubKey("Control Panel\Desktop\", True)
        Dim myWallpaper As String = Nothing '当前图片地址
        If Not myReg Is Nothing Then
            myWallpaper = myReg.GetValue("Wallpaper", "nothing")
        End If
        If myReg Is Nothing Then myWallpaper = "nothing" Else myReg.Close()
        If myWallpaper = "nothing" Then
            Beep()
            MeNet.RichTextBox1.Text = "请先设置好桌面背景图!"
            Exit Sub
        End If
        Dim BackImg As New Bitmap(SCREEN_W, SCREEN_H, Imaging.PixelFormat.Format24bppRgb)

        Dim WordImg As Bitmap = Nothing
        Dim newWp As String = myWallpaper
        Dim backPath As String = Nothing
        Try
            If InStr(myWallpaper, "_word") > 0 Then '有字背景图存在
                backPath = Mid(myWallpaper, 1, InStr(myWallpaper, "_word") - 1) & "_bak" & Microsoft.VisualBasic.Right(myWallpaper, 4)
                If File.Exists(backPath) Then  '有原图是底照
                    WordImg = New Bitmap(backPath)
                Else
                    Beep()
                    MeNet.RichTextBox1.Text = "设置出错!"
                    Exit Sub
                End If
                newWp = Replace(myWallpaper, "_word", "")  '新路径
            Else
                Dim j0 As Integer = InStr(myWallpaper, ".") - 1
                If j0 > 1 Then
                    backPath = Mid(myWallpaper, 1, InStr(myWallpaper, ".") - 1) & "_bak" & Microsoft.VisualBasic.Right(myWallpaper, 4)
                End If
                If Not File.Exists(backPath) Then  '以前无原图
                    If File.Exists(myWallpaper) Then
                        WordImg = New Bitmap(myWallpaper)
                        WordImg.Save(backPath)
                    End If
                Else
                    If File.Exists(backPath) Then
                        WordImg = New Bitmap(backPath)
                    End If
                End If
                If j0 > 1 Then
                    newWp = Mid(myWallpaper, 1, InStr(myWallpaper, ".") - 1) & "_word" & Microsoft.VisualBasic.Right(myWallpaper, 4)  '新路径
                End If
            End If
        Catch ex As Exception
            Beep()
            MeNet.RichTextBox1.Text = "操作失败!"
            Exit Sub
        End Try
        If WordImg Is Nothing Then Beep() : MeNet.RichTextBox1.Text = "请先设置好桌面背景图!" : Exit Sub
        Dim myG As Graphics = Graphics.FromImage(BackImg)
        myG.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
        myG.DrawImage(WordImg, 0, 0, SCREEN_W, SCREEN_H)
        Dim deltaX As Integer
        Dim deltaY As Integer
        ' Form point to screen point: with SCREEN_W 1280, form width 640, MousePressPoint.X 100
        ' and xi 20, x is 2 × 120 = 240, minus half the image width so it is centred there.
        deltaX = SCREEN_W / Me.Width * (MousePressPoint.X + xi) - PictureTextImg.Width / 2
        deltaY = SCREEN_H / Me.Height * (MousePressPoint.Y + yi) - PictureTextImg.Height / 2
        myG.DrawImageUnscaled(PictureTextImg, deltaX, deltaY)
        Try
            BackImg.Save(newWp, Imaging.ImageFormat.Bmp)
        Catch ex As Exception
            Beep()
            MeNet.RichTextBox1.Text = "保存失败!"
            WordImg.Dispose()
            Exit Sub
        End Try

        Try
            SystemParametersInfo(20, 0, newWp, 3)
        Catch ex2 As Exception
            MeNet.RichTextBox1.Text = "保存失败!"
        End Try
        WordImg.Dispose()
        myG.Dispose()
        BackImg.Dispose()
    End Sub

    ''' <summary>
    ''' Loads sentences of the chosen length from the hzck table, picks ten whose second halves
    ''' begin with different characters, stores both halves and the row ID in jlMj, then shuffles
    ''' the right-hand order into ylWz.
    ''' </summary>
    Public Shared Sub GetGroupMj() '获取词句群密码
        Dim hzck As String = "hzck"
        Dim MdbFile As String = DirPath & "data\" & hzck & ".mdb"
        Dim dhf As String = "，"
        Dim sqlSelect As String = Nothing
        If MeNet.mnuTCBox.Text = "句子类型" Then MeNet.mnuTCBox.Text = "任意句"
        Select Case MeNet.mnuTCBox.Text
            Case "八字句"
                ' The lengths tested are 9, 11 and 15, or 7 and more for 任意句; they count the whole
                ' CM text including its separating comma.
                sqlSelect = "select CM,ID from " & hzck & " where(CX='句' and len(CM)=9 )"
            Case "10字句"
                sqlSelect = "select CM,ID from " & hzck & " where(CX='句' and len(CM)=11 )"
            Case "14字句"
                sqlSelect = "select CM,ID from " & hzck & " where(CX='句' and len(CM)=15 )"
            Case "任意句"
                sqlSelect = "select CM,ID from " & hzck & " where(CX='句' and len(CM)>=7 )"
        End Select
        ' A failed query shows a message and End stops the whole application.
        Dim YN As Boolean = DataSeek(MdbFile, hzck, sqlSelect)
        MeNet.ProgressBar1.Value = 30 '进度30%
        If Not YN Then
            MsgBox("数据库损坏，请重新启动或安装！", MsgBoxStyle.Information, "友情提示")
            End
        End If
        Dim rowCount As Short = MdbTable.Rows.Count   '记录条数
        Dim j As Integer
        If rowCount = 0 Then
            MsgBox("没有查到任何数据！", MsgBoxStyle.Information, "友情提示")
        Else
            Dim mCol As New Collection '组合表去重
            MeNet.ProgressBar1.Value = 35  '进度35%
            Randomize()
            For j = 0 To 9
                Dim dhfYn As Boolean = True
                Dim ind As Integer
                Dim dhfPos As Short '逗号位置
                Dim jz1, jz2, jz3 As String
                Do Until dhfYn = False
                    ' ind ranges from 0 to rowCount - 2; with 50 rows it picks from rows 0 to 48.
                    ind = Int(Rnd() * (rowCount - 1)) '随机位置
                    MdbRow = MdbTable.Rows.Item(ind)
                    Word.cm = MdbRow.Item(0)
                    ' The full-width comma is tried first and then the ASCII comma; a row with
                    ' neither is skipped and another row is drawn.
                    dhfPos = InStr(Word.cm, dhf)
                    If dhfPos = 0 Then dhfPos = InStr(Word.cm, ",")
                    If dhfPos > 0 Then
                        jz1 = Mid(Word.cm, 1, dhfPos - 1)
                        jz3 = Mid(Word.cm, dhfPos + 1)
                        jz2 = Mid(jz3, 1, 1)
                        ' mCol keys on the first character of the second half, so no two of the
                        ' ten groups share that character and a click on the right column is
                        ' unambiguous.
                        If Not mCol.Contains(jz2) Then
                            mCol.Add(jz2, jz2)
                            jlMj(j, 0) = DcJmJmZf(jz1, 2, YSMM)  '加密密码
                            jlMj(j, 1) = DcJmJmZf(jz3, 2, YSMM)  '加密密码
                            jlMj(j, 2) = MdbRow.Item(1)
                            dhfYn = False
                        End If
                    End If
                Loop
                ' Progress climbs 35, 41, 47 … 89 and the tenth group takes it to 95, after which
                ' it is set to 100 and then reset to 0.
                If MeNet.ProgressBar1.Value < 90 Then
                    MeNet.ProgressBar1.Value += 6 '最大值90%
                End If
            Next
            mCol.Clear() '清组合表
        End If
        Dim ylJg() As Short
        ' GetSjs returns a random order of 0 to 9; group j's second half is drawn on right-hand
        ' row ylJg(j), and every group's remaining value starts at 100.
        Dim ylCo As Boolean = GetSjs(0, 9, ylJg)   '获得次序随机数
        For j = 0 To 9
            ylWz(j, 2) = ylJg(j)     '字次序
            ylWz(j, 3) = 100
        Next
        MeNet.ProgressBar1.Value = 100
        MdbTable.Dispose()
        MdbRow.Delete()
        MeNet.ProgressBar1.Value = 0
    End Sub
    ''' <summary>
    ''' Maps a score to a level name in yxjb and overwrites the ByRef argument with the level number
    ''' 1 to 9; callers pass a copy so yxjf keeps the score. Example: 75 gives 高中生 and 4; negative
    ''' scores and scores over 160 fall to Case Else and give 大师 and 9.
    ''' </summary>
    Friend Sub CjpdYxjb(ByRef yxjf As Integer) '判断词句游戏级别
        Select Case yxjf
            Case 0 To 20
                yxjb = "幼儿园"
                yxjf = 1
            Case 21 To 40
                yxjb = "小学生"
                yxjf = 2
            Case 41 To 60
                yxjb = "初中生"
                yxjf = 3
            Case 61 To 80
                yxjb = "高中生"
                yxjf = 4
            Case 81 To 100
                yxjb = "大学生"
                yxjf = 5
            Case 101 To 120
                yxjb = "硕士"
                yxjf = 6
            Case 121 To 140
                yxjb = "博士"
                yxjf = 7
            Case 141 To 160
                yxjb = "专家"
                yxjf = 8
            Case Else
                yxjb = "大师"
                yxjf = 9
        End Select
    End Sub
    ''' <summary>
    ''' Restores a plain picture as the wallpaper: the cached tempImg file for Word.ID if present,
    ''' otherwise a clone of the current background, otherwise SjBackImg.
    ''' </summary>
    Private Sub rnuBjzm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rnuBjzm.Click

        If SeekImgRun Then
            MeNet.RichTextBox1.Text = "图片还在搜索中！"
            Exit Sub
        End If
        Dim myReg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser '路径
        myReg = myReg.OpenSubKey("Control Panel\Desktop\", True)
        Dim myWallpaper As String = Nothing '原路径
        If Not myReg Is Nothing Then
            myWallpaper = myReg.GetValue("Wallpaper", "nothing")
        End If
        If myReg Is Nothing Then myWallpaper = "nothing" Else myReg.Close()
        If myWallpaper = "nothing" Then MeNet.RichTextBox1.Text = "请先设置好桌面背景图!" : Exit Sub
        Dim myImage As New Bitmap(SCREEN_W, SCREEN_H, Imaging.PixelFormat.Format24bppRgb)
        ' If the cached file is missing, BackImg is cloned while BackLockYN stops the drawing
        ' thread from using it.
        Dim filePath As String = DirPath & "tempImg\" & Word.ID & ".jpg"
        Try
            If File.Exists(filePath) Then
                myImage = New Bitmap(filePath.Replace("\", "/"))
            Else
                BackLockYN = True  '锁住背景图
                Dim tempImg As Bitmap = CType(BackImg.Clone, Bitmap)
                BackLockYN = False
                myImage = New Bitmap(tempImg)    '背景图
                tempImg.Dispose()
            End If

        Catch ex As Exception
            Try
                myImage = New Bitmap(SjBackImg)
            Catch ex2 As Exception
            End Try
        End Try
        Dim j1 As Integer = InStr(myWallpaper, ".") - 1
        Dim myWallpaper_Bak As String = Nothing '重新编为原始桌面背景图
        If j1 > 1 Then
            myWallpaper_Bak = Mid(myWallpaper, 1, InStr(myWallpaper, ".") - 1) & "_bak" & Microsoft.VisualBasic.Right(myWallpaper, 4)
        End If
        ' Overwriting an existing _bak copy makes later text overlays use this picture as their
        ' base.
        If File.Exists(myWallpaper_Bak) Then
            Try
                myImage.Save(myWallpaper_Bak)
            Catch ex As Exception
            End Try
        End If
        Try
            ' The image is written over the wallpaper path itself and that path is passed to
            ' SystemParametersInfo.
            myImage.Save(myWallpaper, Imaging.ImageFormat.Bmp)
            SystemParametersInfo(20, 0, myWallpaper, 3)
        Catch ex As Exception
            Beep()
            MeNet.RichTextBox1.Text = "设置失败！"
        End Try
        myImage.Dispose()
    End Sub

    ''' <summary>
    ''' Saves the current background as JPEG under myImage named after the current term, asking
    ''' before overwriting; 成语接龙 mode is excluded.
    ''' </summary>
    Private Sub rnuScbjt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rnuScbjt.Click  '收藏背景图
        If CxFs = "成语接龙" Then Exit Sub
        Dim imgPath As String = DirPath & "myImage" '路径
        Try
            If Not Directory.Exists(imgPath) Then '文件目录不存在，则创建
                Directory.CreateDirectory(imgPath)
            End If
            ' Exit Sub inside SyncLock releases the lock, so an empty term leaves nothing held.
            SyncLock Word.cm
                imgPath = imgPath & "\" & Word.cm & ".jpg"
                If Word.cm = Nothing OrElse Word.cm = "" Then
                    Exit Sub  '标签字符串为空则不做处理
                End If
            End SyncLock
            If File.Exists(imgPath) Then  '文件已存在
                Dim yn As MsgBoxResult = MsgBox("文件已存在，是否覆盖？", MsgBoxStyle.YesNo, "友情提示")
                If yn = MsgBoxResult.Yes Then
                    File.Delete(imgPath)
                    ' BackLockYN is raised around the clone so DrawBj skips the background while
                    ' it is copied; the Catch below resets it if saving fails.
                    BackLockYN = True  '锁住背景图
                    Dim imgFg As Bitmap = CType(BackImg.Clone, Bitmap)
                    imgFg.Save(imgPath.Replace("\", "/"), Imaging.ImageFormat.Jpeg)
                    Beep()
                    BackLockYN = False
                    imgFg.Dispose()
                Else
                    Exit Sub
                End If
            Else
                BackLockYN = True  '锁住背景图
                Dim imgFg As Bitmap = CType(BackImg.Clone, Bitmap)
                imgFg.Save(imgPath.Replace("\", "/"), Imaging.ImageFormat.Jpeg)
                Beep()
                BackLockYN = False
                imgFg.Dispose()
            End If
            MsgBox("图片已保存在： " & imgPath, MsgBoxStyle.Information, "提示")
        Catch ex As Exception
            BackLockYN = False
            MeNet.RichTextBox1.Text = "保存失败!"
        End Try
    End Sub

    ''' <summary>
    ''' Same collection and wallpaper steps as rnuCjzm, with SavePzwj called after the file is
    ''' written.
    ''' </summary>
    Private Sub rnuSccj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rnuSccj.Click
        Dim FilePath As String = Nothing   '文件路径
        If CxFs = "英语" Then
            FilePath = DirPath & "data\scbEng.txt"
        Else
            FilePath = DirPath & "data\scb.txt"
        End If
        Dim myWallpaper As String '原路径
        If Not File.Exists(FilePath) Then
            Dim fs As New FileStream(FilePath, FileMode.Create)
            fs.Close()
        End If
        Dim mCol As New Collection
        Dim lineStr As String
        Dim sw As StreamWriter
        Try
            TextLockYN = True  '锁住文字
            Dim cymc As String = Word.cm
            TextLockYN = False
            Dim msr As New StreamReader(FilePath, System.Text.Encoding.GetEncoding("gb2312"))
            Do
                lineStr = msr.ReadLine
                If lineStr Is Nothing Then Exit Do
                If Trim(lineStr) = cymc Then
                    MeNet.RichTextBox1.Text = "词目雷同！"
                    msr.Close()
                    mCol.Clear()
                    Exit Sub
                End If
                If lineStr <> "" Then mCol.Add(lineStr)
            Loop
            msr.Close()
        Catch ex As Exception
            MeNet.RichTextBox1.Text = "读文件失败！"
            Exit Sub
        End Try
        mCol.Add(Word.cm) '追加记录
        sw = New StreamWriter(FilePath, False, System.Text.Encoding.Default)
        Dim j As Integer
        For j = 1 To mCol.Count
            sw.WriteLine(mCol.Item(j))
        Next
        sw.Close()
        ' Called after the text file has been rewritten, so it runs with the new term already
        ' saved.
        SavePzwj()  '保存txt 和 XML 
        ' In 英语 mode the term is collected but the wallpaper is left alone.
        If CxFs = "英语" Then Exit Sub
        If mCol.Count >= 10 Then
            For j = 1 To mCol.Count - 9
                mCol.Remove(1)
            Next
        End If
        Dim myReg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser '路径
        myReg = myReg.OpenSubKey("Control Panel\Desktop\", True)
        myWallpaper = Nothing
        If Not myReg Is Nothing Then
            myWallpaper = myReg.GetValue("Wallpaper", "nothing")
        End If
        If myReg Is Nothing Then myWallpaper = "nothing" Else myReg.Close()
        If myWallpaper = "nothing" Then
            Beep()
            MeNet.RichTextBox1.Text = "请先设置好桌面背景图!"
            Exit Sub
        End If
        Dim BackImg As New Bitmap(SCREEN_W, SCREEN_H, Imaging.PixelFormat.Format24bppRgb)
        Dim WordImg As Bitmap = Nothing
        Dim newWp As String = myWallpaper
        Dim backPath As String = Nothing
        Try
            If InStr(myWallpaper, "_word") > 0 Then '有字背景图存在
                backPath = Mid(myWallpaper, 1, InStr(myWallpaper, "_word") - 1) & "_bak" & Microsoft.VisualBasic.Right(myWallpaper, 4)
                If File.Exists(backPath) Then  '有原图是底照
                    WordImg = New Bitmap(backPath)
                Else
                    Beep()
                    MeNet.RichTextBox1.Text = "设置出错!"
                    Exit Sub
                End If
                newWp = Replace(myWallpaper, "_word", "")  '新路径
            Else
                Dim j0 As Integer = InStr(myWallpaper, ".") - 1
                If j0 > 1 Then
                    backPath = Mid(myWallpaper, 1, InStr(myWallpaper, ".") - 1) & "_bak" & Microsoft.VisualBasic.Right(myWallpaper, 4)
                End If
                If Not File.Exists(backPath) Then  '以前无原图
                    If File.Exists(myWallpaper) Then
                        WordImg = New Bitmap(myWallpaper)
                        WordImg.Save(backPath)
                    End If
                Else
                    If File.Exists(backPath) Then
                        WordImg = New Bitmap(backPath)
                    End If
                End If
                If j0 > 1 Then
                    newWp = Mid(myWallpaper, 1, InStr(myWallpaper, ".") - 1) & "_word" & Microsoft.VisualBasic.Right(myWallpaper, 4)  '新路径
                End If
            End If

        Catch ex As Exception
            Beep()
            MeNet.RichTextBox1.Text = "操作失败!"
            Exit Sub
        End Try
        If WordImg Is Nothing Then Beep() : MeNet.RichTextBox1.Text = "请先设置好桌面背景图!" : Exit Sub

        Dim format1 As New StringFormat

        Dim s2 As String = ReadXml(DirPath & "data\config.xml", "文字颜色", "title") '色彩
        Dim clrYrgb As Color = ColorStringToColor(s2, False)
        Dim fnt1 As New Font("宋体", 12, FontStyle.Bold)
        Dim brushN As New SolidBrush(clrYrgb)
        Dim myG As Graphics = Graphics.FromImage(BackImg)
        myG.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
        myG.DrawImage(WordImg, 0, 0, SCREEN_W, SCREEN_H)
        For j = 1 To mCol.Count
            myG.DrawString((j - 1).ToString, fnt1, brushN, SCREEN_W - (fnt1.Size + 8) * j, 0)
            myG.DrawString(mCol.Item(j), fnt1, brushN, New RectangleF(SCREEN_W - (fnt1.Size + 8) * j, fnt1.Size + 8, fnt1.Size + 8, SCREEN_H), format1)
        Next
        Try
            BackImg.Save(newWp, Imaging.ImageFormat.Bmp)
        Catch ex As Exception
            Beep()
            MeNet.RichTextBox1.Text = "保存失败!"
            WordImg.Dispose()
            Exit Sub
        End Try
        Try
            SystemParametersInfo(20, 0, newWp, 3)
        Catch ex2 As Exception
            MeNet.RichTextBox1.Text = "保存失败!"
        End Try
        WordImg.Dispose()
        myG.Dispose()
        mCol.Clear()
        BackImg.Dispose()
        fnt1.Dispose()
        brushN.Dispose()
        format1.Dispose()
    End Sub

    ''' <summary>
    ''' Runs on the UI thread through Invoke from ShowDmt while media plays: draws the progress bar,
    ''' sweeps the stereo balance when yyPy is set, and moves the lyric pointer.
    ''' </summary>
    Private Sub GetSongTime()
        Dim currentPos As Single = MyPlayer.controls.currentPosition
        Dim sumD As Integer = MyPlayer.currentMedia.duration
        ' Example: 30 s into a 120 s track with a 401-pixel splitter gives 30 / 120 × 400 = 100
        ' pixels.
        cymfBqs = currentPos / sumD * (MeNet.Splitter1.Width - 1)  '遮照大小
        If yyPy Then
            ' sdTime grows 0.005 per call, so one full balance cycle (2π / 2.5 ≈ 2.51) takes about
            ' 503 calls.
            sdTime += 0.005
            sdValue = zfValue * Math.Sin(jsdValue * sdTime)
            MyPlayer.settings.balance = sdValue '声道变化，获得立体声效果
        End If

        Dim g As Graphics = MeNet.Splitter1.CreateGraphics
        g.FillRectangle(Brushes.OrangeRed, New Rectangle(0, 1, cymfBqs, 2))
        g.Dispose()
        ' CInt rounds, so this fires while the position is between 0.5 and 1.5 seconds.
        If CInt(currentPos) = 1 Then  '记得空格键乱跳
            clickJs = 1
        End If
        If LrcHx Is Nothing Then Exit Sub
        ' FindTimePoint returns the lyric index for the current time, or a negative value when
        ' none applies.
        Dim i As Integer = FindTimePoint(currentPos, LrcHx, i)
        If i > -1 Then
            Dim LrcM As String = LrcGc(i)
            LrcM = Mid(LrcM, InStr(LrcM, ">") + 1)
            Dim LrcN As String
            If i + 1 < LrcGc.Length - 1 Then
                LrcN = LrcGc(i + 1)
                LrcN = Mid(LrcN, InStr(LrcN, ">") + 1)
            Else
                LrcN = "The End"
            End If
            ' LrcBj marks a lyric line as reached; LrcGch changes only when the current line's
            ' text differs, after the text before ">" is stripped.
            If LrcBj(i) = "0" Then LrcBj(i) = "1"
            If LrcM = LrcGch Then Exit Sub
            LrcGch = LrcM
        End If
    End Sub

    ''' <summary>
    ''' In 成语接龙 and 音乐词展 the live drag offset becomes the base for the next drag.
    ''' </summary>
    Private Sub FormGame_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        If CxFs = "成语接龙" Then
            xi = dx
            yi = dy
            Exit Sub
        End If
        If CxFs = "音乐词展" Then
            xi = dx
            yi = dy
        End If

        ' For 五词魔方, WordInfor(i,1) holds each cell's sequence number: a row or column whose four
        ' numbers rise by one plays a sound once and sets WordInfor(16,k), where row k and column
        ' k share that flag.
        If Me.Text = "五词魔方" AndAlso PartLockYN Then  '五词魔方单击滑动
            Dim h1, h2, h3, h4 As String
            Dim hzSf As Boolean
            Dim cymf As String = ""
            '行
            If WordInfor(0, 1) + 1 = WordInfor(1, 1) AndAlso WordInfor(1, 1) + 1 = WordInfor(2, 1) AndAlso WordInfor(2, 1) + 1 = WordInfor(3, 1) Then
                If WordInfor(16, 0) = 0 Then
                    WordInfor(16, 0) = 1
                    PlaySx2("鸟叫", False)
                End If
            ElseIf WordInfor(0, 1) + 1 = WordInfor(4, 1) AndAlso WordInfor(4, 1) + 1 = WordInfor(8, 1) AndAlso WordInfor(8, 1) + 1 = WordInfor(12, 1) Then
                If WordInfor(16, 0) = 0 Then
                    WordInfor(16, 0) = 1
                    PlaySx2("鸟叫", False)
                End If
            End If
            If WordInfor(4, 1) + 1 = WordInfor(5, 1) AndAlso WordInfor(5, 1) + 1 = WordInfor(6, 1) AndAlso WordInfor(6, 1) + 1 = WordInfor(7, 1) Then
                If WordInfor(16, 1) = 0 Then
                    WordInfor(16, 1) = 1
                    PlaySx2("鸟叫", False)
                End If
            ElseIf WordInfor(1, 1) + 1 = WordInfor(5, 1) AndAlso WordInfor(5, 1) + 1 = WordInfor(9, 1) AndAlso WordInfor(9, 1) + 1 = WordInfor(13, 1) Then
                If WordInfor(16, 1) = 0 Then
                    WordInfor(16, 1) = 1
                    PlaySx2("鸟叫", False)
                End If
            End If
            If WordInfor(8, 1) + 1 = WordInfor(9, 1) AndAlso WordInfor(9, 1) + 1 = WordInfor(10, 1) AndAlso WordInfor(10, 1) + 1 = WordInfor(11, 1) Then
                If WordInfor(16, 2) = 0 Then
                    WordInfor(16, 2) = 1
                    PlaySx2("鸟叫", False)
                End If
            ElseIf WordInfor(2, 1) + 1 = WordInfor(6, 1) AndAlso WordInfor(6, 1) + 1 = WordInfor(10, 1) AndAlso WordInfor(10, 1) + 1 = WordInfor(14, 1) Then
                If WordInfor(16, 2) = 0 Then
                    WordInfor(16, 2) = 1
                    PlaySx2("鸟叫", False)
                End If
            End If
            If WordInfor(12, 1) + 1 = WordInfor(13, 1) AndAlso WordInfor(13, 1) + 1 = WordInfor(14, 1) AndAlso WordInfor(14, 1) + 1 = WordInfor(15, 1) Then
                If WordInfor(16, 3) = 0 Then
                    WordInfor(16, 3) = 1
                    PlaySx2("鸟叫", False)
                End If
            ElseIf WordInfor(3, 1) + 1 = WordInfor(7, 1) AndAlso WordInfor(7, 1) + 1 = WordInfor(11, 1) AndAlso WordInfor(11, 1) + 1 = WordInfor(15, 1) Then
                If WordInfor(16, 3) = 0 Then
                    WordInfor(16, 3) = 1
                    PlaySx2("鸟叫", False)
                End If
            End If
            ' All four rows must each be in order; each row is tested on its own, so numbers 5, 6,
            ' 7, 8 in one row pass whatever the other rows hold.
            If WordInfor(0, 1) + 1 = WordInfor(1, 1) AndAlso WordInfor(1, 1) + 1 = WordInfor(2, 1) AndAlso WordInfor(2, 1) + 1 = WordInfor(3, 1) AndAlso WordInfor(4, 1) + 1 = WordInfor(5, 1) AndAlso WordInfor(5, 1) + 1 = WordInfor(6, 1) AndAlso WordInfor(6, 1) + 1 = WordInfor(7, 1) AndAlso WordInfor(8, 1) + 1 = WordInfor(9, 1) AndAlso WordInfor(9, 1) + 1 = WordInfor(10, 1) AndAlso WordInfor(10, 1) + 1 = WordInfor(11, 1) AndAlso WordInfor(12, 1) + 1 = WordInfor(13, 1) AndAlso WordInfor(13, 1) + 1 = WordInfor(14, 1) AndAlso WordInfor(14, 1) + 1 = WordInfor(15, 1) Then
                h1 = WordInfor(0, 0) & WordInfor(1, 0) & WordInfor(2, 0) & WordInfor(3, 0)
                h2 = WordInfor(4, 0) & WordInfor(5, 0) & WordInfor(6, 0) & WordInfor(7, 0)
                h3 = WordInfor(8, 0) & WordInfor(9, 0) & WordInfor(10, 0) & WordInfor(11, 0)
                h4 = WordInfor(12, 0) & WordInfor(13, 0) & WordInfor(14, 0) & WordInfor(15, 0)
                ' Takes character fy0 from each row's joined text, so the result has one character
                ' per row.
                cymf = Mid(h1, fy0, 1) & Mid(h2, fy0, 1) & Mid(h3, fy0, 1) & Mid(h4, fy0, 1)
                hzSf = True
            End If
            '列
            If Not hzSf AndAlso WordInfor(0, 1) + 1 = WordInfor(4, 1) AndAlso WordInfor(4, 1) + 1 = WordInfor(8, 1) AndAlso WordInfor(8, 1) + 1 = WordInfor(12, 1) AndAlso WordInfor(1, 1) + 1 = WordInfor(5, 1) AndAlso WordInfor(5, 1) + 1 = WordInfor(9, 1) AndAlso WordInfor(9, 1) + 1 = WordInfor(13, 1) AndAlso WordInfor(2, 1) + 1 = WordInfor(6, 1) AndAlso WordInfor(6, 1) + 1 = WordInfor(10, 1) AndAlso WordInfor(10, 1) + 1 = WordInfor(14, 1) AndAlso WordInfor(3, 1) + 1 = WordInfor(7, 1) AndAlso WordInfor(7, 1) + 1 = WordInfor(11, 1) AndAlso WordInfor(11, 1) + 1 = WordInfor(15, 1) Then
                h1 = WordInfor(0, 0) & WordInfor(4, 0) & WordInfor(8, 0) & WordInfor(12, 0)
                h2 = WordInfor(1, 0) & WordInfor(5, 0) & WordInfor(9, 0) & WordInfor(13, 0)
                h3 = WordInfor(2, 0) & WordInfor(6, 0) & WordInfor(10, 0) & WordInfor(14, 0)
                h4 = WordInfor(3, 0) & WordInfor(7, 0) & WordInfor(11, 0) & WordInfor(15, 0)
                cymf = Mid(h1, fy0, 1) & Mid(h2, fy0, 1) & Mid(h3, fy0, 1) & Mid(h4, fy0, 1)
                hzSf = True
            End If
            ' The four characters go through DcJmJmZf with mode 1 and YSMM and are compared with
            ' the first four characters of each Szcy entry.
            If hzSf Then
                hzSf = False
                cymf = DcJmJmZf(cymf, 1, YSMM)
                For i0 As Int32 = 0 To UBound(Szcy)
                    Dim cy As String = Szcy(i0)
                    If Mid(cy, 1, 4) = cymf Then
                        hzSf = True
                        Exit For
                    End If
                Next
                ' On a match the player URL is cleared, flower particles are set up for the
                ' display size and music plays when online.
                If hzSf Then
                    MyPlayer.URL = Nothing
                    PartLockYN = True
                    PartName = PartWay.flower
                    Dim hbImg As New DownPartImg
                    hbImg.h0 = Me.DisplayRectangle.Height
                    hbImg.w0 = Me.DisplayRectangle.Width

                    hbImg.flowerWay = 0
                    hbImg.GetFlowerArr()
                    If NetLinkYN Then
                        PlaySx(getMusicFile())
                    End If
                    ' Clearing PartLockYN lets DrawLz show the particles and also stops the 五词魔方
                    ' branches here and in MouseDown, since both need it True.
                    PartLockYN = False
                    SeekImgRun = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' With an image already loaded, this only unlocks the scroll layer; otherwise it fetches a gif
    ''' named after the selected grid cell and makes it the scroll image.
    ''' </summary>
    Private Sub rnuSsYp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rnuSsYp.Click
        If Not (srcBitmap Is Nothing) Then '滚动图片
            ZjLockYN = False
            rnuGbYp.Enabled = True
            rnuSsYp.Enabled = False
            Exit Sub
        End If
        ' Connectivity is rechecked only while NetLinkYN is False.
        If NetLinkYN = False Then
            NetLinkYN = NetLinked()
            If NetLinkYN = False Then
                MeNet.RichTextBox1.Text = "网络不通无法找！"
                rnuGbYp.Enabled = False
                Exit Sub
            End If
        End If
        Application.DoEvents()
        MeGame.Cursor = New Cursor(DhGb)
        Dim picPath As String
        Dim cmStr As String = MeNet.DataGridView1.CurrentCell.Value
        picPath = DirPath & "tempImg\" & cmStr & ".jpg"
        Dim gifUrl As String = "http://www.scores.example/AutoMv/yp/" & cmStr & ".gif"
        Dim gifImg As Bitmap   '教材图
        Try
            Dim cmImgReq As HttpWebRequest = CType(WebRequest.Create(gifUrl), HttpWebRequest)
            ' Three-second limit; a timeout or other failure goes to the Catch, which disables the
            ' hide command and restores the cursor.
            cmImgReq.Timeout = 3000
            Dim cmImgRpn As HttpWebResponse = CType(cmImgReq.GetResponse, HttpWebResponse)
            Dim receiveStream As System.IO.Stream = cmImgRpn.GetResponseStream()
            ' A bitmap read from a stream still needs it, so a copy is kept before the stream closes.
            Using ygImg As New Bitmap(receiveStream)
                gifImg = New Bitmap(ygImg)
            End Using
            cmImgReq.Abort()
            cmImgRpn.Close()
            receiveStream.Dispose()
        Catch ex As Exception
            MeNet.RichTextBox1.Text = "找乐谱失败！"
            rnuGbYp.Enabled = False
            Me.Cursor = Cursors.Arrow
            Exit Sub
        End Try
        ' DrawTransImage2 is applied with 200 before the image becomes the scroll layer.
        gifImg = CType(DrawTransImage2(gifImg, 200), Bitmap)
        ZjLockYN = True
        xMove = 0
        yMove = 0
        ' Starting mX at the image width makes the new image start scrolling from that position;
        ' ZjLockYN is held while srcBitmap is replaced.
        mX = gifImg.Width
        srcBitmap = CType(gifImg.Clone, Bitmap)  '乐谱背景图片
        ZjLockYN = False
        rnuGbYp.Enabled = True
        rnuSsYp.Enabled = False
        gifImg.Dispose()
        Me.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Hiding locks the layer in 音乐词展 mode but keeps srcBitmap, so showing it again only unlocks
    ''' it.
    ''' </summary>
    Private Sub rnuGbYp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rnuGbYp.Click
        If CxFs = "音乐词展" Then
            ZjLockYN = True
        End If
        rnuGbYp.Enabled = False
        rnuSsYp.Enabled = True
    End Sub

    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs)
        MeGame.Text = e.ProgressPercentage.ToString()  '进度
    End Sub

    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs)
    End Sub

    Private Sub gameweb_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Just the first new-window request is cancelled; after that eCancel is False and later
    ''' requests go through.
    ''' </summary>
    Private Sub WebBrowser1_NewWindow(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        If eCancel Then
            e.Cancel = True '防止弹出新窗口
            eCancel = False
        End If
    End Sub
    ''' <summary>
    ''' Switches the background to BackImg0 as a single-frame image with no web path, under the
    ''' background lock.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        BackLockYN = True  '锁住背景图
        BackDhzs = 1
        BackImgWebPath = Nothing
        BackImg = BackImg0
        BackLockYN = False
    End Sub
    Private w, h As Integer  '画面宽高
    ''' <summary>
    ''' Frame counter raised by DrawDmt; it drives animated-image frames and the text-colour refresh
    ''' interval.
    ''' </summary>
    Private js As Integer  '帧计数
    Private bjImg As Bitmap, bjWay As BackMoveWayLb  '正在过渡的背景与方式，变了就重新过渡
    ''' <summary>
    ''' Cached text colour, reread from the config every 20 frames by DrawWz and also used by
    ''' DrawLz.
    ''' </summary>
    Private ysWz As Color = Color.White  '文字颜色
    Private zjTp As Bitmap = My.Resources.v2ant  '主角图

    '绘图线程：每 mfR 毫秒画一帧，播放时刷新进度；本窗体不再是 MeGame 或已释放时结束
    Private Sub ShowDmt()
        ' Invoke waits for GetSongTime to finish on the UI thread, so a busy UI thread slows the
        ' frame rate; exceptions are swallowed so one bad frame does not end the loop.
        Do While MeGame Is Me AndAlso Not Me.IsDisposed
            Try
                If Me.Visible Then
                    DrawDmt(myBuffer.Graphics)
                    myBuffer.Render()
                End If
                ' Playback is polled only with a known positive duration, which keeps the division
                ' in GetSongTime off zero.
                If MyPlayer.playState = WMPLib.WMPPlayState.wmppsPlaying AndAlso MyPlayer.currentMedia.duration > 0 Then
                    Me.Invoke(New getPlayTime(AddressOf GetSongTime))
                End If
            Catch ex As Exception
            End Try
            Thread.Sleep(mfR)
        Loop
    End Sub

    '画一帧：背景、前景、文字、粒子、滚动层、魔方，锁为真的层不画；一层出错不误他层
    Friend Sub DrawDmt(ByVal g As Graphics)
        ' w and h are refreshed here, so the layers follow the current client size, though the
        ' buffer keeps the size it had at load.
        js += 1
        w = Me.DisplayRectangle.Width : h = Me.DisplayRectangle.Height
        ' Black shows wherever a background transition leaves part of the window uncovered.
        g.Clear(Color.Black)
        ' Layers are drawn bottom to top in this order, so text, particles, the scroll layer and
        ' the puzzles lie over the background.
        For Each ceng As Action(Of Graphics) In New Action(Of Graphics)() {AddressOf DrawBj, AddressOf DrawQj, AddressOf DrawWz, AddressOf DrawLz, AddressOf DrawZj, AddressOf DrawMf, AddressOf DrawCj}
            ' DrawBj leaves translations, scaling and clips on g; resetting before each layer
            ' keeps them from affecting the next one.
            g.ResetTransform() : g.ResetClip()
            Try
                ceng(g)
            Catch ex As Exception
            End Try
        Next
    End Sub

    '背景：按 BackMoveWay 过渡，trbc 由 0 增到 1 即为整图；动画图逐帧
    Private Sub DrawBj(ByVal g As Graphics)
        ' The image is read once into img so a swap of BackImg during the frame does not mix two
        ' images.
        If BackLockYN OrElse BackImg Is Nothing Then Exit Sub
        Dim img As Bitmap = BackImg
        ' A new image or a new transition restarts progress at 0.
        If img IsNot bjImg OrElse BackMoveWay <> bjWay Then
            bjImg = img : bjWay = BackMoveWay : trbc = 0
        End If
        ' Each animation frame is held for two ticks: with js 7 and 5 frames, (7 \ 2) Mod 5 = 3.
        If BackDhzs > 1 Then img.SelectActiveFrame(Imaging.FrameDimension.Time, (js \ 2) Mod BackDhzs)
        ' Capped at 1; once there the Select below falls to 原地不动 and the image is drawn plainly.
        trbc = Math.Min(1, trbc + 0.04)
        Dim p As Single = trbc, q As Single = 1 - p, sx As Integer = img.Width \ 2
        Dim ia As Imaging.ImageAttributes = Nothing
        ' p is progress and q = 1 - p the part left; examples below use w 800 and h 600.
        Select Case If(p >= 1, BackMoveWayLb.原地不动, bjWay)
            ' At p 0.5 the image is shifted -400 pixels and slides in from the left until the
            ' shift reaches 0.
            Case BackMoveWayLb.自左向右 : g.TranslateTransform(-q * w, 0)
            Case BackMoveWayLb.自右向左 : g.TranslateTransform(q * w, 0)
            Case BackMoveWayLb.自上向下 : g.TranslateTransform(0, -q * h)
            Case BackMoveWayLb.自下向上 : g.TranslateTransform(0, q * h)
            ' q squared eases the motion: at p 0.5 the shift is 0.25 × 800 = 200 pixels, at p 0.9
            ' only 8.
            Case BackMoveWayLb.缓入 : g.TranslateTransform(q * q * w, 0)
            Case BackMoveWayLb.缓降 : g.TranslateTransform(0, -q * q * h)
            Case BackMoveWayLb.圆形展开
                ' The radius grows to half the diagonal, so at p 1 the circle reaches the corners:
                ' 500 for an 800 × 600 window.
                Dim r As Single = p * Math.Sqrt(w * w + h * h) / 2
                Dim lj As New Drawing2D.GraphicsPath
                lj.AddEllipse(New RectangleF(w / 2 - r, h / 2 - r, 2 * r, 2 * r))
                g.SetClip(lj)
            Case BackMoveWayLb.方形展开 : g.SetClip(New RectangleF(q * w / 2, q * h / 2, p * w, p * h))
            Case BackMoveWayLb.左右展开 : g.SetClip(New RectangleF(q * w / 2, 0, p * w, h))
            Case BackMoveWayLb.上下展开 : g.SetClip(New RectangleF(0, q * h / 2, w, p * h))
            Case BackMoveWayLb.上下翻转 '倒像压扁再立起
                ' The vertical scale runs from -1 (upside down) through 0 to 1 about the centre
                ' line.
                g.TranslateTransform(0, h / 2) : g.ScaleTransform(1, 2 * p - 1) : g.TranslateTransform(0, -h / 2)
            Case BackMoveWayLb.开门
                ' Horizontal scale p about the centre, so the image widens outward from the
                ' middle.
                g.TranslateTransform(w / 2, 0) : g.ScaleTransform(p, 1) : g.TranslateTransform(-w / 2, 0)
            ' Scaled from the top after a shift of q × h, so the image grows upward from the
            ' bottom edge.
            Case BackMoveWayLb.站立 : g.TranslateTransform(0, q * h) : g.ScaleTransform(1, p)
            Case BackMoveWayLb.淡入
                ia = New Imaging.ImageAttributes
                ' Matrix33 is the alpha factor, so opacity equals p.
                ia.SetColorMatrix(New Imaging.ColorMatrix With {.Matrix33 = p})
            Case BackMoveWayLb.左右对接 '左半自左、右半自右合拢
                ' Left source half goes to the left window half shifted by -q × w / 2, right half
                ' mirrored; at p 0 each half is fully off-screen. Exit Sub skips the common draw
                ' below.
                g.DrawImage(img, New RectangleF(-q * w / 2, 0, w / 2, h), New RectangleF(0, 0, sx, img.Height), GraphicsUnit.Pixel)
                g.DrawImage(img, New RectangleF(w / 2 + q * w / 2, 0, w / 2, h), New RectangleF(sx, 0, img.Width - sx, img.Height), GraphicsUnit.Pixel)
                Exit Sub
        End Select
        g.DrawImage(img, New Rectangle(0, 0, w, h), 0, 0, img.Width, img.Height, GraphicsUnit.Pixel, ia)
    End Sub

    '前景：在 fx,fy 处画 fw×fh；自右向左时左移，出左边后从右边再来；对联词展先画横批 ForeCtrl
    Private Sub DrawQj(ByVal g As Graphics)
        ' The 横批 image is drawn before the foreground lock test, so it still shows while the
        ' foreground is locked.
        If CxFs = "对联词展" AndAlso ForeCtrl IsNot Nothing Then g.DrawImage(ForeCtrl, (w - ForeCtrl.Width) \ 2, (h - ForeCtrl.Height) \ 2) '横批
        If ForeLockYN OrElse ForeImg Is Nothing Then Exit Sub
        ' Frame choice matches DrawBj, two ticks per frame.
        If ForeDhzs > 1 Then ForeImg.SelectActiveFrame(Imaging.FrameDimension.Time, (js \ 2) Mod ForeDhzs)
        If ForeMoveWay = BackMoveWayLb.自右向左 Then
            ' Moves 3 pixels per frame; once its right edge passes x 0 it restarts at the right
            ' edge of the window.
            fx -= 3
            If fx + fw < 0 Then fx = w
        End If
        g.DrawImage(ForeImg, fx, fy, fw, fh)
    End Sub

    '文字：拼音、词目、词义、词展（英语另加同根词），颜色取配置"文字颜色"
    Private Sub DrawWz(ByVal g As Graphics)
        ' TextLockYN is raised by callers while Word fields change, so the text layer is skipped
        ' then.
        If TextLockYN Then Exit Sub
        ' Rereads the colour on frames 1, 21, 41 and so on, so the config file is read once per 20
        ' frames rather than per frame.
        If js Mod 20 = 1 Then ysWz = ColorStringToColor(ReadXml(DirPath & "data\config.xml", "文字颜色", "title"), False)
        Dim zx As New StringFormat With {.Alignment = StringAlignment.Center}
        g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
        Using br As New SolidBrush(ysWz), f1 As New Font("宋体", 30, FontStyle.Bold), f2 As New Font("宋体", 14), f3 As New Font("宋体", 20, FontStyle.Bold)
            If CxFs <> "成语接龙" Then
                ' Stacked layout: pinyin at y 10, term at y 40, meaning from y 110 with its own
                ' height or a third of the window, and 词展 text in the bottom quarter.
                g.DrawString(Word.py, f2, br, New RectangleF(0, 10, w, 30), zx)
                g.DrawString(Word.cm, f1, br, New RectangleF(0, 40, w, 60), zx)
                g.DrawString(Word.cy, f2, br, New RectangleF(20, 110, w - 40, If(Word.cyheight > 0, Word.cyheight, h \ 3)))
                g.DrawString(Word.zj, f3, br, New RectangleF(20, h - h \ 4, w - 40, h \ 4), zx)
            End If
            ' English mode adds CyjlStr below the meaning area, at 120 plus a third of the height.
            If CxFs = "英语" Then g.DrawString(CyjlStr, f2, br, New RectangleF(20, 120 + h \ 3, w - 40, h \ 3))
        End Using
    End Sub

    '粒子：按 PartName 移动后画出，带 txt 的（成语接龙）画成字
    Private Sub DrawLz(ByVal g As Graphics)
        ' The particle layer is skipped while PartLockYN is True, which is also the state during
        ' the 五词魔方 puzzle.
        If PartLockYN OrElse PartImgSz Is Nothing Then Exit Sub
        ' A local reference keeps the whole frame on one array even if PartImgSz is replaced
        ' meanwhile.
        Dim sz() As PartImg = PartImgSz
        MoveLz(sz, w, h)
        Using f As New Font("宋体", 20, FontStyle.Bold), br As New SolidBrush(ysWz)
            For i As Integer = 0 To UBound(sz)
                ' In VB, <> Nothing on a String treats Nothing as empty, so an empty txt also
                ' counts as an image particle.
                If sz(i).txt <> Nothing Then
                    g.DrawString(sz(i).txt, f, br, sz(i).x, sz(i).y)
                Else
                    ' Particles without their own image use particle 0's image.
                    g.DrawImage(If(sz(i).img, sz(0).img), sz(i).x, sz(i).y) '焰花只有 0 号有图
                End If
            Next
        End Using
    End Sub

    '粒子移动：雨直落；雪、花、叶摆动（dltL 至 dltR）下落，心、泡摆动上升；飞球横飞；
    '焰花从 0 号的发射点（dltL,dltR）以 0 号的 vy 为速迸发；出窗口的从对边重来
    Friend Shared Sub MoveLz(ByVal sz() As PartImg, ByVal w As Single, ByVal h As Single)
        ' Moves particles by their velocity and then applies the wrap or bounce rule of the
        ' current PartName; Shared so it works on any particle array and size.
        Dim n As Integer = UBound(sz)
        For i As Integer = 0 To n
            With sz(i)
                ' Position moves first, so the boundary tests below see the new position.
                .x += .vx : .y += .vy
                ' Text particles, detected from particle 0, use PartWay.粒子 instead of PartName.
                Select Case If(sz(0).txt <> Nothing, PartWay.粒子, PartName)
                    Case PartWay.rain
                        If .y > h Then .y = -50 : .x = Rnd() * w
                    Case PartWay.snow, PartWay.flower, PartWay.leaf, PartWay.lover, PartWay.ball
                        ' Horizontal sway: vx flips when x passes dltR moving right or dltL moving
                        ' left, keeping the particle between those bounds.
                        If (.x > .dltR AndAlso .vx > 0) OrElse (.x < .dltL AndAlso .vx < 0) Then .vx = -.vx
                        ' Falling particles restart above the top at -40; rising ones restart at
                        ' the bottom once they pass -200.
                        If .y > h AndAlso .vy > 0 Then .y = -40
                        If .y < -200 AndAlso .vy < 0 Then .y = h
                    Case PartWay.circle
                        If .x > w Then .x = -40 : .y = Rnd() * h
                    Case PartWay.fire
                        ' Particle 0 is pinned to the launch point (dltL, dltR), which the others
                        ' read.
                        If i = 0 Then
                            .x = .dltL : .y = .dltR
                        ElseIf (.vx = 0 AndAlso .vy = 0) OrElse Math.Abs(.x - sz(0).dltL) + Math.Abs(.y - sz(0).dltR) > h / 3 OrElse .y > h Then
                            ' Sparks are spread evenly on a circle: with n 12, particle 3 gets
                            ' angle π / 2, so vx 0 and vy equal to particle 0's vy, which moves
                            ' downward on screen.
                            Dim a As Double = 2 * Math.PI * i / n
                            .x = sz(0).dltL : .y = sz(0).dltR
                            .vx = sz(0).vy * Math.Cos(a) : .vy = sz(0).vy * Math.Sin(a)
                        Else
                            ' Gravity adds 0.3 to vy per frame, bending the burst downward.
                            .vy += 0.3
                        End If
                    Case Else
                        ' Default wrap with a 40-pixel margin on all four sides.
                        If .x < -40 Then .x = w
                        If .x > w Then .x = -40
                        If .y < -40 Then .y = h
                        If .y > h Then .y = -40
                End Select
            End With
        Next
    End Sub

    '滚动层：srcBitmap 随 mX 左移，可拖动（dx,dy）；成语接龙主角按 Ai 沿方向键走，出边从对边进
    Private Sub DrawZj(ByVal g As Graphics)
        ' srcBitmap is read once into bmp so a swap during the frame does not change the image
        ' mid-draw.
        If ZjLockYN Then Exit Sub
        Dim bmp As Bitmap = srcBitmap
        If bmp IsNot Nothing Then
            ' Example: a 300-pixel image is reset to x = w when mX reaches -301.
            mX -= 1
            If mX + bmp.Width < 0 Then mX = w
            g.DrawImage(bmp, mX + dx, dy)
        End If
        If CxFs = "成语接龙" Then
            ' Adding w before Mod keeps a leftward step non-negative: w 800, xMove 2, Ai 4 and
            ' arrowX -1 give (2 - 4 + 800) Mod 800 = 798.
            xMove = (xMove + arrowX * Ai + w) Mod w
            yMove = (yMove + arrowY * Ai + h) Mod h
            g.DrawImage(zjTp, xMove, yMove, 32, 32)
        End If
    End Sub

    '五词魔方：4×4 格，字 WordInfor(i,0)，底色 WordInfor(i,2)
    Private Sub DrawMf(ByVal g As Graphics)
        ' The form's title, not CxFs, selects this layer.
        If Me.Text <> "五词魔方" Then Exit Sub
        ' MfGz is shared with MouseDown, so the cells drawn here are the ones hit-tested there.
        Dim gz As Rectangle = MfGz(), s As Integer = gz.Width \ 4
        Dim zx As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
        ' Font height is half a cell in pixels, so the text scales with the window.
        Using f As New Font("宋体", s \ 2, FontStyle.Bold, GraphicsUnit.Pixel)
            For i As Integer = 0 To 15
                ' Cell i is at column i Mod 4 and row i \ 4, with a 2-pixel gap; cell 6 is column
                ' 2 of row 1.
                Dim gzi As New Rectangle(gz.X + (i Mod 4) * s, gz.Y + (i \ 4) * s, s - 2, s - 2)
                Using br As New SolidBrush(ColorStringToColor(WordInfor(i, 2), False))
                    g.FillRectangle(br, gzi)
                End Using
                g.DrawString(WordInfor(i, 0), f, Brushes.Black, gzi, zx)
            Next
        End Using
    End Sub

    '五词魔方格子区域：居中，边长为窗口短边的 2/3
    Private Function MfGz() As Rectangle
        ' Example: a 600 × 450 area gives s 75, a 300-pixel grid at x 150 and y 75.
        Dim s As Integer = Math.Min(Me.DisplayRectangle.Width, Me.DisplayRectangle.Height) \ 6
        Return New Rectangle((Me.DisplayRectangle.Width - 4 * s) \ 2, (Me.DisplayRectangle.Height - 4 * s) \ 2, 4 * s, 4 * s)
    End Function

    ''' <summary>
    ''' Records the press point and drag start, then, depending on the mode, rotates a 五词魔方 row or
    ''' column or passes the click to the 词句魔方 or 词句考场 handler.
    ''' </summary>
    Private Sub FormGame_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        MousePressPoint = e.Location
        x0 = e.X : y0 = e.Y
        ' 五词魔方：单击格子偏左（右）处，该行左（右）移一格；偏上（下）处，该列上（下）移一格。
        ' 只移字、序号、颜色三列，第 4 列不动；MouseUp 随即判断。
        If Me.Text = "五词魔方" AndAlso PartLockYN Then
            Dim gz As Rectangle = MfGz(), s As Integer = gz.Width \ 4
            If Not gz.Contains(e.Location) Then Exit Sub
            ' c and r are the cell column and row; ox and oy are the click's offset from that
            ' cell's centre.
            Dim c As Integer = (e.X - gz.X) \ s, r As Integer = (e.Y - gz.Y) \ s
            ' Example: s 75 and a click 10 pixels into a cell horizontally gives ox = 10 - 37 =
            ' -27, a point left of centre.
            Dim ox As Integer = e.X - gz.X - c * s - s \ 2, oy As Integer = e.Y - gz.Y - r * s - s \ 2
            ' The larger offset decides between row and column; a tie counts as horizontal.
            Dim hx As Boolean = Math.Abs(ox) >= Math.Abs(oy)  '横移
            Dim yw As Integer = If(If(hx, ox, oy) < 0, 3, 1)  '移位：1 右（下），3 左（上）
            For col As Integer = 0 To 2
                Dim t(3) As String
                For k As Integer = 0 To 3
                    ' Rotation by yw: with yw 1 on row 1, cell 4 moves to position 5 and cell 7
                    ' wraps to 4; yw 3 turns the other way.
                    t((k + yw) Mod 4) = WordInfor(If(hx, r * 4 + k, k * 4 + c), col)
                Next
                For k As Integer = 0 To 3
                    WordInfor(If(hx, r * 4 + k, k * 4 + c), col) = t(k)
                Next
            Next
        End If
        ' A 五词魔方 click outside the grid has already returned above, so it does not reach these
        ' calls.
        If CxFs = "词句魔方" Then Cjmfdj(e.Location)
        If CxFs = "词句考场" Then Kcdj(e.Location)
    End Sub

    '词句魔方：先点左边的前半句，再点右边的后半句。相接则配成（得该组剩余值的五分之一），
    '不接则该组剩余值减25；十组配齐按积分定级别
    Private Sub Cjmfdj(ByVal p As Point)
        ' Matched groups are skipped, so their boxes on either side do not react to clicks.
        For j As Integer = 0 To 9
            If ylCjb.Contains(j) Then Continue For
            ' A click on a left box selects that group; clicking another left box replaces the
            ' choice.
            If CjGz(j, 0).Contains(p) Then cjXz = j
            ' The right box for group j is at row ylWz(j,2), the same row DrawCj uses for j's
            ' second half.
            If cjXz < 0 OrElse Not CjGz(ylWz(j, 2), 1).Contains(p) Then Continue For
            If j = cjXz Then
                ' Example: an untouched group scores 100 \ 5 = 20; after one wrong try it scores
                ' 75 \ 5 = 15, so the most for ten groups is 200.
                ylCjb.Add(j) : yxjf += ylWz(j, 3) \ 5 : cjXz = -1
                PlaySx2("咚咚咚", True)
                If ylCjb.Count = 10 Then
                    Dim jb As Integer = yxjf
                    CjpdYxjb(jb)
                    MeNet.RichTextBox1.Text = "十组全部配好，得" & yxjf & "分，级别：" & yxjb & "！"
                End If
            Else
                ' The penalty falls on the selected group, floored at 0, and the selection stays
                ' for another try.
                ylWz(cjXz, 3) = Math.Max(0, ylWz(cjXz, 3) - 25)
                PlaySx2("失败", True)
                MeNet.RichTextBox1.Text = "这两个半句不相接，请再选！"
            End If
            Exit Sub
        Next
    End Sub

    '词句考场：点甲乙丙丁作答（对者2分）或点下一题，随即换题
    Private Sub Kcdj(ByVal p As Point)
        ' Clicks after the last question do nothing.
        Dim q As Integer = zjcsSelect
        If q > UBound(jlMj) Then Exit Sub
        For k As Integer = 1 To 4
            If Not KcGz(k).Contains(p) Then Continue For
            ' Line breaks are removed from the option before it is compared with the answer in
            ' column 5.
            If Replace(jlMj(q, k), vbCrLf, "") = jlMj(q, 5) Then
                yxjf += 2
                PlaySx2("咚咚咚", True)
            Else
                PlaySx2("失败", True)
                MeNet.RichTextBox1.Text = "答错了，正确答案是：" & jlMj(q, 5) & "！"
            End If
            ' Any answer moves on to the next question, right or wrong.
            Kcxt()
            Exit Sub
        Next
        ' The 下一题 box skips the question without changing the score.
        If KcGz(5).Contains(p) Then Kcxt()
    End Sub

    '下一题，重新计时；题已做完则按积分定级别
    Private Sub Kcxt()
        ' Called from clicks and, when the minute runs out, from DrawCj through Invoke; both paths
        ' restart the timer.
        zjcsSelect += 1 : startTime = Now
        If zjcsSelect <= UBound(jlMj) Then Exit Sub
        Dim jb As Integer = yxjf
        CjpdYxjb(jb)
        MeNet.RichTextBox1.Text = "考试结束，得" & yxjf & "分，级别：" & yxjb & "！"
    End Sub

    '词句魔方第 i 行的框：zy 为 0 在左（前半句），1 在右（后半句）
    Private Function CjGz(ByVal i As Integer, ByVal zy As Integer) As Rectangle
        ' Example: an 800 × 550 area gives kd 400 and hg 50, so row 2's left box is (10, 140, 380,
        ' 44) and its right box starts at x 410.
        Dim kd As Integer = Me.DisplayRectangle.Width \ 2, hg As Integer = (Me.DisplayRectangle.Height - 50) \ 10
        Return New Rectangle(zy * kd + 10, 40 + i * hg, kd - 20, hg - 6)
    End Function

    '词句考场的框：0 题干，1 至 4 甲乙丙丁，5 下一题
    Private Function KcGz(ByVal k As Integer) As Rectangle
        ' Example: an 800 × 450 area gives hg 50; the stem is (20, 40, 760, 94), option 1 starts
        ' at y 140, option 4 at 290, and 下一题 is (660, 400, 120, 36).
        Dim kd As Integer = Me.DisplayRectangle.Width, hg As Integer = (Me.DisplayRectangle.Height - 100) \ 7
        If k = 5 Then Return New Rectangle(kd - 140, Me.DisplayRectangle.Height - 50, 120, 36)
        If k = 0 Then Return New Rectangle(20, 40, kd - 40, 2 * hg - 6)
        Return New Rectangle(20, 40 + (k + 1) * hg, kd - 40, hg - 6)
    End Function

    '词句魔方：左列前半句，右列打乱的后半句，所选者黄框，配好的绿字；
    '词句考场：题干、甲乙丙丁与下一题，每题限一分钟，到时换题。上方为进度与得分
    Private Sub DrawCj(ByVal g As Graphics)
        ' Both modes use the same font and draw a status line at the top.
        If CxFs <> "词句魔方" AndAlso CxFs <> "词句考场" Then Exit Sub
        Dim ts As String  '上方提示
        Using f As New Font("宋体", 16, FontStyle.Bold)
            If CxFs = "词句魔方" Then
                For j As Integer = 0 To 9
                    Dim br As Brush = If(ylCjb.Contains(j), Brushes.Lime, Brushes.White)
                    Kz(g, CjGz(j, 0), jlMj(j, 0), f, br, j = cjXz)
                    ' Group j's second half is drawn at right-hand row ylWz(j,2), so the right
                    ' column appears shuffled while hit tests still map to j.
                    Kz(g, CjGz(ylWz(j, 2), 1), jlMj(j, 1), f, br, False)
                Next
                ts = "已配好 " & ylCjb.Count & " 组  得分：" & yxjf & "  " & yxjb
            ElseIf zjcsSelect <= UBound(jlMj) Then
                ' sy counts down from 60 in whole seconds from startTime.
                Dim q As Integer = zjcsSelect, sy As Integer = 60 - Int((Now - startTime).TotalSeconds)  '剩余秒数
                ' Kcxt runs on the UI thread and the drawing thread waits for it; the frame still
                ' draws the old question, and the next frame shows the new one with 60 seconds.
                If sy <= 0 Then Me.Invoke(New MethodInvoker(AddressOf Kcxt))
                Kz(g, KcGz(0), jlMj(q, 0), f, Brushes.White, False)
                For k As Integer = 1 To 4
                    Kz(g, KcGz(k), Mid("甲乙丙丁", k, 1) & "、" & jlMj(q, k), f, Brushes.White, False)
                Next
                Kz(g, KcGz(5), "下一题", f, Brushes.Yellow, False)
                ts = "第 " & q + 1 & " 题  剩 " & sy & " 秒  得分：" & yxjf
            Else
                ts = "考试结束  得分：" & yxjf & "  级别：" & yxjb
            End If
            g.DrawString(ts, f, Brushes.Yellow, 10, 8)
        End Using
    End Sub

    '半透明底的框中写字，xz 为真时黄色粗边
    Private Sub Kz(ByVal g As Graphics, ByVal gz As Rectangle, ByVal wz As String, ByVal f As Font, ByVal br As Brush, ByVal xz As Boolean)
        ' Alpha 150 darkens what lies beneath so the text stays readable; a selected box gets a
        ' 3-pixel yellow border instead of a 1-pixel grey one.
        Using bj As New SolidBrush(Color.FromArgb(150, 0, 0, 0)), p As New Pen(If(xz, Color.Yellow, Color.Gray), If(xz, 3, 1))
            g.FillRectangle(bj, gz)
            g.DrawRectangle(p, gz)
        End Using
        ' Text is centred vertically and left-aligned in the box.
        g.DrawString(wz, f, br, gz, New StringFormat With {.LineAlignment = StringAlignment.Center})
    End Sub

    Private Sub FormGame_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        '成语接龙、音乐词展：按住拖动滚动层，松开时 MouseUp 记下
        If e.Button <> MouseButtons.None AndAlso (CxFs = "成语接龙" OrElse CxFs = "音乐词展") Then
            ' Example: xi 30 and a drag from x0 100 to 160 give dx 90; MouseUp then stores 90 in
            ' xi so the next drag continues from there.
            dx = xi + (e.X - x0)
            dy = yi + (e.Y - y0)
        End If
    End Sub

    '把成语接龙 CyjlStr 画成一行图片放入 srcBitmap 由绘图线程滚动，也作存桌面用的 PictureTextImg
    Public Shared Sub DrawCyjl()
        ' An empty string also equals Nothing in VB, so empty text exits too.
        If CyjlStr = Nothing Then Exit Sub
        Dim fnt As New Font("宋体", 24, FontStyle.Bold)
        Dim sz As SizeF = GetWordSize(CyjlStr, fnt)
        ' One extra pixel each way covers CInt rounding the measured size down.
        Dim bmp As New Bitmap(CInt(sz.Width) + 1, CInt(sz.Height) + 1)
        Using g As Graphics = Graphics.FromImage(bmp), br As New SolidBrush(ColorStringToColor(ReadXml(DirPath & "data\config.xml", "文字颜色", "title"), False))
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            g.DrawString(CyjlStr, fnt, br, 0, 0)
        End Using
        fnt.Dispose()
        ' The same bitmap becomes both the scroll image and PictureTextImg; mX is not reset, so it
        ' continues from its current position.
        ZjLockYN = True
        srcBitmap = bmp
        PictureTextImg = bmp
        ZjLockYN = False
    End Sub
End Class
