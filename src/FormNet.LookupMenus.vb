' Fetches extra material for the entry selected in DataGridView1 and passes it to the game
' display. The material is a background picture taken from an image-search results page or chosen
' locally, a dictionary page opened in Internet Explorer, a text file read over HTTP, or antonyms
' and synonyms looked up in local Access databases through DataSeek. Outside English mode, the
' lookups read the WordInfor row of the current cell. Each result is written to a shared field
' such as BackImg or Word.cy, with BackLockYN or TextLockYN set to True before the write and back
' to False after it. Once SeekImgRun is raised for a picture search, it is lowered again on each
' way out of that search.
Imports System.Net
Imports System.Net.WebClient
Imports System.Data.OleDb
Imports System.Web
Imports System.IO

Partial Public Class FormNet
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Picks a background according to BackImgType. For the search type, the handler reads a
    ''' results page and extracts image addresses with their listed sizes. It keeps up to five that
    ''' fit the game area, picks one at random, downloads it, saves a local copy and scales it into
    ''' BackImg. The other three types all go to GetSjBackimgForMl. ProgressBar1 steps through 10,
    ''' 40, 50, 60, 80 and 100, and the cursor and bars are reset on each exit after the search
    ''' starts.
    ''' </summary>
    Private Sub mnuSgSt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSgSt.Click

        If BackImgType = BackImgSelectType.百度图片 Then

            If NetLinkYN = True Then '当前联网时才搜索
                ' The selected cell text must equal one of these terms exactly to be refused. A
                ' phrase that only contains a term still passes, and the refusal happens before
                ' any state or cursor changes.
                Dim bb() As String = {"开膛破肚", "男欢女爱", "丰乳肥臀", "暧昧之情", "宽衣解带", "男盗女娼", "肉体", "欲望", "性", "色情", "色", "一丝不挂"}
                Dim s0 As String = MeNet.DataGridView1.CurrentCell.Value
                For i As Integer = 0 To UBound(bb)
                    If s0 = bb(i) Then
                        RichTextBox1.Text = "不雅词汇不要搜索图片！"
                        Exit Sub
                    End If
                Next i

                Me.Cursor = New Cursor(dhgb)
                SeekImgRun = True '正在修改中，暂禁止刷新
                ProgressBar1.Value = 10
                Dim dwHeight0 As Integer '图片扫描高度
                Dim dwWidth0 As Integer  '图片扫描宽度
                '图片扫描高度
                dwHeight0 = 300
                '图片扫描宽度
                dwWidth0 = CType(MeGame.DisplayRectangle.Width / 3, Integer) '游戏界面的宽度的1/3
                ' A display height of 900 gives 300. Candidates and the downloaded picture must be
                ' at least this tall.
                Dim LargeHeight As Integer = CType(MeGame.DisplayRectangle.Height / 3, Integer) '过小的图片不要下载

                Dim s1 As String
                If CxFs = "英语" Then
                    s1 = s0
                Else
                    ' Outside English mode, the word is percent-encoded as UTF-8 and uppercased,
                    ' so the hex digits become uppercase. English words go into the query
                    ' unchanged.
                    s1 = UCase(HttpUtility.UrlEncode(s0, System.Text.Encoding.GetEncoding("UTF-8")))
                End If
                Dim Path0 As String = "http://www.google.com.hk/search?hl=zh-CN&newwindow=1&safe=strict&tbo=d&biw=1440&bih=711&site=imghp&tbm=isch&sa=1&q=" & s1
                Dim frameCount As Integer = 1 '返回数量
                Dim s9 As String = ModFunction.ReadWebCode(Path0) '从网上读代码
                ProgressBar1.Value = 40
                ' In Visual Basic, comparing with Nothing is also true for an empty string, so
                ' either a failed read or an empty page ends the search here.
                If s9 = Nothing Then
                    SeekImgRun = False
                    ProgressBar1.Value = 0
                    MeNet.ProgressBar1.Visible = False
                    Me.Cursor = Cursors.Arrow
                    Exit Sub
                End If
                Dim ii As Integer
                ' Stops when the page contains the text shown for a search with no results.
                ii = InStr(s9, "未搜到与")
                If ii > 0 Then
                    SeekImgRun = False
                    ProgressBar1.Value = 0
                    MeNet.ProgressBar1.Visible = False
                    Me.Cursor = Cursors.Arrow
                    Exit Sub
                End If

                ii = InStr(s9, ">搜索结果</h2>")
                ' Jumps to 100 characters past the results heading so the markup before it is not
                ' scanned. If the heading is missing, the whole page is scanned.
                If ii > 0 Then s9 = Mid(s9, ii + 100)


                ' Turns each address marker into a single character that can be split on. Every
                ' piece after the first then starts with an image address.
                s9 = s9.Replace("imgurl=", "嘭")
                Dim v() As String = s9.Split("嘭"c)

                Dim aa As New ArrayList
                Dim w As Integer
                Dim j As Integer
                For j = 0 To UBound(v)
                    Dim s5 As String = Trim(v(j))
                    If Mid(s5, 1, 7) = "http://" Then
                        Dim i1 As Integer
                        Dim i2 As Integer
                        Dim i3 As Integer
                        Dim i4 As Integer
                        Dim s4 As String
                        '找JPG
                        i1 = InStr(s5, ".jpg")
                        i2 = InStr(s5, ".gif")
                        i3 = InStr(s5, ".png")
                        ' The first extension found ends the address. For example, ".jpg" at
                        ' position 20 gives Mid(s5, 1, 23), which ends right after "jpg".
                        If i1 = 0 OrElse (i2 > 0 AndAlso i2 < i1) Then i1 = i2
                        If i1 = 0 OrElse (i3 > 0 AndAlso i3 < i1) Then i1 = i3
                        If i1 > 0 Then
                            s4 = Mid(s5, 1, i1 + 3)
                            aa.Add(s4)
                            '找宽度
                            i4 = InStr(s5, "w=")
                            If i4 > 0 Then
                                s4 = Mid(s5, i4 + 2)
                                w = Val(s4)
                                aa.Add(w.ToString)
                            Else
                                aa.Add("0")
                            End If
                            '找高度
                            i4 = InStr(s5, "h=")
                            If i4 > 0 Then
                                s4 = Mid(s5, i4 + 2)
                                w = Val(s4)
                                aa.Add(w.ToString)
                            Else
                                aa.Add("0")
                            End If
                        End If
                    End If
                Next j
                ProgressBar1.Value = 50
                Dim bb1 As New ArrayList
                Dim k As Integer
                Dim iWidth As Integer
                Dim iHeight As Integer
                ' Walks the groups three at a time; k+1 is the width and k+2 the height. A
                ' candidate must reach a third of the display in both sizes, be at least as wide
                ' as tall, and stay below 1441 by 901. For a 1200 by 900 display, 640x480 passes,
                ' 480x640 fails as portrait, and 1600x1200 fails as too large. The loop stops once
                ' five addresses are kept.
                For k = 0 To aa.Count - 3 Step 3
                    iWidth = Val(aa(k + 1))
                    iHeight = Val(aa(k + 2))
                    If iWidth >= dwWidth0 AndAlso iHeight >= LargeHeight _
                                            AndAlso iWidth >= iHeight AndAlso iWidth < 1441 AndAlso iHeight < 901 Then
                        bb1.Add(aa(k))
                        If bb1.Count >= 5 Then Exit For
                    End If
                Next
                ProgressBar1.Value = 60
                If bb1.Count = 0 Then
                    SeekImgRun = False
                    ProgressBar1.Value = 0
                    MeNet.ProgressBar1.Visible = False
                    Me.Cursor = Cursors.Arrow
                    Exit Sub
                End If
                Randomize()
                ' Int(Rnd() * Count) gives an index from 0 to Count - 1, so each of the kept
                ' addresses can be chosen.
                Dim iPaiHao As Integer = CInt(Int(Rnd() * bb1.Count))
                BackImgWebPath = bb1(iPaiHao)

                Try
                    ' The request times out after 8000 ms. Any failure while requesting, decoding
                    ' or saving goes to the empty Catch, and SeekImgRun is then lowered after the
                    ' Try block.
                    Dim myRequest As HttpWebRequest = WebRequest.Create(BackImgWebPath)
                    myRequest.Timeout = 8000
                    Dim NetReturn As HttpWebResponse = myRequest.GetResponse()
                    Dim s2 As Stream = NetReturn.GetResponseStream()
                    Dim MpicTmp As Bitmap = New Bitmap(s2)
                    myRequest.Abort()
                    NetReturn.Close()
                    ProgressBar1.Value = 80
                    ' The real size is checked again because the listed size may be 0 or different
                    ' from the picture itself. A picture that is too small is dropped without
                    ' changing the background.
                    If MpicTmp.Width >= dwWidth0 AndAlso MpicTmp.Height >= LargeHeight Then
                        ' Takes the last three characters as the file type, so ".jpeg" appears as
                        ' "peg" and is saved as JPEG. In English mode the local file is named
                        ' after the cell text; otherwise it is named after Word.ID.
                        Dim s3 As String = Strings.Right(BackImgWebPath, 3)
                        '根据网上的图片的后缀获取本地图片路径
                        If CxFs = "英语" Then
                            BackImgBdPath = DirPath & "tempImg\" & MeNet.DataGridView1.CurrentCell.Value & "." & s3
                        Else
                            BackImgBdPath = DirPath & "tempImg\" & Word.ID & "." + s3
                        End If
                        ' The picture is saved and the background replaced only when FormGame.ylYN
                        ' is False. Otherwise the search only lowers SeekImgRun.
                        If FormGame.ylYN = False Then
                            If s3.ToLower = "jpg" Or s3.ToLower = "peg" Then
                                MpicTmp.Save(BackImgBdPath, Imaging.ImageFormat.Jpeg)
                            ElseIf s3.ToLower = "gif" Then
                                ' A GIF is downloaded again as the original file instead of being
                                ' re-encoded from the Bitmap. If this download fails, it is
                                ' ignored and the code goes on.
                                Try
                                    Dim dd As New System.Net.WebClient
                                    dd.DownloadFile(BackImgWebPath, BackImgBdPath)
                                Catch ex As Exception
                                    Exit Try
                                End Try
                            ElseIf s3.ToLower = "png" Then
                                MpicTmp.Save(BackImgBdPath, Imaging.ImageFormat.Png)
                            Else
                                MpicTmp.Save(BackImgBdPath, Imaging.ImageFormat.Jpeg)
                            End If

                            ' Counts the frames on the first frame dimension before scaling,
                            ' because the scaled Bitmap made below holds a single frame. The count
                            ' is passed on through BackDhzs.
                            Dim ImgFd As New Imaging.FrameDimension(MpicTmp.FrameDimensionsList(0))
                            frameCount = MpicTmp.GetFrameCount(ImgFd) '取得动画数
                            Dim MpicYt As Bitmap = MpicTmp
                            ' Stretches the picture to the full display size without keeping its
                            ' aspect ratio, then disposes of the unscaled Bitmap.
                            MpicTmp = New Bitmap(MpicYt, MeGame.DisplayRectangle.Width, MeGame.DisplayRectangle.Height)
                            MpicYt.Dispose()
                            BackLockYN = True
                            BackDhzs = frameCount
                            BackMoveWay = BackMoveWayLb.原地不动
                            ' Stores a clone, so MpicTmp can be disposed after this without
                            ' affecting BackImg.
                            BackImg = CType(MpicTmp.Clone(), Bitmap)
                            BackLockYN = False
                        End If
                        SeekImgRun = False
                        MpicTmp.Dispose()
                        Exit Try
                    End If
                Catch ex As Exception

                End Try
                SeekImgRun = False
            End If
        ElseIf BackImgType = BackImgSelectType.本站图片 Then
            GetSjBackimgForMl()
        ElseIf BackImgType = BackImgSelectType.软件收藏 Then
            GetSjBackimgForMl()
        ElseIf BackImgType = BackImgSelectType.照片图片目录 Then
            GetSjBackimgForMl()
        End If
        ProgressBar1.Value = 100
        Threading.Thread.Sleep(60)
        Me.Cursor = Cursors.Arrow
        MeNet.ProgressBar1.Visible = False
        ProgressBar1.Value = 0
    End Sub

    ''' <summary>
    ''' The checks run in order: there must be a value in Word.cm, then registration, then a network
    ''' link, and each failed check leaves a message. The handler opens the dictionary search in
    ''' Internet Explorer through late-bound COM. Any failure, such as the browser not being
    ''' available, is ignored.
    ''' </summary>
    Private Sub mnuWljs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuWljs.Click
        If Word.cm = Nothing Or Word.cm = "" Then Exit Sub '不是词目时退出
        If RegYN = False Then
            RichTextBox1.Text = "未注册时用IE人工搜索！"
            Exit Sub
        End If
        If NetLinkYN = False Then
            RichTextBox1.Text = "当前网络有问题！"
            Exit Sub '当前没有联网
        End If

        Dim stmp As String
        If CxFs = "英语" Then
            stmp = DataGridView1.CurrentCell.Value
        Else
            ' Outside English mode, the search uses Word.cm percent-encoded as UTF-8 and
            ' uppercased. In English mode it uses the raw cell text.
            stmp = HttpUtility.UrlEncode(Word.cm, System.Text.Encoding.UTF8).ToUpper
        End If

        Try
            Dim url As String

            url = "http://dict.baidu.com/s?wd=" + stmp

            Dim objIE = CreateObject("INTERNETEXPLORER.APPLICATION")
            objIE.Navigate(url)
            objIE.Visible = True '显示IE窗口
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Reads a text file named after Word.cm from the server and decodes it with Encoding.Default,
    ''' which is the system ANSI code page.
    ''' </summary>
    Private Sub mnuCydg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCydg.Click
        Dim s1 As String = "http://www.site.example/telvivik/cygs/" & Word.cm & ".txt"
        Dim s2 As String = Nothing

        Me.Cursor = Cursors.WaitCursor
        Try
            Dim client As New System.Net.WebClient()
            Dim My_StreamGet As IO.Stream = client.OpenRead(s1)
            ' ReadTimeout is set after OpenRead has connected, so it limits only the reading of
            ' the body. Any exception leaves s2 as Nothing.
            My_StreamGet.ReadTimeout = 3000
            Dim My_StreamRead As New IO.StreamReader(My_StreamGet, System.Text.Encoding.Default)
            s2 = My_StreamRead.ReadToEnd
            My_StreamGet.Close()
            My_StreamRead.Close()
        Catch ex As Exception

        End Try

        ' An empty file also counts as a failed read, because an empty string equals Nothing. In
        ' DMT mode the text replaces the box content and Panel_up takes panelHd.midH. Otherwise
        ' the text is appended after a label.
        If s2 = Nothing Then
            RichTextBox1.Text = "读数据失败！"
        ElseIf DmtmsYN = "DMT" Then
            Panel_up.Height = panelHd.midH
            RichTextBox1.Text = s2
        Else
            RichTextBox1.AppendText(vbCrLf)
            RichTextBox1.AppendText("成语典故：")
            RichTextBox1.AppendText(s2)
        End If
        Me.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Adds antonyms to Word.cy, and works only in DMT mode. In English mode it lists every
    ''' matching row of fycb as "1. x", "2. y", and so on, separated by four spaces. Otherwise it
    ''' looks in hzck for entries with the same ZF and the mirrored JB, decodes each with DcJmJmZf
    ''' and joins them with "、".
    ''' </summary>
    Private Sub mnuFyc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFyc.Click
        If DmtmsYN <> "DMT" Then
            RichTextBox1.Text = "文本模式下不能使用！"
            Exit Sub  '文本模式不能运行
        End If
        Dim tableMax As Integer '总行数
        Dim blnYeah As Boolean
        Dim strfy As String = Nothing
        Dim sltsql As String = Nothing
        If CxFs = "英语" Then
            '获取英语的反义词
            Dim s0 As String = DataGridView1.CurrentCell.Value
            If Len(s0) < 1 Then
                RichTextBox1.Text = "请选择表格中的单词！"
                Exit Sub
            End If
            ' Doubling single quotes keeps an apostrophe in the word as a literal character. The
            ' pattern requires a space after the word, while the synonym query puts the space
            ' before it.
            sltsql = "select FY from fycb where (instr(FY,'" & s0.Replace("'", "''") & " ') > 0)"
            ' When this returns True, the matching rows are read from MdbTable.
            blnYeah = DataSeek(DirPath & "data\" & "yyjf.mdb", "fycb", sltsql)
            If blnYeah = True Then
                tableMax = MdbTable.Rows.Count '最多行数
                For mm As Integer = 0 To tableMax - 1
                    MdbRow = MdbTable.Rows(mm)
                    strfy &= (mm + 1).ToString & ". " & MdbRow(0) & Space(4)
                Next
                MdbTable.Dispose() '防止资源泄漏
                MdbRow.Delete()
                TextLockYN = True
                Word.cy = Word.cy + vbCrLf + "【反义】" & strfy
                TextLockYN = False
            Else
                RichTextBox1.Text = "没找到反义词！"
            End If
        Else
            Dim kk As Integer
            Dim ii As Integer
            kk = DataGridView1.CurrentCell.RowIndex
            ii = DataGridView1.CurrentCell.ColumnIndex
            ' The grid shows one entry per row. Column 8 holds ZF and column 9 holds JB.
            Dim zf As String = WordInfor(kk, 8)
            Dim jb As Integer = WordInfor(kk, 9)
            If zf <> Nothing Then
                Dim zfSql As String = zf.Replace("'", "''")
                ' The JB level is mirrored: 1 and 5 swap, 2 and 4 swap, and 3 maps to itself, so
                ' JB 2 searches for JB 4. For a JB outside 1 to 5, no query is built and sltsql
                ' stays Nothing.
                Select Case jb
                    Case 1
                        sltsql = "select CM from hzck where (ZF= '" & zfSql & "' and JB= 5)"
                    Case 2
                        sltsql = "select CM from hzck where (ZF= '" & zfSql & "' and JB= 4)"
                    Case 3
                        sltsql = "select CM from hzck where (ZF= '" & zfSql & "' and JB= 3)"
                    Case 4
                        sltsql = "select CM from hzck where (ZF= '" & zfSql & "' and JB= 2)"
                    Case 5
                        sltsql = "select CM from hzck where (ZF= '" & zfSql & "' and JB= 1)"
                End Select
                Dim strDbName As String = DirPath & "data\" & "hzck.mdb"
                Dim strdm As String = "hzck"
                blnYeah = DataSeek(strDbName, strdm, sltsql)
                If blnYeah = True Then '找到了
                    Dim cm As String
                    tableMax = MdbTable.Rows.Count '最多行数
                    For mm As Integer = 0 To tableMax - 1
                        MdbRow = MdbTable.Rows(mm)
                        cm = MdbRow(0)
                        cm = DcJmJmZf(cm, 2, YSMM)
                        strfy += cm & "、"
                    Next
                    MdbTable.Dispose() '防止资源泄漏
                    MdbRow.Delete()
                    ' Removes the final "、" left by the loop.
                    strfy = Mid(strfy, 1, strfy.Length - 1)
                    TextLockYN = True
                    Word.cy = Word.cy + vbCrLf + "【反义词】：" + vbCrLf & strfy
                    Word.cyheight = CType(MeGame.DisplayRectangle.Height / 2, Integer)
                    TextLockYN = False
                Else
                    RichTextBox1.Text = "没有查到数据！"
                End If
            Else
                RichTextBox1.Text = "没有查到数据！"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds synonyms to Word.cy, and works only in DMT mode. In English mode one matching row of
    ''' jycb is picked at random. Column 0 becomes the heading and column 1 is a list separated by
    ''' "+". In other modes, entries with the same ZF and a nearby JB are read from hzck, decoded
    ''' and joined with "、".
    ''' </summary>
    Private Sub mnuJyc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuJyc.Click
        If DmtmsYN <> "DMT" Then
            RichTextBox1.Text = "文本模式下不能使用！"
            Exit Sub  '文本模式不能运行
        End If
        Dim tableMax As Integer '总行数
        Dim blnYeah As Boolean
        Dim strfy As String = Nothing
        Dim sltsql As String = Nothing
        If CxFs = "英语" Then
            Dim s0 As String = DataGridView1.CurrentCell.Value
            If Len(s0) < 1 Then
                RichTextBox1.Text = "请选择表格中的单词！"
                Exit Sub
            End If
            sltsql = "select * from jycb where (instr(JY,' " & s0.Replace("'", "''") & "') > 0)"
            blnYeah = DataSeek(DirPath & "data\" & "yyjf.mdb", "jycb", sltsql)

            If blnYeah = True Then
                tableMax = MdbTable.Rows.Count
                Randomize()
                '-----------随机取一行数据---------------
                Dim jj As Integer = CType(Int(Rnd() * tableMax), Integer)
                MdbRow = MdbTable.Rows(jj)       '-------赋值给MdbRow---------
                Dim s1 As String = MdbRow(0)       '-------s1第一列----------
                Dim s2 As String = MdbRow(1)       '-------s2第二列----------
                MdbTable.Dispose()          '防止资源泄漏
                MdbRow.Delete()
                ' A trailing "+" is removed first, so "a+b+c+" splits into "a", "b" and "c". The
                ' first part is written without a number, and the rest follow as "1. b" and "2.
                ' c", each on its own line.
                If Strings.Right(s2, 1) = "+" Then s2 = Mid(s2, 1, s2.Length - 1)
                Dim arr As String() = s2.Split("+"c)
                strfy = arr(0) + vbCrLf
                For i As Integer = 1 To UBound(arr)
                    strfy = strfy + i.ToString + ". " + arr(i) + vbCrLf
                Next
                TextLockYN = True
                Word.cy = Word.cy + vbCrLf + "【近义】" + s1 & vbCrLf & strfy
                TextLockYN = False
            Else
                RichTextBox1.Text = "没找到近义词！"
            End If
        Else
            Dim kk As Integer
            Dim ii As Integer
            kk = DataGridView1.CurrentCell.RowIndex
            ii = DataGridView1.CurrentCell.ColumnIndex
            Dim zf As String = WordInfor(kk, 8)
            Dim jb As Integer = WordInfor(kk, 9)

            If zf <> Nothing Then
                Dim zfSql As String = zf.Replace("'", "''")
                ' JB 3 matches only itself, while 1 and 2 form one group and 4 and 5 another.
                ' Grouped results are sorted by JB in ascending order. For a JB outside 1 to 5,
                ' sltsql stays Nothing.
                Select Case jb
                    Case 3
                        sltsql = "select CM from hzck where (ZF= '" & zfSql & "' and JB= 3)"
                    Case 1, 2
                        sltsql = "select CM from hzck where (ZF= '" & zfSql & "' and (JB=1 or JB= 2)) Order By JB ASC"
                    Case 4, 5
                        sltsql = "select CM from hzck where (ZF= '" & zfSql & "' and (JB=4 or JB= 5)) Order By JB ASC"
                End Select

                Dim strDbName As String = DirPath & "data\" & "hzck.mdb"
                Dim strdm As String = "hzck"
                blnYeah = DataSeek(strDbName, strdm, sltsql)
                Dim cm As String
                If blnYeah = True Then '找到了
                    tableMax = MdbTable.Rows.Count '最多行数
                    For mm As Integer = 0 To tableMax - 1
                        MdbRow = MdbTable.Rows(mm)
                        cm = MdbRow(0)
                        cm = DcJmJmZf(cm, 2, YSMM)
                        strfy += cm & "、"
                    Next
                    strfy = Mid(strfy, 1, strfy.Length - 1)
                    TextLockYN = True
                    Word.cy = Word.cy + vbCrLf + "【近义词】：" + vbCrLf & strfy
                    Word.cyheight = CType(MeGame.DisplayRectangle.Height / 2, Integer)
                    TextLockYN = False
                Else
                    Beep()
                    RichTextBox1.Text = "没有查到数据！"
                End If
            Else
                Beep()
                RichTextBox1.Text = "没有查到数据！"
            End If
        End If
    End Sub


    Private Sub RichTextBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox1.Click
        ' Clicking the box selects all of its text.
        RichTextBox1.SelectAll()
    End Sub

    '成语接龙启动时用成语console_TextChanged(MeNet.RichTextBox1的文本),当前单元为2个字时刷新
    Private Sub RichTextBox1_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox1.TextChanged
        ' Changes to text that begins with the four-character label "成语接龙" are ignored. In 成语接龙
        ' mode, a two-character current cell resets FormGame.mX to 0, calls FormGame.DrawCyjl and
        ' enables the grid. Any exception there, such as having no current cell, is ignored.
        If Mid(RichTextBox1.Text, 1, 4) <> "成语接龙" Then
            If CxFs = "成语接龙" Then
                Try
                    If Len(DataGridView1.CurrentCell.Value) = 2 Then
                        FormGame.mX = 0
                        FormGame.DrawCyjl()
                        MeNet.DataGridView1.Enabled = True '如果下一列没内容，成语又非自己心仪，则可以再次按下确定键可以自由选择其它列
                    End If
                Catch ex As Exception

                End Try
            ElseIf CxFs = "词目" OrElse CxFs = "词句竞猜" Then
                mnuSeek.Enabled = True '词目、词句竞猜时搜索才可用
            End If
        End If
    End Sub

    ''' <summary>
    ''' Switches between the original and the new word store. It is ignored until blnStart is True,
    ''' and the choice "原库" changes nothing here.
    ''' </summary>
    Private Sub mnuTCBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTCBox.SelectedIndexChanged

        If blnStart = False Then Exit Sub '防止开始时的运行
        Dim ss As String = sender.text
        If ss = "原库" Then
        ElseIf ss = "新库" Then
            ' WordInfor holds 11 columns per entry, so Length / 11 gives the number of entries.
            ' For example, 660 elements give 60 entries, which is too few, and the choice returns
            ' to "原库".
            Dim iNum As Integer = CType(Sub_Main.WordInfor.Length / 11, Integer)
            If iNum <= 60 Then
                RichTextBox1.Text = "词目数少无需到新库中搜索！"
                sender.text = "原库" '重新回到原库
            Else
                ' With more than 60 entries, the switch runs mnuGxjg_Click only when FormGame.ylYN
                ' is False. Otherwise the choice returns to "原库".
                If FormGame.ylYN = False Then
                    mnuGxjg_Click(sender, e)
                    mnuTCBox.Text = "新库"
                Else
                    sender.text = "原库" '重新回到原库
                End If
            End If
        End If

        ' After the choice is handled, 词句魔方 mode starts a new round through Cjmf, and 词句考场 mode
        ' forces the first item back with a message.
        If CxFs = "词句魔方" Then Cjmf() '换句子类型，另开一局
        '词句考场中不能使用新库
        If CxFs = "词句考场" Then
            If mnuTCBox.SelectedIndex > 0 Then
                mnuTCBox.SelectedIndex = 0
                RichTextBox1.Text = "暂不提供！"
            End If

        End If
    End Sub
    Private Sub mnuStop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuStop.Click
        ' Stops playback, then re-enables the play button with the play icon and disables the stop
        ' button until playback starts again.
        MyPlayer.controls.stop()
        mnuPlay.Enabled = True
        mnuPlay.Image = My.Resources.play
        mnuStop.Enabled = False
    End Sub

End Class
