' Hosts a web browser for picking media and loads search results whose handling depends on the
' shared mode string CxFs. Load sizes the form next to MeGame and MeNet and navigates to
' curSeekUrl, so DocumentCompleted does the real work. That handler turns the page into one of
' several things: a sorted keyword-to-files index, a randomised 50-row question table in
' FormGame.jlMj, or the ystUrl list of picture addresses. Each finished document also gets
' web_click attached to it. web_click reads the clicked link and either downloads a picture
' through DownImgForUrl or plays a music track.
Imports System.IO
Imports System.Threading

Partial Public Class ImgBrows
    Inherits System.Windows.Forms.Form

    Private Sub ImgBrows_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        WebBrowser1.ScriptErrorsSuppressed = True
        ' The form is as wide as MeGame and fills the screen height left below MeGame, plus 160
        ' pixels; it sits just right of MeNet and 40 pixels above the bottom edge.
        Me.Width = MeGame.Width + 5
        Me.Height = SCREEN_H - MeGame.Height + 160
        Me.Left = MeNet.Left + MeNet.Width
        Me.Top = SCREEN_H - Me.Height - 40
        ButtonWc.Left = ClientSize.Width - 77 : ButtonQx.Left = ButtonWc.Left - 49   '取消、完成随窗宽靠右

        ' Navigation is asynchronous; the page is handled in DocumentCompleted once it finishes
        ' loading.
        WebBrowser1.Navigate(curSeekUrl)

        '背景运动方式
        Select Case BackMoveWay
            Case BackMoveWayLb.原地不动
                mnuComb.Text = "原地不动"
            Case BackMoveWayLb.自左向右
                mnuComb.Text = "自左向右"
            Case BackMoveWayLb.自右向左
                mnuComb.Text = "自右向左"
            Case BackMoveWayLb.自上向下
                mnuComb.Text = "自上向下"
            Case BackMoveWayLb.自下向上
                mnuComb.Text = "自下向上"
            Case BackMoveWayLb.圆形展开
                mnuComb.Text = "圆形展开"
            Case BackMoveWayLb.方形展开
                mnuComb.Text = "方形展开"
            Case BackMoveWayLb.左右展开
                mnuComb.Text = "左右展开"
            Case BackMoveWayLb.上下展开
                mnuComb.Text = "上下展开"
            Case BackMoveWayLb.上下翻转
                mnuComb.Text = "上下翻转"
            Case BackMoveWayLb.左右对接
                mnuComb.Text = "左右对接"
            Case BackMoveWayLb.站立
                mnuComb.Text = "站立"
            Case BackMoveWayLb.开门
                mnuComb.Text = "开门"
            Case BackMoveWayLb.淡入
                mnuComb.Text = "淡入"
            Case BackMoveWayLb.缓入
                mnuComb.Text = "缓入"
            Case BackMoveWayLb.缓降
                mnuComb.Text = "缓降"
        End Select

        '粒子类型
        Select Case PartName
            Case PartWay.flower
                mnuComb2.Text = "飞花"
            Case PartWay.snow
                mnuComb2.Text = "下雪"
            Case PartWay.rain
                mnuComb2.Text = "下雨"
            Case PartWay.leaf
                mnuComb2.Text = "飞叶"
            Case PartWay.lover
                mnuComb2.Text = "飞心"
            Case PartWay.ball
                mnuComb2.Text = "气泡"
            Case PartWay.fire
                mnuComb2.Text = "焰花"
            Case PartWay.circle
                mnuComb2.Text = "飞球"
            Case Else
                mnuComb2.Text = "粒子"
        End Select

        MeImg.Show()

    End Sub

    Private Sub ImgBrows_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' Raised only after the form is first displayed, so the flag marks that the browser window
        ' is visible.
        blnImgBrowsStart = True

    End Sub

    Friend Sub ImgBrows_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' Closing undoes the setup: the menu item is unchecked, the file list is emptied, and both
        ' companion windows are moved back to the top edge.
        MeNet.mnuCqbj.Checked = False
        ImgTpList.Clear()
        MeNet.Top = 0
        MeGame.Top = 0

    End Sub

    Private Sub WebBrowser1_NewWindow(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WebBrowser1.NewWindow
        ' Cancelling keeps pop-up links out of separate browser windows, so every page stays in
        ' this control where web_click can see it.
        e.Cancel = True
    End Sub

    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        Dim i, j, k, pngPos As Integer
        Dim s As StreamReader

        ' A page with frames raises this event once per frame; only the event for the top document
        ' gets past this check.
        If e.Url <> CType(sender.Document.Url, Uri) Then Exit Sub

        If WebBrowser1.ReadyState <> WebBrowserReadyState.Complete Then Exit Sub
        If WebBrowser1.IsBusy Then Exit Sub
        If SeekImgRun Then Exit Sub

        ' The handler navigates to about:blank itself, and its last five characters are "blank",
        ' so that load is ignored here.
        Dim myStr As String = Microsoft.VisualBasic.Right(e.Url.ToString(), 5)
        If myStr = "blank" Then Exit Sub

        k = InStr(myStr, "=")
        Dim scrl As HtmlWindow = WebBrowser1.Document.Window
        Dim ptWeb As New Point(0, 150) ' X,Y location of scrollable window
        scrl.ScrollTo(ptWeb) ' scroll page to that location

        ' Attaches web_click to every completed document, so clicks on any page loaded here reach
        ' it.
        If WebBrowser1.ReadyState = WebBrowserReadyState.Complete Then WebBrowser1.Document.AttachEventHandler("onclick", AddressOf web_click)

        ' On the first page in a searching mode, the raw HTML is stored in wyym and a background
        ' thread processes it. Background threads do not keep the process alive on exit. Going to
        ' about:blank then clears the view, and the blank load is skipped above.
        If wyym = vbNullString AndAlso CxFs <> "开始" Then

            wyym = WebBrowser1.Document.Body.InnerHtml
            If CxFs = "音乐词展" Then
                Dim myThread As New Thread(AddressOf Seek10BaiDuImg)
                myThread.IsBackground = True
                myThread.Start()
            Else
                Dim myThread As New Thread(AddressOf SeekImageNew)
                myThread.IsBackground = True
                myThread.Start()
            End If

            WebBrowser1.Navigate("about:blank")

            Exit Sub
        End If

        Dim myStr2, myStem As String
        Dim myList As ArrayList

        ' Each line that holds a file name is indexed by its keywords. For example,
        ' "x_cat-dog.jpg" loses everything up to "_" and from "." on, which leaves "cat" and
        ' "dog". A keyword already in ImgGjcList has this line appended, comma-separated, to its
        ' matching ImgPathList entry.
        If CxFs = "开始" Then ' 将搜出的词句插入列表框
            myStr2 = WebBrowser1.Document.Body.InnerText

            Dim myArr() As String = Split(myStr2, vbCrLf)
            For i = 0 To UBound(myArr)
                myStr = myArr(i)
                ' A line with no "." names no file, so it is passed over.
                If InStr(myStr, ".") = 0 Then Continue For
                ImgTpList.Add(myStr)
                j = InStr(myStr, "_")
                myStr = Mid(myStr, j + 1)
                j = InStr(myStr, ".")
                myStr = Mid(myStr, 1, j - 1)
                Dim myArr2() As String = myStr.Split("-")
                For k = 0 To UBound(myArr2)
                    j = ImgGjcList.IndexOf(myArr2(k))
                    If j >= 0 Then
                        ImgPathList(j) += "," + myArr(i)
                    ElseIf Val(myArr2(k)) = 0 Then
                        ImgGjcList.Add(myArr2(k))
                        ImgPathList.Add(myArr(i))
                    End If
                Next
            Next

            Dim myCount As Integer = ImgGjcList.Count
            Dim myArrStr1(myCount - 1) As String
            Dim myArrStr2(myCount - 1) As String


            For i = 0 To myCount - 1
                myArrStr1(i) = ImgGjcList(i)
                myArrStr2(i) = ImgPathList(i)
            Next

            ' Array.Sort with two arrays sorts the keywords and moves each path entry with its
            ' keyword, so both lists stay aligned by index.
            Array.Sort(myArrStr1, myArrStr2)

            ImgGjcList.Clear()
            ImgPathList.Clear()

            For i = 0 To myCount - 1
                ImgGjcList.Add(myArrStr1(i))
                ImgPathList.Add(myArrStr2(i))
            Next

            myArrStr1 = Nothing : myArrStr2 = Nothing

            MeNet.TreeView1.Enabled = True

            Exit Sub
        End If

        If CxFs = "试题" Then ' 将搜出的试题插入试题数组
            myStr2 = WebBrowser1.Document.Body.InnerText
            Dim myArr() As String = myStr2.Split(vbCrLf)
            Dim myCount As Integer = myArr.Length - 1
            ' The table gets myCount+1 rows, so there are at most 50 questions. With 120 lines
            ' myCount is 49 and 50 questions are drawn; with 10 lines myCount is 9 and all 10
            ' lines are used.
            If myCount > 49 Then myCount = 49
            '以下为搜出试题处理之一
            ReDim FormGame.jlMj(myCount, 5) : Dim myOrder() As Short : Dim myCol As Collection
            Dim myTmCount, myPosition As Integer : Dim blnSjs As Boolean
            Dim myArr2() As String : myCol = New Collection : Randomize()
' Picks a random line not used yet; the Collection key blocks repeats. There are never more rows
' than lines, so a free line always remains and the retry ends.
NGHCYS:     myPosition = Int(Rnd() * myArr.Length)
            If Not myCol.Contains(myPosition.ToString) Then
                myCol.Add(myPosition, myPosition.ToString)
            Else : GoTo NGHCYS
            End If
            myStr = myArr(myPosition)
            k = InStr(myStr, "：")
            ' The stem runs up to and including the full-width colon. Stems of 18 characters or
            ' fewer get line breaks before and after, those under 36 get one after, and longer
            ' stems are left as they are.
            myStem = Mid(myStr, 1, k)
            If myStem.Length <= 18 Then
                myStem = vbCrLf + myStem + vbCrLf
            ElseIf myStem.Length < 36 Then
                myStem = myStem + vbCrLf
            End If
            FormGame.jlMj(myTmCount, 0) = myStem
            ' The text after the colon is split on "-". Field 0 goes into column 5, and columns
            ' 1-4 take the fields whose positions GetSjs returned in myOrder.
            myArr2 = Mid(myStr, k + 1).Split("-")
            FormGame.jlMj(myTmCount, 5) = myArr2(0)
            blnSjs = GetSjs(0, 3, myOrder)

            FormGame.jlMj(myTmCount, 1) = WordToLine(myArr2(myOrder(0)), 2, 1000)

            FormGame.jlMj(myTmCount, 2) = WordToLine(myArr2(myOrder(1)), 2, 1000)

            FormGame.jlMj(myTmCount, 3) = WordToLine(myArr2(myOrder(2)), 2, 1000)

            FormGame.jlMj(myTmCount, 4) = WordToLine(myArr2(myOrder(3)), 2, 1000)
            myTmCount = myTmCount + 1
            If myTmCount <= myCount Then GoTo NGHCYS

            '以下为搜出试题处理之二，主要做是试题在控件中的界面处理
            MeNet.mnuTCBox.Items.Clear()
            Dim strLb As String() = {"试题1", "试题2", "试题3", "试题4", "试题5", _
                                     "试题6", "试题7", "试题8", "试题9", "试题10"}
            MeNet.mnuTCBox.Items.AddRange(strLb) : MeNet.mnuTCBox.Text = "试题1"
            strLb = Nothing : MeNet.mnuTCBox.Enabled = True
            MeNet.RichTextBox1.Text = "词句考场游戏规则：" & vbCrLf & _
            "    每套试题50题，每题2分，每题限定时间一分钟，时间到自动进入下一题；鼠标只能在【甲乙丙丁】和【下一题】处可点击；换试题在主窗口底部的下拉列表框中选择。"
            FormGame.zjcsSelect = 0 '选择试题
            FormGame.startTime = Now
            ' Switching CxFs means a later page load is no longer handled as a new question set.
            CxFs = "词句考场" : FormGame.ylYN = True
            MeNet.Cursor = Cursors.Arrow : MeNet.TreeView1.Enabled = True
            Exit Sub
        End If

        ' The remaining modes read the raw page bytes as GB2312 rather than the DOM text, then
        ' scan them for picture addresses.
        s = New StreamReader(WebBrowser1.DocumentStream, System.Text.Encoding.GetEncoding("GB2312"))
        myStr2 = s.ReadToEnd()

        ' A page reporting zero results clears SeekImgRun so that another search can run.
        i = InStr(myStr2, "找到相关图片约0张")
        If i > 0 Then
            SeekImgRun = False
            Exit Sub
        End If

        i = InStr(myStr2, "var imgTempData")
        If i > 0 Then
            myStr2 = Mid(myStr2, i + 10)
        End If

        myStr = """pic_url"":"
        ' Each "pic_url": key is replaced by a single marker character and the text is split on
        ' it, so every piece after the first starts with a quoted address.
        myStr2 = myStr2.Replace(myStr, "嘭")
        Dim tmps() As String = myStr2.Split("嘭")

        myList = New ArrayList()
        For i = 0 To UBound(tmps)
            ' Text here is the form caption, used as a scratch string; it is set to a fixed title
            ' at the end of the handler.
            Text = Trim(tmps(i))
            If Microsoft.VisualBasic.Mid(Text, 2, 7) = "http://" Then
                j = InStr(Text, ".jpg")
                k = InStr(Text, ".gif")
                pngPos = InStr(Text, ".png")
                ' The first extension found ends the address.
                If j = 0 OrElse (k > 0 AndAlso k < j) Then j = k
                If j = 0 OrElse (pngPos > 0 AndAlso pngPos < j) Then j = pngPos
                If j > 0 Then
                    myList.Add(Mid(Text, 2, j + 2))
                End If
            End If
        Next
        ' With no matches this gives an empty array, and web_click's length check then reports a
        ' failed download.
        ReDim ystUrl(myList.Count - 1)
        For i = 0 To myList.Count - 1
            ystUrl(i) = myList(i)
        Next

        ''清除临时png文件夹
        Dim myPath As String : myPath = DirPath + "picture\tempImg"
        If Directory.Exists(myPath) Then
            ' The first file that cannot be deleted stops the loop, and the error is dropped, so
            ' later files stay in place.
            Try
                For Each foundFile As String In My.Computer.FileSystem.GetFiles _
                             (myPath)
                    File.Delete(foundFile)
                Next
            Catch myError As Exception
            End Try
        End If

        Text = "手工配置多媒体"
    End Sub

    Sub web_click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim myStr, myUrl, Subreg_url, myPath As String, myPx, myPy As Integer

        myStr = WebBrowser1.Document.ActiveElement.TagName
        MeNet.RichTextBox1.Text = ""

        If WebBrowser1.Document.ActiveElement.TagName = "A" Then
            Dim myElement As HtmlElement = WebBrowser1.Document.ActiveElement
            myUrl = myElement.GetAttribute("href")
            ' The number after the last "=" becomes a zero-based index. A link like
            ' "...page=3&n=4" gives myPy 3 and myPx 15, with six items per page. A link with no
            ' "=" usually gives Val 0, so myPy is -1.
            myPy = InStrRev(myUrl, "=")
            myPy = CInt(Val(Mid(myUrl, myPy + 1)) - 1)
            myPx = InStrRev(myUrl, "page=")
            Dim curPage As Integer = CInt(Val(Mid(myUrl, myPx + 5)))
            myPx = (curPage - 1) * 6 + myPy

            Subreg_url = Nothing
            ' Remote .jpg links are resolved with getImgUrl. The result is saved under the current
            ' word's cm text with "+", "(" and ")" removed.
            If Mid(myUrl, 1, 8) <> "file:///" AndAlso LCase(Microsoft.VisualBasic.Right(myUrl, 4)) = ".jpg" AndAlso LCase(Microsoft.VisualBasic.Right(myUrl, 4)) <> ".wma" Then
                Subreg_url = getImgUrl(myUrl)
                If Subreg_url Is Nothing Then Exit Sub
                Subreg_url = Subreg_url.Replace("\", "")
                Dim myCm As String = Word.cm : myCm = myCm.Replace("+", "") : myCm = myCm.Replace("(", "") : myCm = myCm.Replace(")", "")
                DownImgForUrl(Subreg_url, myCm)
                Exit Sub
            End If

            If myPy >= 0 Then
                If Not ystUrl Is Nothing AndAlso ystUrl.Length > myPy Then
                    Dim DownUrl As String = ystUrl(myPy)
                    ' Both forms are disabled while the download runs, so no second click can
                    ' start another one.
                    Enabled = False : MeNet.Enabled = False
                    DownImgForUrl(DownUrl, myPy.ToString)
                    Enabled = True : MeNet.Enabled = True
                Else
                    MeNet.RichTextBox1.Text = "图片下载失败！"
                End If

            Else
                ' 打开普通网页图片或网站整页图片下载

                Dim urlTxt As String = WebBrowser1.Document.ActiveElement.InnerHtml

                If Mid(myUrl, 1, 8) = "file:///" Then
                    ' Takes the src value from the inner HTML; the +5 skips `src="`. For
                    ' `src="a/imageslt/1.jpg" width`, cutting at "width"-3 drops the closing quote
                    ' and space, and the thumbnail folder name is swapped for imagezy.
                    myPy = InStr(urlTxt, "src")
                    If myPy > 0 Then
                        Subreg_url = Mid(urlTxt, myPy + 5)
                        myPy = InStr(Subreg_url, "width")
                        If myPy > 3 Then
                            Subreg_url = Mid(Subreg_url, 1, myPy - 3)
                            Subreg_url = Replace(Subreg_url, "imageslt", "imagezy")
                            Dim myCm As String
                            If CxFs = "英语" Then
                                myCm = Word.cm : myCm = myCm.Replace("+", "") : myCm = myCm.Replace("(", "") : myCm = myCm.Replace(")", "")
                                ' The file name is the word key joined to the address hash, so
                                ' different pictures for the same word get different names.
                                myPath = myCm + "-" + Subreg_url.GetHashCode.ToString
                            Else
                                myPath = CType(Word.ID, String) + "-" + Subreg_url.GetHashCode.ToString
                            End If


                            DownImgForUrl(Subreg_url, myPath)
                        End If
                    Else
                        ' A local link without an image is taken as a track name and joined to a
                        ' fixed music address for the player.
                        myUrl = "http://www.media-host.example/AutoMv/music/" + urlTxt
                        MyPlayer.URL = myUrl
                    End If
                ElseIf Subreg_url <> Nothing Then
                    MjpdNo = MjpdNo + 1
                    DownImgForUrl(Subreg_url, MjpdNo.ToString)
                ElseIf LCase(Microsoft.VisualBasic.Right(myUrl, 4)) = ".wma" Then
                    ' Clicking a .wma link starts playback at once and sets the controls to the
                    ' playing state.
                    myUrl = "http://www.media-host.example/AutoMv/music/" + urlTxt
                    MyPlayer.settings.autoStart = True
                    MyPlayer.URL = myUrl
                    MeNet.mnuPlay.Enabled = True
                    MeNet.mnuStop.Enabled = True
                    MeNet.mnuPlay.Image = My.Resources.pause
                End If
            End If
        End If
    End Sub

End Class
