' Downloads an image from a URL or loads one from disk, shapes it into the background or
' foreground bitmaps the form keeps, and writes local HTML pages of thumbnails or music links that
' the embedded browser then shows. Two menu captions steer most paths: mnuBjQj chooses background
' ("背景") or foreground, and mnuDtJt chooses animated ("动态") or static handling. Each change to the
' shared image fields sits between setting BackLockYN or ForeLockYN to True and back to False. The
' keyword menu handlers call GetPicPage, which filters ImgTpList into picfilelist and then calls
' GetImgWebPage to write data\tphtm.htm and navigate to it.
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Web
Partial Public Class ImgBrows
    Inherits System.Windows.Forms.Form

#Region "下载图片并设置为背景或前景图"
    '根据指定的网址直接下载图片并设为背景或前景图
    Private Sub DownImgForUrl(ByVal imgUrl As String, ByVal imgNo As String)
        ' The bar is shown for the transfer; after the download and image handling it is reset to
        ' Value 0 and Maximum 100.
        MeNet.ProgressBar1.Visible = True
        Dim tempLj As String
        ' The extension is the last four characters of the URL, so ".../a.gif" makes the temp file
        ' DirPath\tempImg\<imgNo>.gif; with a five-letter extension such as ".jpeg" the piece is
        ' "jpeg", with no dot.
        Dim tempLx As String = Strings.Right(imgUrl, 4)
        tempLj = DirPath & "tempImg\" & imgNo & tempLx
        ' Any network or file error is swallowed here; the size check on the temp file below
        ' decides whether the download counts.
        Try
            Dim Request As HttpWebRequest
            Dim Response As HttpWebResponse
            ' 用WebRequest的静态方法Create初始化WebRequest
            Request = WebRequest.Create(imgUrl)
            '得到网络流
            Response = Request.GetResponse()
            '设置进度条最大值
            Dim length As Long = Response.ContentLength
            ' The bar's range is the byte count the response reports.
            MeNet.ProgressBar1.Maximum = length
            Dim instream As Stream = Response.GetResponseStream
            Dim outstream As Stream = New FileStream(tempLj, FileMode.Create)

            Dim bufferlon As Integer
            ' VB array bounds are inclusive, so this buffer holds 1025 bytes.
            Dim buffer(1024) As Byte
            bufferlon = instream.Read(buffer, 0, buffer.Length)
            Dim blh As Long = 0
            ' Each pass writes the chunk just read and reads the next one; Read returns 0 at the
            ' end of the stream, which ends the loop, and the running total blh feeds the bar.
            While 0 < bufferlon
                '写数据
                outstream.Write(buffer, 0, bufferlon)
                bufferlon = instream.Read(buffer, 0, buffer.Length)
                blh = bufferlon + blh
                '更新进度条
                MeNet.ProgressBar1.Value = blh
            End While

            outstream.Close()
            instream.Close()
        Catch ex As Exception
        End Try
        ' The download is kept only if the temp file exists and is over 3000 bytes; otherwise the
        ' failure message is shown and the file is deleted.
        If File.Exists(tempLj) Then
            Dim qcimgFileInf As New FileInfo(tempLj)
            If qcimgFileInf.Length > 3000 Then
                ' Background branch: builds imgTp, counts its frames into imgdhzs, copies the temp
                ' file to BackImgBdPath, then stores a clone in BackImg.
                If mnuBjQj.Text = "背景" Then
                    Dim imgdhzs As Integer = 1
                    Dim imgTp As Bitmap
                    ' The background copy is named by Word.ID, not imgNo.
                    BackImgBdPath = DirPath & "tempImg\" & Word.ID.ToString & tempLx

                    ' Animated mode opens the file itself as a bitmap and counts frames along its
                    ' first frame dimension. Several frames force the motion caption to "原地不动",
                    ' which runs mnuComb_TextChanged; a single frame narrower than the display
                    ' area is stretched to the full display rectangle.
                    If mnuDtJt.Text = "动态" Then
                        imgTp = New Bitmap(tempLj.Replace("\", "/"))
                        Dim fd As New FrameDimension(imgTp.FrameDimensionsList(0))
                        imgdhzs = imgTp.GetFrameCount(fd)
                        If imgdhzs > 1 Then
                            mnuComb.Text = "原地不动"
                        ElseIf imgTp.Width < MeGame.DisplayRectangle.Width Then
                            Dim imgYt As Bitmap = imgTp  '原图占着文件，换下即释放
                            imgTp = New Bitmap(imgYt, MeGame.DisplayRectangle.Width, MeGame.DisplayRectangle.Height)
                            imgYt.Dispose()
                        End If
                    Else
                        imgdhzs = 1
                        imgTp = GetImgForArray(tempLj)
                        ' Static mode takes its bitmap from GetImgForArray. An 800x600 image
                        ' passes this test (800 > 610) and is stretched to the display rectangle;
                        ' a 600x600 image fails it and is fitted to the window height below.
                        If imgTp.Width > imgTp.Height + 10 Then
                            imgTp = New Bitmap(imgTp, MeGame.DisplayRectangle.Width, MeGame.DisplayRectangle.Height)
                        Else
                            '加载背景时，高度以窗口为准，不足的部分以黑色补充
                            Dim g As Graphics
                            Dim backImg As New Bitmap(MeGame.Width, MeGame.Height)
                            Dim i As Integer = MeGame.Height
                            Try
                                ' Width that keeps the aspect ratio: with a 400-pixel-high window
                                ' and a 300x600 picture, s = 400*300/600 = 200, so a 200x400 copy
                                ' is drawn at x = (Width - 200) / 2 on the black canvas.
                                Dim s As Integer = i * imgTp.Width / imgTp.Height
                                Dim img As Image = imgTp.GetThumbnailImage(s, i, Nothing, New IntPtr(1))
                                Dim yhfx As String = "no"
                                ' Turns the feather menu caption into the mode code ImgFeather
                                ' accepts; a caption not listed leaves "no", and no feathering is
                                ' done.
                                Select Case mnuYh.Text
                                    Case "不羽化"
                                        yhfx = "no"
                                    Case "左右羽化"
                                        yhfx = "lr"
                                    Case "上下羽化"
                                        yhfx = "td"
                                    Case "四周羽化"
                                        yhfx = "lrtd"
                                End Select
                                If yhfx <> "no" Then
                                    ' ImgFeather returns Nothing when the picture is smaller than
                                    ' the feather width or the mode is unknown; If() then keeps
                                    ' the unfeathered image.
                                    img = If(ImgFeather(img, 50, yhfx), img)
                                End If
                                g = Graphics.FromImage(backImg)
                                g.Clear(Color.Black)
                                g.DrawImageUnscaled(img, (MeGame.Width - s) / 2, 0)
                                ' A clone is kept so the canvas and its Graphics can be disposed;
                                ' if anything in this block throws, imgTp stays the unpadded
                                ' bitmap.
                                imgTp = CType(backImg.Clone, Bitmap)
                                backImg.Dispose()
                                g.Dispose()
                            Catch ex As Exception
                            End Try
                        End If
                    End If

                    Try
                        ' The copy overwrites any earlier file at BackImgBdPath; a failed copy is
                        ' ignored and the background is still replaced.
                        File.Copy(tempLj, BackImgBdPath, True)
                    Catch ex As Exception
                    End Try
                    ' BackImg receives a clone, so the dispose of imgTp below leaves it usable.
                    BackLockYN = True
                    BackImg = imgTp.Clone
                    BackDhzs = imgdhzs
                    BackLockYN = False
                    imgTp.Dispose()
                Else
                    ' Foreground branch: records the source URL and temp path, then stores the
                    ' image, its position values and its frame count.
                    ForeImgWebPath = imgUrl
                    ForeImgBdPath = tempLj
                    Dim imgdhzs As Integer = 1
                    Dim imgTp As Bitmap
                    If mnuDtJt.Text = "动态" Then
                        imgTp = New Bitmap(tempLj.Replace("\", "/"))
                        Dim fd As New FrameDimension(imgTp.FrameDimensionsList(0))
                        imgdhzs = imgTp.GetFrameCount(fd)
                        ' Transparency is applied only when the URL ends in ".gif", in either
                        ' case.
                        If tempLx.ToLower = ".gif" Then imgTp.MakeTransparent()
                        ForeLockYN = True
                        ForeImg = imgTp.Clone
                        ' ForeImg0 is given the same bitmap object as ForeImg, not a copy.
                        ForeImg0 = ForeImg
                        ' fx and fy receive half the spare width and height: a 200x100 image with
                        ' MeGame.Width 600 and display height 400 gives fx = 200 and fy = 150; fw
                        ' and fh receive the image size.
                        fx = (MeGame.Width - ForeImg.Width) / 2
                        fy = (MeGame.DisplayRectangle.Height - ForeImg.Height) / 2
                        fw = ForeImg.Width
                        fh = ForeImg.Height
                        ForeDhzs = imgdhzs
                        ForeLockYN = False
                    Else
                        imgTp = GetImgForArray(tempLj)
                        If tempLx.ToLower = ".gif" Then imgTp.MakeTransparent()
                        ForeLockYN = True
                        ' Static foregrounds are always feathered on all four edges.
                        ' An image too small to feather is used as it is.
                        imgTp = If(ImgFeather(imgTp, 50, "lrtd"), imgTp)
                        ForeImg = imgTp.Clone
                        ForeImg0 = ForeImg
                        fx = (MeGame.Width - ForeImg.Width) / 2
                        fy = (MeGame.DisplayRectangle.Height - ForeImg.Height) / 2
                        fw = ForeImg.Width
                        fh = ForeImg.Height
                        ' A static foreground is always recorded as one frame.
                        ForeDhzs = 1
                        ForeLockYN = False

                    End If
                    imgTp.Dispose()
                End If
            Else
                ' File too small: report failure and delete it; errors while deleting are
                ' swallowed.
                Try
                    MeNet.RichTextBox1.Text = "图片下载失败！"
                    File.Delete(tempLj)
                Catch ex As Exception
                End Try
            End If
        Else
            ' No file was written, so the same failure message is shown.
            Try
                MeNet.RichTextBox1.Text = "图片下载失败！"
                File.Delete(tempLj)
            Catch ex As Exception
            End Try
        End If
        MeNet.ProgressBar1.Value = 0
        MeNet.ProgressBar1.Maximum = 100
    End Sub

    '图片柔化边缘处理
    Private Function ImgFeather(ByVal sourImage As Bitmap, ByVal featherWidth As Single, ByVal featherWay As String) As Bitmap
        ' A zero width becomes 10. Nothing comes back for a null source, for a source narrower or
        ' shorter than featherWidth, or for an unknown mode. Each pixel is read with GetPixel and
        ' written with SetPixel, so the cost grows with width times height.
        If featherWidth = 0 Then featherWidth = 10
        '检查输入的参数
        If sourImage Is Nothing Then
            Return Nothing
        End If
        If sourImage.Width < featherWidth Then
            Return Nothing
        End If
        If sourImage.Height < featherWidth Then
            Return Nothing
        End If

        Dim alpha As Single ' 透明度
        Dim orgColor As Color   '记录原图像中像素的颜色
        Dim resultImage As Bitmap '要返回的图像结果
        ' A new bitmap starts fully transparent, and only source pixels with alpha 255 are
        ' written, so partly transparent source pixels end up fully transparent.
        resultImage = New Bitmap(sourImage.Width, sourImage.Height)    '新的图象
        '逐点设置透明度
        Dim rr As Single
        Dim i, j As Single
        Select Case featherWay
            Case "lr"  ' 左右羽化 
                For i = 0 To sourImage.Width - 1
                    For j = 0 To sourImage.Height - 1
                        orgColor = sourImage.GetPixel(i, j)
                        ' Linear ramp with featherWidth 50: column 0 gets alpha 0, column 25 gets
                        ' 127.5, which CInt rounds to 128, and column 50 reaches 255. On a
                        ' 300-wide image column 299 gets 0; middle columns keep their own alpha,
                        ' which is 255 for every pixel that is written.
                        If i <= featherWidth Then
                            alpha = i * 255 / featherWidth
                        ElseIf i >= (sourImage.Width - featherWidth) Then
                            alpha = (sourImage.Width - 1 - i) * 255 / featherWidth
                        Else
                            alpha = orgColor.A
                        End If
                        If orgColor.A = 255 Then resultImage.SetPixel(i, j, Color.FromArgb(CInt(alpha), orgColor.R, orgColor.G, orgColor.B))
                    Next
                Next
            Case "td"  ' 上下羽化 
                For i = 0 To sourImage.Width - 1
                    For j = 0 To sourImage.Height - 1
                        orgColor = sourImage.GetPixel(i, j)
                        ' Same ramp as the "lr" case, applied to rows from the top and bottom
                        ' edges.
                        If j <= featherWidth Then
                            alpha = j * 255 / featherWidth
                        ElseIf j >= sourImage.Height - featherWidth Then
                            alpha = (sourImage.Height - 1 - j) * 255 / featherWidth
                        Else
                            alpha = orgColor.A
                        End If
                        If orgColor.A = 255 Then resultImage.SetPixel(i, j, Color.FromArgb(CInt(alpha), orgColor.R, orgColor.G, orgColor.B))
                    Next
                Next
            Case "lrtd" ' 四周羽化 
                ' Radial mode caps featherWidth at 10 and replaces it with its reciprocal, so the
                ' usual 50 becomes 0.1. rr is the squared normalised distance from the centre: 0
                ' at the centre, 1 on the ellipse through the edge midpoints, 2 at the corners.
                If featherWidth > 10 Then featherWidth = 10
                featherWidth = CSng(IIf(featherWidth = 0, -1, 1.0F / featherWidth))
                Dim xCenter As Single = 1.0F * (sourImage.Width / 2)
                Dim yCenter As Single = 1.0F * (sourImage.Height / 2)
                Dim a As Single, b As Byte
                For i = 0 To sourImage.Width - 1
                    For j = 0 To sourImage.Height - 1
                        orgColor = sourImage.GetPixel(i, j)

                        rr = (i - xCenter) * (i - xCenter) / (xCenter * xCenter) + (j - yCenter) * (j - yCenter) / (yCenter * yCenter)
                        ' With offset 0.1: at rr = 1, a = 255/1.21 ≈ 210.7, squared ≈ 44411, /1000
                        ' gives 44, minus 10 gives alpha 34; at the corners a ≈ 57.8, squared ≈
                        ' 3343, giving 3 - 10 = -7, which is clamped to 0. Alpha reaches 255 once
                        ' rr drops below about 0.6.
                        a = 255 / ((rr + featherWidth) * (rr + featherWidth))
                        a *= a : a = CInt(a / 1000) - 10
                        If a < 0 Then a = 0
                        b = CByte(IIf(a <= 255, a, 255))
                        If orgColor.A = 255 Then resultImage.SetPixel(i, j, Color.FromArgb(b, orgColor.R, orgColor.G, orgColor.B))
                    Next
                Next
            Case Else
                Return Nothing
        End Select
        Return resultImage
    End Function
#End Region

#Region "给缓冲区中的文字设动画特效"

    Private Sub mnuComb_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuComb.TextChanged
        ' Caption changes are ignored until blnImgBrowsStart is True; a caption not listed below
        ' leaves blhz at 0.
        If blnImgBrowsStart = False Then Exit Sub
        Dim blhz As Integer
        Select Case mnuComb.Text
            Case "原地不动"
                blhz = BackMoveWayLb.原地不动
            Case "自左向右"
                blhz = BackMoveWayLb.自左向右
            Case "自右向左"
                blhz = BackMoveWayLb.自右向左
            Case "自上向下"
                blhz = BackMoveWayLb.自上向下
            Case "自下向上"
                blhz = BackMoveWayLb.自下向上
            Case "圆形展开"
                blhz = BackMoveWayLb.圆形展开
            Case "方形展开"
                blhz = BackMoveWayLb.方形展开
            Case "左右展开"
                blhz = BackMoveWayLb.左右展开
            Case "上下展开"
                blhz = BackMoveWayLb.上下展开
            Case "上下翻转"
                blhz = BackMoveWayLb.上下翻转
            Case "左右对接"
                blhz = BackMoveWayLb.左右对接
            Case "站立"
                blhz = BackMoveWayLb.站立
            Case "开门"
                blhz = BackMoveWayLb.开门
            Case "淡入"
                blhz = BackMoveWayLb.淡入
            Case "缓入"
                blhz = BackMoveWayLb.缓入
            Case "缓降"
                blhz = BackMoveWayLb.缓降
        End Select
        ' The effect goes to the layer mnuBjQj names; any other caption of that menu changes
        ' neither field.
        If mnuBjQj.Text = "背景" Then
            BackMoveWay = blhz
        ElseIf mnuBjQj.Text = "前景" Then
            ForeMoveWay = blhz
        End If
    End Sub

#End Region

#Region "浏览图片"
    '根据列表数组显示网页
    Private Sub GetMusicWebPage(ByVal musicList As Array)
        ' The builder starts at 2048 characters and grows with the list.
        Dim str1 As New StringBuilder(CInt(2 ^ 11))
        ' Builds one link per musicList entry, using the entry as both the end of the href and the
        ' link text, with three non-breaking spaces after each link. The page overwrites the same
        ' data\tphtm.htm that GetImgWebPage writes.
        str1.Append("<html>" + vbCrLf)
        str1.Append("<head>" + vbCrLf)
        str1.Append("<meta http-equiv=""Content-Type"" content=""text/html; charset=gb2312"">" + vbCrLf)
        str1.Append("<title>音乐浏览</title>" + vbCrLf)
        str1.Append("</head>" & vbCrLf)
        str1.Append("<p style=""line-height: 200%"">" + vbCrLf)
        Dim MusicName As String
        Dim tempstr As String
        Dim MusicDress As String = "<a target=""_blank"" href=""http://www.music-host.example/telvivik/music_sx/"
        Dim str3 As String = Nothing
        For i As Integer = 0 To musicList.Length - 1
            MusicName = musicList(i)
            str3 = MusicDress & MusicName & """>" & MusicName & "</a>&nbsp&nbsp&nbsp"
            str1.Append(str3)
        Next
        str1.Append("</p>" + vbCrLf)
        str1.Append("</body>" & vbCrLf)
        str1.Append("</html>" & vbCrLf)
        tempstr = DirPath & "data\tphtm.htm"
        ' FileMode.Create truncates any existing page before the new text is written.
        Dim FStream As New FileStream(tempstr, FileMode.Create)
        Dim SWriter As New StreamWriter(FStream, Encoding.UTF8)
        SWriter.Write(str1.ToString)
        SWriter.Flush()
        SWriter.Close()
        FStream.Close()
        ' Navigates only when the page file exists after writing.
        If File.Exists(tempstr) Then
            WebBrowser1.Navigate(tempstr)
        End If
    End Sub

    '根据数组图片显示网页
    Private Sub GetImgWebPage()
        ' Builds a row of 70x52 thumbnails, one per picfilelist entry: each src is the entry with
        ' "imagezy" replaced by "imageslt", so ".../imagezy/x.jpg" becomes ".../imageslt/x.jpg",
        ' and each image links back to data\tphtm.htm.
        Dim str1 As New StringBuilder(CInt(2 ^ 11))
        str1.Append("<html>" + vbCrLf)
        str1.Append("<head>" + vbCrLf)
        str1.Append("<meta http-equiv=""Content-Type"" content=""text/html; charset=gb2312"">" + vbCrLf)
        str1.Append("<title>图片浏览</title>" + vbCrLf)
        str1.Append("</head>" + vbCrLf)
        str1.Append("<p>" + vbCrLf)
        Dim htm As String = "<a href=""" & DirPath & "data\tphtm.htm"">"
        Dim FStream As FileStream
        Dim SWriter As StreamWriter
        Dim tempstr As String
        Dim gjc As String = htm & "<img border=""0"" src="""
        ' If reading the list throws, the method returns before writing or showing any page.
        Try
            Dim i As Integer
            For i = 0 To picfilelist.Count - 1
                tempstr = CStr(picfilelist.Item(i))
                tempstr = Replace(tempstr, "imagezy", "imageslt")
                tempstr = gjc & tempstr & """ width=""70"" height=""52""></a>"
                str1.Append(tempstr)
            Next
        Catch ex As Exception
            Exit Sub
        End Try

        str1.Append("</p>" & vbCrLf)
        str1.Append("</body>" + vbCrLf)
        str1.Append("</html>" & vbCrLf)
        tempstr = DirPath & "data\tphtm.htm"
        FStream = New FileStream(tempstr, FileMode.Create)
        SWriter = New StreamWriter(FStream, Encoding.UTF8)
        SWriter.Write(str1.ToString)
        SWriter.Flush()
        SWriter.Close()
        FStream.Close()
        If File.Exists(tempstr) Then
            WebBrowser1.Navigate(tempstr)
        End If
    End Sub

    '从工程文档中获取关键词的路径
    Private Sub GetPicPage(ByVal gjc1 As String, ByVal gjc2 As String)
        ' Both keys Nothing stops with a message. A single Nothing key compares as an empty string
        ' in VB, so it matches only an entry with nothing after its last slash.
        If gjc1 = Nothing AndAlso gjc2 = Nothing Then
            Beep()
            MsgBox("资源找不到！", MsgBoxStyle.Information, "提示")
            Exit Sub
        End If
        ' picfilelist is rebuilt from scratch on every call, so earlier results never mix in.
        picfilelist.Clear()
        Dim temstr, tempName As String, i As Integer
        For i = 0 To ImgTpList.Count - 1
            temstr = ImgTpList.Item(i)
            temstr = Replace(temstr, vbLf, "")
            ' Linefeeds are removed, then the first five characters of the file name must equal
            ' one of the keys. The menu handlers always pass five-character keys.
            tempName = Mid(temstr, InStrRev(temstr, "/") + 1, 5)
            If tempName = gjc1 OrElse tempName = gjc2 Then picfilelist.Add(temstr)
        Next
        ' The page is built only when at least one entry matched; otherwise a "not found" message
        ' is shown.
        If picfilelist.Count > 0 Then
            GetImgWebPage()
        Else
            Beep()
            MsgBox("资源未找到！", MsgBoxStyle.Information, "提示")
        End If
    End Sub

    Private Sub mnuRyt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRyt.Click
        ' Word.cm is percent-encoded from its GB2312 bytes before it goes into the query; the full
        ' search URL is kept in curSeekUrl and opened in the browser.
        Dim strReplace As String = HttpUtility.UrlEncode(Word.cm, System.Text.Encoding.GetEncoding("GB2312"))
        curSeekUrl = "http://image.baidu.com/i?lm=3&tn=baiduimage&ct=201326592&cl=2&Word=" & strReplace & "&s=0#pn=0"
        WebBrowser1.Navigate(curSeekUrl)
    End Sub

    Private Sub mnuBjt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBjt.Click
        ' Loads a local image as background or foreground by the same animated and static rules as
        ' the download path, but without feathering, black padding, transparency or a temp copy; a
        ' static background from GetImgForArray is used at its own size.
        Dim openf As New OpenFileDialog
        With openf
            .Filter = "Image Files | *.bmp;*.png;*.gif;*.jpeg;*.jpg"
            .Title = "打开图片"
            .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyPictures
            .Multiselect = False
            .CheckFileExists = True
        End With
        If openf.ShowDialog = DialogResult.Cancel Then Exit Sub
        If mnuBjQj.Text = "背景" Then
            BackLockYN = True
            BackImgBdPath = openf.FileName
            If mnuDtJt.Text = "动态" Then
                BackImg = New Bitmap(openf.FileName)
                Dim fd As New FrameDimension(BackImg.FrameDimensionsList(0))
                BackDhzs = BackImg.GetFrameCount(fd)
                If BackDhzs > 1 Then
                    mnuComb.Text = "原地不动"
                ElseIf BackImg.Width < MeGame.DisplayRectangle.Width Then
                    Dim imgYt As Bitmap = BackImg  '原图占着文件，换下即释放
                    BackImg = New Bitmap(imgYt, MeGame.DisplayRectangle.Width, MeGame.DisplayRectangle.Height)
                    imgYt.Dispose()
                End If
            Else
                BackDhzs = 1
                BackImg = GetImgForArray(openf.FileName)
            End If
            BackLockYN = False
        Else
            ' For a local foreground the file path serves as both the local path and the web path.
            ForeImgBdPath = openf.FileName
            ForeImgWebPath = ForeImgBdPath
            ForeLockYN = True
            If mnuDtJt.Text = "动态" Then
                ' Animated foreground: the bitmap is opened from the file directly, and its frame
                ' count is read after the position values are set.
                ForeImg = New Bitmap(openf.FileName)
                ForeImg0 = ForeImg
                fx = (MeGame.Width - ForeImg.Width) / 2
                fy = (MeGame.DisplayRectangle.Height - ForeImg.Height) / 2
                fw = ForeImg.Width
                fh = ForeImg.Height
                Dim fd As New FrameDimension(ForeImg.FrameDimensionsList(0))
                ForeDhzs = ForeImg.GetFrameCount(fd)
            Else
                ForeImg = GetImgForArray(openf.FileName)
                ForeImg0 = ForeImg
                fx = (MeGame.Width - ForeImg.Width) / 2
                fy = (MeGame.DisplayRectangle.Height - ForeImg.Height) / 2
                fw = ForeImg.Width
                fh = ForeImg.Height
                ForeDhzs = 1
            End If
            ForeLockYN = False
        End If
    End Sub

    ''' <summary>
    ''' Only .jpg files are offered; the second InitialDirectory assignment wins, so the dialog
    ''' opens in DirPath\myimage\.
    ''' </summary>
    Private Sub mnuScdt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuScdt.Click
        Dim openf As New OpenFileDialog
        With openf
            .Filter = "Image Files | *.jpg"
            .Title = "打开图片"
            .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyPictures
            .Multiselect = False
            .CheckFileExists = True
            .InitialDirectory = DirPath & "myimage\"
        End With
        If openf.ShowDialog = DialogResult.Cancel Then Exit Sub
        If mnuBjQj.Text = "背景" Then
            BackImgBdPath = openf.FileName
            If mnuDtJt.Text = "动态" Then
                BackLockYN = True
                BackImg = New Bitmap(openf.FileName)
                Dim fd As New FrameDimension(BackImg.FrameDimensionsList(0))
                BackDhzs = BackImg.GetFrameCount(fd)
                If BackDhzs > 1 Then
                    mnuComb.Text = "原地不动"
                ElseIf BackImg.Width < MeGame.DisplayRectangle.Width Then
                    Dim imgYt As Bitmap = BackImg  '原图占着文件，换下即释放
                    BackImg = New Bitmap(imgYt, MeGame.DisplayRectangle.Width, MeGame.DisplayRectangle.Height)
                    imgYt.Dispose()
                End If
            Else
                BackDhzs = 1
                BackImg = GetImgForArray(openf.FileName)
            End If
            BackLockYN = False
            ' BackImg0 is given the same bitmap as BackImg, after the lock flag has been cleared.
            BackImg0 = BackImg
        Else
            ' In foreground mode this menu only shows a message and loads nothing.
            MeNet.RichTextBox1.Text = "当前图不宜做前景！"
        End If
    End Sub

    Private Sub mnuZwhc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZwhc.Click
        ' Builds five-character keys for GetPicPage: first letter B for background, or O and Q for
        ' foreground, which passes two keys; second letter D for animated or J for static; then
        ' "ZHC". A background search passes only one key.
        Dim htType1, htType2 As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                htType1 = "BDZHC"
            Else
                htType1 = "BJZHC"
            End If
            htType2 = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                htType1 = "ODZHC"
                htType2 = "QDZHC"
            Else
                htType1 = "OJZHC"
                htType2 = "QJZHC"
            End If
        End If
        GetPicPage(htType1, htType2)
    End Sub

    Private Sub mnuZwsm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZwsm.Click
        ' Same key scheme as mnuZwhc_Click, ending in "ZSM".
        Dim htType1, htType2 As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                htType1 = "BDZSM"
            Else
                htType1 = "BJZSM"
            End If
            htType2 = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                htType1 = "ODZSM"
                htType2 = "QDZSM"
            Else
                htType1 = "OJZSM"
                htType2 = "QJZSM"
            End If
        End If
        GetPicPage(htType1, htType2)
    End Sub

    Private Sub mnuZwgp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZwgp.Click
        ' Same key scheme as mnuZwhc_Click, ending in "ZSG".
        Dim htType1, htType2 As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                htType1 = "BDZSG"
            Else
                htType1 = "BJZSG"
            End If
            htType2 = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                htType1 = "ODZSG"
                htType2 = "QDZSG"
            Else
                htType1 = "OJZSG"
                htType2 = "QJZSG"
            End If
        End If
        GetPicPage(htType1, htType2)
    End Sub

#End Region

End Class
