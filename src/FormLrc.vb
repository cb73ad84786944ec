' Shows one line of lyric or word text centred near the bottom of the screen in a borderless
' layered window, polled by a timer. Each tick either copies the current lyric from FormGame or
' fetches new word text through GetCzText, then resizes the window and calls ShowLrc. ShowLrc
' paints a soft shadow, an outline, a green fill and a red overlay into a bitmap. It then hands
' the bitmap to ModLrc.DrawBP. The shared czYN flag gates drawing, and clearing it makes the next
' tick restore MeGame and MeNet and close the window.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

Public Class FormLrc

    ''' <summary>
    ''' X and Y are set by ShowLrc before it calls GetStringImage, which reads them so both bitmaps
    ''' place the text at the same spot.
    ''' </summary>
    Dim X As Integer
    Dim Y As Integer
    Dim BP As Bitmap
    Dim FT As Font = New Font("幼圆", 40, FontStyle.Regular, GraphicsUnit.Pixel)
    Dim yn As Boolean
    Dim timerJs As Integer
    Dim showText As String = Nothing
    Dim formatCz As New StringFormat '生成自定义文本对齐方式的实例
    ''' <summary>
    ''' Owned by this form and reused across calls; GetStringImage disposes the previous bitmap
    ''' before making a new one, so callers must not dispose what it returns.
    ''' </summary>
    Dim SecondStringBP As Bitmap


    ''' <summary>
    ''' The overlay copy is cut to Me.Width * s pixels, so s = 0 gives a zero-width source and
    ''' leaves only the green text, while s = 1 covers it fully with the red copy.
    ''' </summary>
    Friend Sub ShowLrc(ByVal MusicText As String, ByVal s As Double, ByVal wordLeng As Integer) 'MusicText 显示的文字 s显示比例
        If czYN = False Then Exit Sub
        If BP IsNot Nothing Then BP.Dispose() '不为空就销毁
        BP = New Bitmap(Me.Width, Me.Height)  '创建位图
        Using g As Graphics = Graphics.FromImage(BP)
            g.SmoothingMode = SmoothingMode.HighQuality
            g.CompositingMode = CompositingMode.SourceOver
            '设置文件呈现品质
            g.TextRenderingHint = TextRenderingHint.AntiAliasGridFit

            ' The form spans the whole screen width from Left 0, so centring on SCREEN_W also
            ' centres the text on screen; the Double result is rounded into the Integer field.
            X = (SCREEN_W - wordLeng) / 2

            Y = 20
            '=====================修改 加粗====================

            For i As Integer = 1 To 5
                ' Each pass moves the shadow one pixel further down-right and fades it: i = 1
                ' starts at alpha 72 and i = 5 reaches 0, so the shadow thins out with distance.
                Using br As New LinearGradientBrush(New Point(0, 0), New Point(0, 1), Color.FromArgb(180 * 0.5 - i * 18, 0, 0, 0), Color.FromArgb(100 - i * 20, 0, 0, 0))
                    g.DrawString(MusicText, FT, br, X + i, Y + i) '绘制阴影
                End Using

            Next
            '========================================================
            '========================================================
            '以下绘制边框=============
            For i As Integer = 1 To 3
                ' Both colours share one alpha, 60 at i = 1, 30 at i = 2 and 0 at i = 3, so the
                ' outline drawn in eight directions fades from the inside out.
                Using br As New LinearGradientBrush(New Point(0, 0), New Point(0, 1), Color.FromArgb(180 * 0.5 - i * 30, 0, 0, 0), Color.FromArgb(180 * 0.5 - i * 30, 0, 0, 0))
                    g.DrawString(MusicText, FT, br, X - i, Y) '绘制阴影
                    g.DrawString(MusicText, FT, br, X - i, Y - i) '绘制阴影
                    g.DrawString(MusicText, FT, br, X, Y - i) '绘制阴影
                    g.DrawString(MusicText, FT, br, X + i, Y - i) '绘制阴影
                    g.DrawString(MusicText, FT, br, X + i, Y) '绘制阴影
                    g.DrawString(MusicText, FT, br, X + i, Y + i) '绘制阴影
                    g.DrawString(MusicText, FT, br, X, Y + i) '绘制阴影
                    g.DrawString(MusicText, FT, br, X - i, Y + i) '绘制阴影
                End Using
            Next

            Using br As New LinearGradientBrush(New Point(X, Y), New Point(X, Y + FT.Height), Color.YellowGreen, Color.DarkGreen)
                g.DrawString(MusicText, FT, br, X, Y)  ' 这个是绘制文字的代码
            End Using
            '以上绘制边框============
            g.DrawImage(GetStringImage(MusicText), New Rectangle(X, Y, Me.Width * s, Me.Height), New Rectangle(X, Y, Me.Width * s, Me.Height), GraphicsUnit.Pixel)
        End Using
        ' ModLrc.DrawBP receives the finished bitmap with alpha 255.
        Me.BackgroundImage = BP
        ModLrc.DrawBP(Me, BP, 255)
    End Sub

    Private Function GetStringImage(ByVal s As String) As Bitmap '获取要显示的字符串的位图
        If SecondStringBP IsNot Nothing Then SecondStringBP.Dispose() '不为空就销毁
        SecondStringBP = New Bitmap(Me.Width, Me.Height)  '创建位图
        '为了美观期间，这里可以重新调整字体的大小
        Using g As Graphics = Graphics.FromImage(SecondStringBP)
            g.SmoothingMode = SmoothingMode.HighQuality
            g.CompositingMode = CompositingMode.SourceOver
            '设置文件呈现品质
            g.TextRenderingHint = TextRenderingHint.AntiAliasGridFit
            Using br As New LinearGradientBrush(New Point(X, Y), New Point(X, Y + FT.Height), Color.LightYellow, Color.Red)
                g.DrawString(s, FT, br, X, Y)
            End Using
        End Using
        Return SecondStringBP
    End Function

    ''' <summary>
    ''' The music mode polls every 60 ms to follow lyric changes, while the word mode ticks every
    ''' 2000 ms; timerJs = -1 makes the first tick load text at once.
    ''' </summary>
    Private Sub FormLrc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If CxFs = "音乐词展" Then
            Timer1.Interval = 60
        ElseIf CxFs = "词展" Then
            Timer1.Interval = 2000
        End If
        timerJs = -1
        czYN = True
        Timer1.Enabled = True
    End Sub

    Private Sub FormLrc_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown

        ' Comparing a String with Nothing in VB also matches an empty string, so clicks before any
        ' text is shown are ignored.
        If showText = Nothing Then Exit Sub '第一次不执行
        If CxFs = "词展" Then
            Timer1.Enabled = False
            If DmtmsYN = "DMT" Then  '自动出现Game窗体

                If MeGame.Visible = False Then
                    MeGame.Show()
                End If

            End If
            If MeNet.WindowState = FormWindowState.Minimized Then MeNet.WindowState = FormWindowState.Normal  '如果单词窗体是隐藏的，就显示
            czYN = False '窗体退出词展
            Me.Close()
        End If


    End Sub
    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            ' &H80000 is the WS_EX_LAYERED extended style, which lets the window be drawn from a
            ' per-pixel alpha bitmap.
            cp.ExStyle = cp.ExStyle Or &H80000 '分层窗体
            Return cp

        End Get
    End Property
    Private Sub FormLrc_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If showText = Nothing Then Exit Sub '第一次不执行

        If CxFs = "词展" Then   '这种方法，是在词展模式下，移动鼠标到词展上，鼠标会变成小手轴
            Dim ftCz As New Font("幼圆", 40, FontStyle.Regular, GraphicsUnit.Pixel)
            Dim showSize As SizeF = GetWordSize(showText, ftCz)
            ftCz.Dispose()
            ' Builds the text's screen rectangle, bottom-centred and 15 pixels above the screen
            ' edge, and compares it against the mouse position converted to screen coordinates.
            Dim rt As New Rectangle((SCREEN_W - showSize.Width) / 2, SCREEN_H - showSize.Height - 3 * 5, showSize.Width, showSize.Height)
            If rt.Contains(e.X + Me.Left, e.Y + Me.Top) Then
                Me.Cursor = Cursors.Hand
            Else
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick


        ' Runs when a click, a failed lookup or other code has cleared czYN.
        If czYN = False Then
            If DmtmsYN = "DMT" Then  '自动出现Game窗体

                If MeGame.Visible = False Then
                    MeGame.Show()
                End If

            End If
            If MeNet.WindowState = FormWindowState.Minimized Then MeNet.WindowState = FormWindowState.Normal  '如果单词窗体是隐藏的，就显示
            Timer1.Enabled = False

            Me.Close()
            Exit Sub
        End If

        Dim showSize As SizeF
        If CxFs = "音乐词展" Then
            ' Redraws only when the lyric text changes, so unchanged lyrics cost nothing per 60 ms
            ' tick.
            If FormGame.LrcGch <> showText Then '仅当文字变化时
                showText = FormGame.LrcGch '交换至于类中
                showSize = GetWordSize(showText, New Font("幼圆", 40, FontStyle.Regular, GraphicsUnit.Pixel))
                Me.Width = SCREEN_W
                Me.Left = 0
                Me.Top = SCREEN_H - showSize.Height - 55
                ' yn is only toggled in the word-display branch, so here it keeps whatever value
                ' that mode left.
                If yn Then
                    ShowLrc(showText, 0, showSize.Width)
                Else
                    ShowLrc(showText, 1, showSize.Width)
                End If
            End If

        ElseIf CxFs = "词展" Then
            '改变显示大小和方向
            If timerJs >= 10 Or timerJs = -1 Then '每5s进入一次 timerJs = -1达到第一次进入目的 10
                ' Toggling yn swaps s between 0 and 1 on each refresh, so the text alternates
                ' between green and red.
                yn = Not yn
                timerJs = 0
                GetCzText(showText)
                If showText = Nothing Then
                    Timer1.Enabled = False
                    MsgBox("查找失败！", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "提示")
                    ' Clears czYN and reruns this handler so the czYN = False branch restores the
                    ' other windows before closing.
                    czYN = False : Timer1_Tick(sender, e)  '照常还原窗体后关闭
                    Exit Sub
                End If
                If AutoYycz = "zw" Then
                    '根据所选的模块，翻译文字的格式分解
                    If Cznr = "jz" Or Cznr = "yy" Then
                        ' Puts each full-width-semicolon part on its own line: "a；b" becomes "a；"
                        ' + vbCrLf + "b" + vbCrLf.
                        Dim sf() As String = showText.Split("；"c)
                        showText = Nothing
                        For i As Integer = 0 To sf.Length - 1
                            If i < sf.Length - 1 Then
                                showText = showText + sf(i) + "；" + vbCrLf

                            Else
                                showText = showText + sf(i) + vbCrLf
                            End If

                        Next
                        '这样输出的结果后面是有一个空行的
                    End If
                End If
                showSize = GetWordSize(showText, New Font("幼圆", 40, FontStyle.Regular, GraphicsUnit.Pixel))
                Me.Width = SCREEN_W
                Me.Left = 0
                ' Thirty pixels taller than the text, with Top set so the window sits flush
                ' against the bottom of the screen.
                Me.Height = showSize.Height + 10 * 3 '大于字体高度三个变成
                Me.Top = SCREEN_H - Me.Height
                If yn = False Then
                    ShowLrc(showText, 1, showSize.Width)
                Else
                    ShowLrc(showText, 0, showSize.Width)
                End If

            End If
            timerJs = timerJs + 1
        End If



    End Sub
End Class
