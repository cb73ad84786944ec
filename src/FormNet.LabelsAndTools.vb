' Part of FormNet: mouse-feedback handlers for labels and radio buttons, plus menu commands that
' open an image search, delete a word's media file, transform a text file line by line, zip and
' encrypt data files, and list or upload files over FTP. The handlers read shared state such as
' Word, CxFs, DirPath and YSMM, and toggle the BackLockYN, ForeLockYN and PartLockYN flags that
' other code reads. FTP user and password always come from data\config.xml under DirPath.
' GetFTPFile does the listing for mnuTqwjm, and UpXmlFile is the upload routine.
Imports System.IO
Imports System.Web 'UrlEncoding使用
Imports System.Net 'FTP使用

Partial Public Class FormNet
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The sender is late-bound, so any control with Top and Left works. Press moves it to top 1
    ''' and one pixel right, and release puts it back at top 0, which gives a pushed-in look only if
    ''' the control rests at top 0.
    ''' </summary>
    Private Sub LabelSy_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        sender.top = 1
        sender.left = sender.left + 1
    End Sub
    Private Sub LabelSy_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        sender.BackColor = Color.White
    End Sub


    Private Sub LabelSy_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Leaving restores the ARGB(255, 69, 77, 94) background that every MouseLeave handler here
        ' shares. Entering sets white for this label and SkyBlue for the others.
        sender.BackColor = Color.FromArgb(255, 69, 77, 94)
    End Sub
    Private Sub LabelSy_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        sender.top = 0
        sender.left = sender.left - 1
    End Sub

    Private Sub LabSeek_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        sender.top = 1
        sender.left = sender.left + 1
    End Sub
    ''' <summary>
    ''' Unlike the other MouseUp handlers, this subtracts 1 from Top instead of setting 0. The
    ''' result is the same only when MouseDown's Top = 1 was one more than the resting Top.
    ''' </summary>
    Private Sub LabSeek_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        sender.top = sender.top - 1
        sender.left = sender.left - 1
    End Sub

    Private Sub LabSeek_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        sender.BackColor = Color.SkyBlue
    End Sub
    Private Sub LabSeek_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        sender.BackColor = Color.FromArgb(255, 69, 77, 94)
    End Sub
    Private Sub RadYk_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        sender.BackColor = Color.SkyBlue
    End Sub

    Private Sub RadYk_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        sender.BackColor = Color.FromArgb(255, 69, 77, 94)
    End Sub

    Private Sub RadXk_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        sender.BackColor = Color.SkyBlue
    End Sub

    Private Sub RadXk_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        sender.BackColor = Color.FromArgb(255, 69, 77, 94)
    End Sub

    Private Sub LabelGxjg_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        sender.top = 1
        sender.left = sender.left + 1
    End Sub
    Private Sub LabelGxjg_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        sender.top = 0
        sender.left = sender.left - 1
    End Sub

    Private Sub LabelGxjg_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        sender.BackColor = Color.SkyBlue
    End Sub

    Private Sub LabelGxjg_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        sender.BackColor = Color.FromArgb(255, 69, 77, 94)
    End Sub

    Private Sub LabelZj_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        sender.top = 1
        sender.left = sender.left + 1
    End Sub

    Private Sub LabelZj_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        sender.top = 0
        sender.left = sender.left - 1
    End Sub

    Private Sub LabelZj_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        sender.BackColor = Color.SkyBlue
    End Sub

    Private Sub LabelZj_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        sender.BackColor = Color.FromArgb(255, 69, 77, 94)
    End Sub

    Private Sub LabelWj_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        sender.top = 1
        sender.left = sender.left + 1
    End Sub
    Private Sub LabelWj_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        sender.BackColor = Color.SkyBlue
    End Sub

    Private Sub LabelWj_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        sender.BackColor = Color.FromArgb(255, 69, 77, 94)
    End Sub

    Private Sub LabelWj_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        sender.top = 0
        sender.left = sender.left - 1
    End Sub

    Private Sub LabelFy_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        sender.top = 1
        sender.left = sender.left + 1
    End Sub
    Private Sub LabelFy_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        sender.top = 0
        sender.left = sender.left - 1
    End Sub
    Private Sub LabelFy_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        sender.BackColor = Color.SkyBlue
    End Sub

    Private Sub LabelFy_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        sender.BackColor = Color.FromArgb(255, 69, 77, 94)
    End Sub

    Private Sub LabelJy_MouseDown1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        sender.top = 1
        sender.left = sender.left + 1
    End Sub


    Private Sub LabelJy_MouseUp1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        sender.top = 0
        sender.left = sender.left - 1
    End Sub

    Private Sub LabelJy_MouseEnter1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        sender.BackColor = Color.SkyBlue
    End Sub

    Private Sub LabelJy_MouseLeave1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        sender.BackColor = Color.FromArgb(255, 69, 77, 94)
    End Sub

    ''' <summary>
    ''' Nothing happens when no word is current. The browser is blanked first, and a failure there
    ''' is swallowed so the search still opens.
    ''' </summary>
    Private Sub mnuCqbj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCqbj.Click
        If Word.cm = Nothing Then Exit Sub
        Try
            MeImg.WebBrowser1.Navigate("about:blank")
        Catch ex As Exception

        End Try
        MjpdNo = 0
        ' BackMoveWay is set between BackLockYN = True and False, the same bracketing mnuDele uses
        ' around its background change.
        BackLockYN = True
        BackMoveWay = BackMoveWayLb.原地不动
        BackLockYN = False
        SeekImgRun = False
        MsgBox("请注意：这里所提供的图片和音乐素材限用于教师和学生的教学活动，不得挪做它用！", MsgBoxStyle.Information, "提醒")
        Dim url As String = "http://www.google.com.hk/search?hl=zh-CN&newwindow=1&safe=strict&tbo=d&biw=1440&bih=711&site=imghp&tbm=isch&sa=1&q="
        Dim url2 As String = "http://pic.sogou.com/pics?query="
        Dim seekWord As String
        ' In English mode the grid's current cell text goes in raw. Otherwise Word.cm is
        ' URL-encoded as GB2312 bytes before being appended to the search URL.
        If CxFs = "英语" Then
            seekWord = MeNet.DataGridView1.CurrentCell.Value
        Else
            seekWord = System.Web.HttpUtility.UrlEncode(Word.cm, System.Text.Encoding.GetEncoding("GB2312"))
        End If

        ' The URL is stored in the shared ImgBrows.curSeekUrl. A freshly created ImgBrows is only
        ' shown and not navigated here, while an existing one navigates to it directly.
        ImgBrows.curSeekUrl = url2 + seekWord
        MeNet.Left = 0
        MeGame.Left = MeNet.Width
        wyym = "nothing"
        ForeCtrl = Nothing
        If MeImg.IsDisposed Then
            MeImg = New ImgBrows
            MeImg.Show()
        Else
            MeImg.WebBrowser1.Navigate(ImgBrows.curSeekUrl)
            MeImg.Show()
        End If
    End Sub

    Private Sub mnuDele_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDele.Click
        Dim answer As Short = MsgBox("您真的要删除当前词目的媒体配置文件吗？", MsgBoxStyle.YesNo, "友情提示")
        If answer = MsgBoxResult.Yes Then
            ' The key is Word.cm with '+', '(' and ')' removed in English mode, so "look(at)+"
            ' gives image\lookat.tif. In other modes it is Word.ID, so ID 57 gives image\57.tif.
            Dim imgStr As String = DirPath & "image\" & If(CxFs = "英语", Word.cm.Replace("+", "").Replace("(", "").Replace(")", ""), Word.ID.ToString) & ".tif"
            If File.Exists(imgStr) Then
                Try
                    File.Delete(imgStr)
                    ' After a delete, image auto-save is switched off both in memory and in
                    ' config.xml. The background is reset to a clone of SjBackImg, so later
                    ' drawing never touches the source bitmap.
                    AutoSaveYN = False
                    Dim isoK1 As Boolean = ModifyXml(DirPath & "data\config.xml", "图片自动保存", "title", False) 'xml的修改函数
                    BackLockYN = True
                    BackImg = CType(SjBackImg.Clone, Bitmap)
                    MyPlayer.URL = Nothing
                    BackLockYN = False
                    ForeLockYN = True
                    PartLockYN = True
                    MeNet.RichTextBox1.Text = "删除成功！"
                    MeNet.mnuDele.Enabled = False
                Catch ex As Exception
                    MeNet.RichTextBox1.Text = "删除失败！"
                End Try
                ' Beeps after both success and failure, but not when the file is missing.
                Beep()
            Else
                MeNet.RichTextBox1.Text = "配置文件不存在！"
            End If
        End If
    End Sub


    Private Sub mnuSyxg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSyxg.Click
        ' Val reads the leading number, so "2abc" gives 2. Anything other than 1 or 2, including
        ' empty text (0), stops before any file is touched.
        Dim cs As Integer = Val(RichTextBox1.Text)
        If cs = 1 Or cs = 2 Then
        Else
            MsgBox("请在文本框中输入1或2")
            Exit Sub
        End If

        Dim filepath As String = "d:\old.txt"
        Dim FileArr() As String = Nothing
        Dim issk As Boolean = ReadFileToArray(filepath, FileArr)

        Dim wj As New System.IO.StreamWriter("d:\new.txt", False, System.Text.Encoding.Default)


        ' Each line is passed through DcJmJmZf with mode cs and key YSMM and written in the system
        ' default encoding. The loop stops at the first empty line, so later lines are dropped.
        For i As Integer = 0 To FileArr.Length - 1
            Dim str1 As String = FileArr(i)
            If str1 = "" Or str1 = Nothing Then Exit For
            Dim str2 As String = ModFunction.DcJmJmZf(str1, cs, YSMM)
            wj.WriteLine(str2)

            ' The form title shows the current line index as progress.
            Me.Text = i.ToString
        Next
        wj.Close()
        FileArr = Nothing
        MsgBox("ok")
    End Sub


    Private Sub mnuYswj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuYswj.Click
        ' The text box must hold exactly four characters, e.g. "0123", which zips DirPath\0123.mdb
        ' into DirPath\0123.rar. mnuJmwj then works on that same .rar.
        Dim bh As String = MeNet.RichTextBox1.Text
        If Len(bh) <> 4 Then Exit Sub
        Dim path1 As String = DirPath & bh & ".mdb"
        Dim path2 As String = DirPath & bh & ".rar"
        Dim wCz1 As Boolean = ClsZip.ZipFile(path1, path2)
        MsgBox(If(wCz1, "ok!", "压缩失败！"))
    End Sub

    Private Sub mnuJmwj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuJmwj.Click
        Dim bh As String = MeNet.RichTextBox1.Text
        If Len(bh) <> 4 Then Exit Sub
        Dim path1 As String = DirPath & bh & ".rar"
        ' The "in" mode and YSMM key are passed to JmjmFile, and the file is handled in place by
        ' path.
        Dim isok1 As Boolean = JmjmFile(path1, YSMM, "in")
        MsgBox(If(isok1, "ok!", "加密失败！"))
    End Sub

    Private Sub mnuYswjj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuYswjj.Click
        ' The zip result is ignored, and "ok!" is shown either way.
        Dim isok1 As Boolean = ClsZip.ZipDir("E:\第二编程项目\telvivik-.Net4.0\数据库\处理的数据库\kysb", "E:\第二编程项目\telvivik-.Net4.0\数据库\处理的数据库\kysb.rar")
        MsgBox("ok!")
    End Sub

    Private Sub mnuTqwjm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTqwjm.Click
        Dim f As String = "g:\namelist.txt"
        ' The output file is deleted first, and the StreamWriter also overwrites (append False),
        ' so each run starts from an empty list.
        If File.Exists(f) = True Then File.Delete(f)
        Dim wj As New System.IO.StreamWriter(f, False, System.Text.Encoding.Default)
        Dim urlB, userid, pass As String
        urlB = "ftp://files.example/wwwroot/AutoMv/music"
        userid = ReadXml(DirPath & "data\config.xml", "ftp", "user")
        pass = ReadXml(DirPath & "data\config.xml", "ftp", "password")
        ' 1800 gives GetFTPFile an initial array of 1801 slots (indexes 0 to 1800).
        Dim nLen As Integer = 1800
        Dim bh() As String = GetFTPFile(urlB, userid, pass, nLen)
        ' UBound covers every slot, so the empty trailing ones after the last name are written too.
        For i As Integer = 0 To UBound(bh)
            wj.WriteLine(bh(i))
        Next
        wj.Close()
        MsgBox("ok!")
    End Sub


    ''' <summary>
    ''' Lists a remote FTP directory and returns its entry names, one per array slot, in server
    ''' order. The caller must close nothing, because the reader and response are closed before
    ''' returning.
    ''' </summary>
    Function GetFTPFile(ByVal sFtpPath As String, _
                    ByVal sFtpUserID As String, _
                    ByVal sFtpPassword As String, _
                    ByVal nLen As Integer) As String()
        Dim nIndex As Integer = 0

        ' VB array bounds are inclusive, so nLen = 1800 makes slots 0 to 1800.
        Dim sReturn(nLen) As String
        Dim oFtpWebRequest As FtpWebRequest = _
                    CType(System.Net.WebRequest.Create(sFtpPath), _
                    System.Net.FtpWebRequest)
        oFtpWebRequest.Method = Net.WebRequestMethods.Ftp.ListDirectory
        ' ListDirectory returns plain text lines, so text (ASCII) transfer mode is used, and lines
        ' are decoded with the system default encoding.
        oFtpWebRequest.UseBinary = False
        oFtpWebRequest.Credentials = New System.Net.NetworkCredential(sFtpUserID, sFtpPassword)
        Dim oResponse As FtpWebResponse = CType(oFtpWebRequest.GetResponse(), _
                 System.Net.FtpWebResponse)

        Dim oReponseStream As IO.Stream = oResponse.GetResponseStream()
        Dim oStreamReader As IO.StreamReader = _
               New IO.StreamReader(oReponseStream, System.Text.Encoding.Default)

        sReturn(nIndex) = oStreamReader.ReadLine
        ' Reading stops at the first Nothing, so slots after the last name stay Nothing. A listing
        ' longer than the nLen + 1 slots grows the array by one slot a name.
        While Not IsNothing(sReturn(nIndex))
            nIndex += 1
            ' Example with nLen = 1 and three names: slots 0 and 1 fill, then ReDim grows to 2 and
            ' then 3. The final Nothing read lands in slot 3, giving four slots.
            If nIndex > UBound(sReturn) Then ReDim Preserve sReturn(nIndex)
            sReturn(nIndex) = oStreamReader.ReadLine()
        End While

        oStreamReader.Close()
        oResponse.Close()
        oReponseStream.Close()
        Return sReturn
    End Function

    ''' <summary>
    ''' Uploads a local text file as UTF-8 bytes to the remote name webFile, with credentials from
    ''' config.xml.
    ''' </summary>
    Private Sub UpXmlFile(ByVal bdFile As String, ByVal webFile As String)
        '上传函数2.0版【上传到"ftp"的用户文件夹】
        'bdFile 是本地文件，如"C:\COC\系统函数库模块代码\ceshi\1.xml"，webFile是上传到网站上的文件名，如"ceshi\1.xml"
        Dim oFtpWebRq As FtpWebRequest = FtpWebRequest.Create("http://files.example/telvivik/up/ftp://203.0.113.10/" & webFile) '创建FTP联机
        oFtpWebRq.Method = Net.WebRequestMethods.Ftp.UploadFile
        oFtpWebRq.Credentials = New Net.NetworkCredential(ReadXml(DirPath & "data\config.xml", "ftp", "user"), ReadXml(DirPath & "data\config.xml", "ftp", "password"))
        Dim oFtpRqStm As IO.Stream
        Dim oFtpWebRs As FtpWebResponse

        Dim oFHp As New IO.StreamReader(bdFile) '打开本地文件
        ' The file is read as text and re-encoded, so the uploaded bytes are UTF-8 whatever
        ' encoding the StreamReader detected. Binary files would be altered.
        Dim Data() As Byte = System.Text.Encoding.UTF8.GetBytes(oFHp.ReadToEnd()) '读数据
        oFHp.Close()

        ' ContentLength must be set before GetRequestStream opens the data connection.
        oFtpWebRq.ContentLength = Data.Length            '上传文件大小写
        oFtpRqStm = oFtpWebRq.GetRequestStream()        '获得文件流
        oFtpRqStm.Write(Data, 0, Data.Length)            '上传文件
        oFtpRqStm.Close()                               '关闭文件流

        ' GetResponse completes the transfer, and a server-side failure surfaces here as a
        ' WebException.
        oFtpWebRs = oFtpWebRq.GetResponse()             '释放FTP
        oFtpWebRs.Close()

    End Sub


    ''' <summary>
    ''' Selects all text in the text box, with no Handles clause, so it runs only if wired up
    ''' elsewhere.
    ''' </summary>
    Private Sub mnuText_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        RichTextBox1.SelectAll()
    End Sub

End Class
