' Sets up the main search window when it first appears, then serves its input box, menus and
' shutdown. FormNet_Shown runs once in a fixed order: window size, local record count, disk-space
' check, version sync, registration, multimedia mode, config.xml flags, tree view, shortcut
' renewal and the background image thread. It ends by setting blnStart, and
' RichTextBox1_TextChanged ignores all text until then. Pressing Enter in RichTextBox1 calls
' mnuseek_Click, which handles the two game modes (成语接龙, 词句竞猜) itself and sends every other query
' to SearchChAn. Closing the window or choosing exit ends the whole process with End.
Option Strict Off

Imports System.IO
Imports System.ComponentModel
Imports System.Threading

Partial Public Class FormNet
    Inherits System.Windows.Forms.Form

    ''' <summary>初始化网络窗体.</summary>
    Private Sub FormNet_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim j As Integer
        Dim s As String
        Dim drives As IO.DriveInfo()
        Dim strXmlName As String
        Dim isOk As Boolean
        Dim yfjb As String
        Dim freeSpace As Long

        ' Only an exact 1024x768 screen gets the narrow width and full screen height. Any other
        ' resolution gets width 275 and a height 40 pixels short of the screen.
        If SCREEN_W = 1024 And SCREEN_H = 768 Then
            Me.Size = New Size(245, SCREEN_H)
            mnuSeek.Width = 160
        Else
            Me.Size = New Size(275, SCREEN_H - 40)
        End If

        '查记录数体现本地数据库是否进行了更新
        strData = DirPath & "data\hzck.mdb"
        strSql = "select ID from hzck"
        ' DataSeek fills MdbTable with the ID column. recodNum takes the row count only when the
        ' query succeeds; otherwise it keeps its earlier value.
        If DataSeek(strData, "hzck", strSql) Then
            '动态数据库中记录数------------------------------------
            recodNum = MdbTable.Rows.Count  '动态汉字库中表的记录数
            MdbTable.Dispose()
            MdbRow.Delete()
        End If

        curePage = 1
        autoChinaOk = zwyysc()

        drives = DriveInfo.GetDrives '列出所有的驱动器，drives[i].Name是名称
        ' The root of DirPath, e.g. "D:\" (or "/"), is the same form DriveInfo.Name uses.
        yfjb = Path.GetPathRoot(DirPath)  '查找程序所在盘符
        ' Drive names are compared exactly with the program's root. If no drive matches, freeSpace
        ' stays 0 and the low-space warning below fires.
        For j = 0 To UBound(drives)
            If drives(j).Name = yfjb Then
                freeSpace = drives(j).TotalFreeSpace     '取盘大小
                Exit For
            End If
        Next
        ' Under Option Strict Off the division gives a Double, which is rounded back into the
        ' Long. So 1.4 GB becomes 1 and warns, while 1.6 GB becomes 2 and does not.
        freeSpace = freeSpace / 1073741824
        If freeSpace <= 1 Then
            Beep()
            s = "本程序所在盘【" & yfjb & "】空间已不足1G，强烈建议重装在另一大盘中！"
            MsgBox(s, MsgBoxStyle.Information, "提示")
        End If

        ' The saved version number is raised only when the online file's length is known and equals
        ' the local telvivik.exe length. Equal lengths are taken to mean the newer program is already
        ' in place.
        If BdBbh < NetBbh Then  '删除旧版程序
            Dim netTelvivikLen As Long = 0   '网络新版程序体积
            Try
                Dim myre As System.Net.WebRequest = System.Net.WebRequest.Create("http://www.wordsite.example/telvivik/telvivik.txt ")
                ' A timeout or any network failure is swallowed by the empty Catch, so netTelvivikLen
                ' stays 0.
                myre.Timeout = 3000 '设置超时时间3秒，超时Web就会自动抛出异常. 
                Dim myres As System.Net.WebResponse = myre.GetResponse()
                netTelvivikLen = myres.ContentLength
                myres.Close()
            Catch ex As Exception
            End Try

            Dim telvivikLen As Long = 0       'telvivik.exe
            Dim telvivik_FileName = DirPath & "telvivik.exe"
            If File.Exists(telvivik_FileName) Then
                Dim fInfo As New FileInfo(telvivik_FileName)
                telvivikLen = fInfo.Length
            End If
            If netTelvivikLen > 0 AndAlso netTelvivikLen = telvivikLen Then
                BdBbh = NetBbh
                ' The raised number is also written to config.xml, so later starts read the synced
                ' version.
                isOk = ModifyXml(DirPath & "data\config.xml", "版本号", "title", NetBbh) 'FileName, section, key, value
            End If
        End If

        ' RegCheck runs only while the program is unregistered. The registration menu appears only
        ' if RegYN is still False after that check.
        If RegYN = False Then
            RegCheck()
            If RegYN = False Then
                mnuReg.Visible = True
            End If
        End If

        ' The title is built after the possible version raise above, so a synced number shows at
        ' once.
        Me.Text = "清词丽句 V " & BdBbh
        If DmtmsYN = "DMT" And NetLinkYN Then
            ' GetSjBackImgName runs on its own thread, concurrently with the rest of this method.
            Dim mythdsj As New Thread(AddressOf GetSjBackImgName)
            mythdsj.Start()
        End If
        'FormNet成功初始化后才能操作textBox('FormNet.SearchChAn(strKey)')
        TreeView1.Enabled = True

        ' Without a network link, multimedia mode falls back to "WB". In both offline cases
        ' mnuCqbj is disabled; with a link, CxFs is set to "开始" and the multimedia window opens.
        If DmtmsYN = "DMT" And NetLinkYN Then
            Dim url As String
            CxFs = "开始"
            url = "http://www.wordsite.example/telvivik/cst/imgb.htm"
            MeImg.WebBrowser1.Navigate(url)  '是窗体加载时自动浏览
            MeGame.Text = "多媒体窗口"
            MeGame.Show()
        Else
            If DmtmsYN = "DMT" Then
                DmtmsYN = "WB"
            End If
            mnuCqbj.Enabled = False
        End If

        '第2次进入VB.NET(自动加载，设置，保存)
        strXmlName = DirPath & "data\config.xml"
        ' A missing config.xml ends the program right after the message. An unreadable one only
        ' shows a message: settings read before the failing key are kept, and later ones keep
        ' their earlier values.
        If File.Exists(strXmlName) Then
            yfjb = Nothing
            Try
                yfjb = ReadXml(strXmlName, "图片自动保存", "title")
                ' CBool throws on text that is neither boolean nor numeric. That jumps to the
                ' Catch and skips every setting after this one.
                If CBool(yfjb) Then
                    AutoSaveYN = True
                Else
                    AutoSaveYN = False
                End If

                yfjb = ReadXml(strXmlName, "hfck", "title")
                If CBool(yfjb) Then
                    AutoPartYN = True
                Else
                    AutoPartYN = False
                End If
                yfjb = ReadXml(strXmlName, "hyzj", "title")
                If CBool(yfjb) Then
                    AutoMusicYN = True
                    MyPlayer.settings.autoStart = True
                Else
                    AutoMusicYN = False
                    MyPlayer.settings.autoStart = False
                End If

                yfjb = ReadXml(strXmlName, "词展模式", "title")
                AutoYycz = yfjb
                ' 词展模式 is read first. The older key 音乐词展 is used only when the first value
                ' compares equal to Nothing, which in VB includes an empty string.
                If AutoYycz = Nothing Then
                    yfjb = ReadXml(strXmlName, "音乐词展", "title")
                    AutoYycz = yfjb
                End If

                yfjb = ReadXml(strXmlName, "词展内容", "title")
                Cznr = yfjb
                yfjb = ReadXml(strXmlName, "音乐飘移", "title")
                ' This guard makes a missing 音乐飘移 value default to False instead of reaching
                ' CBool.
                If yfjb = Nothing Then
                    yyPy = False
                Else
                    yyPy = CBool(yfjb)
                End If
                yfjb = ReadXml(strXmlName, "ckdz", "title")
                If CBool(yfjb) Then
                    AutoSeekYN = True
                Else
                    AutoSeekYN = False
                End If
                yfjb = ReadXml(strXmlName, "背景图来源", "title")
                ' A source name not listed here, or an empty one, leaves BackImgType unchanged.
                Select Case yfjb
                    Case "照片图片目录"
                        BackImgType = BackImgSelectType.照片图片目录
                    Case "软件收藏"
                        BackImgType = BackImgSelectType.软件收藏
                    Case "本站图片"
                        BackImgType = BackImgSelectType.本站图片
                    Case "百度图片"
                        BackImgType = BackImgSelectType.百度图片
                End Select
                ' The image folder is read only for the two local sources.
                If BackImgType = BackImgSelectType.软件收藏 _
                Or BackImgType = BackImgSelectType.照片图片目录 Then
                    yfjb = ReadXml(strXmlName, "背景图目录", "title")
                    sjbjDirectory = yfjb
                End If
            Catch ex As Exception
                Beep()
                MsgBox("读配置文件失败，最好重新安装！", MsgBoxStyle.Information, "提示")
            End Try
        Else
            Beep()
            MsgBox("配置文件丢失，请重新安装！", MsgBoxStyle.Information, "提示")
            End
        End If

        ' The eighteen category names are passed to fill_treeleaf in this order.
        Dim smlb(0 To 17) As String    '初始化树形视图TreeView1
        smlb(0) = "结果库总"
        smlb(1) = "记录号"
        smlb(2) = "收藏本"
        smlb(3) = "音码"
        smlb(4) = "词目"
        smlb(5) = "字数"
        smlb(6) = "句子"
        smlb(7) = "叠字"
        smlb(8) = "词性"
        smlb(9) = "结构"
        smlb(10) = "音韵"
        smlb(11) = "趣味"
        smlb(12) = "词义"
        smlb(13) = "分类"
        smlb(14) = "相对"
        smlb(15) = "词展"
        smlb(16) = "娱乐"
        smlb(17) = "英语"
        fill_treeleaf(smlb, 0)
        DrawSpaceGrid(40, False)

        '分散于各处
        '创建qclj.exe桌面快捷方式
        '创建qclj.exe开始菜单快捷方式
        Dim strIcoName As String = DirPath & "pic\telvivik.ico"
        isOk = True
        ' The outer check makes sure the icon that the new shortcut will point at exists.
        If File.Exists(strIcoName) Then
            ' This whole block runs only while tempImg\telvivik.ico exists. The file is deleted first
            ' and Exit Try skips everything else, so the shortcuts are renewed at most once per
            ' copy of that icon.
            Try '删除无用图片
                strIcoName = DirPath & "tempImg\telvivik.ico"
                If File.Exists(strIcoName) Then
                    File.Delete(strIcoName)
                Else
                    Exit Try
                End If
                '* 桌面快捷方式
                strIcoName = "C:\Users\Administrator\Desktop\清词丽句.lnk"
                ' Of the three desktop locations, only the first one that exists is deleted.
                If File.Exists(strIcoName) Then
                    File.Delete(strIcoName)
                Else
                    strIcoName = " C:\Documents and Settings\Administrator\桌面\清词丽句.lnk"
                    If File.Exists(strIcoName) Then
                        File.Delete(strIcoName)
                    Else
                        strIcoName = "C:\Users\Public\Desktop\清词丽句.lnk"
                        If File.Exists(strIcoName) Then
                            File.Delete(strIcoName)
                        End If
                    End If
                End If
                '* 开始菜单快捷方式
                Try
                    Dim Wshell
                    Dim ShellLink
                    Dim myFile As String
                    Dim desktopPath As String
                    ' WScript.Shell is used late-bound, which Option Strict Off allows for the
                    ' untyped Wshell and ShellLink. The new shortcut is saved on the current
                    ' user's desktop as reported by SpecialFolders.
                    Wshell = CreateObject("WScript.Shell")
                    desktopPath = Wshell.SpecialFolders("Desktop")
                    ShellLink = Wshell.CreateShortcut(desktopPath & "\清词丽句.lnk")
                    With ShellLink
                        .Description = "清词丽句的快捷方式"
                        .IconLocation = DirPath & "pic\telvivik.ico"
                        .targetpath = DirPath & "telvivik.exe"
                        ' In WScript shortcuts, a WindowStyle of 1 opens the target in a normal
                        ' window.
                        .WindowStyle = 1
                        .WorkingDirectory = DirPath
                        .Save()
                    End With
                    '默认保存在桌面
                    ShellLink = Nothing
                    myFile = desktopPath & "\清词丽句.lnk" '快捷方式文件的本地硬盘位置关系到使用时的位置确认
                    strIcoName = " C:\Users\Administrator\AppData\Roaming\Microsoft\" & _
                        "Windows\Start Menu\Programs\清词丽句\清词丽句.lnk"
                    ' The start menu shortcut is only ever replaced, never created. It is deleted
                    ' and then copied over from the desktop shortcut just saved. If no old one is
                    ' found, isOk is set False.
                    If File.Exists(strIcoName) Then
                        File.Delete(strIcoName)
                        If File.Exists(myFile) Then
                            File.Copy(myFile, strIcoName, True)
                            Exit Try
                        Else
                            isOk = False
                            Exit Try
                        End If
                    End If
                    ' This path is reached only when the first start menu path does not exist.
                    strIcoName = " C:\Documents and Settings\Administrator\" & _
                            "「开始菜单」\程序\清词丽句\清词丽句.lnk"
                    If File.Exists(strIcoName) Then
                        File.Delete(strIcoName)
                        If File.Exists(myFile) Then
                            File.Copy(myFile, strIcoName, True)
                        Else
                            isOk = False
                        End If
                    Else
                        isOk = False
                    End If

                Catch ex As Exception

                End Try
            Catch ex As Exception
                ' The inner Catch swallows errors from the shortcut step. This outer one catches
                ' failures in the icon and desktop deletions before it.
                isOk = False
            End Try
        End If

        '首次进入VB.NET 和 后续结束下载图片线程
        If NetLinkYN Then
            ' With a link, the image download thread starts on every start. Without one, the
            ' message written to the box is ignored by TextChanged, because blnStart is still
            ' False.
            Dim myPicS As New Thread(AddressOf GetSjBackImg)
            myPicS.Start()
        Else
            RichTextBox1.Text = "当前网络存在问题！"
        End If
        Me.Cursor = Cursors.Arrow
        ' This flag is set last, so TextChanged handling begins only after all setup is done.
        blnStart = True
    End Sub
    '******************************************************************************* 
    ' 单击【清词丽句】窗体右上角的"关闭"框时引发事件 
    '******************************************************************************* 
    Friend Sub Telvivik_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        ' End stops the process at once after SeekImgRun is cleared, so no later close or dispose
        ' handling runs.
        SeekImgRun = False
        End
    End Sub

    Private Sub ListBox4_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)
    End Sub

    Private Sub DataGridView1_CellMouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseMove
    End Sub

    ''' <summary>
    ''' FormMain is opened modally with the About title. mnuReg_Click reuses the same form class
    ''' with a different title.
    ''' </summary>
    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Dim MeMain As New FormMain
        MeMain.Text = "关于清词丽句"
        MeMain.ShowDialog()
    End Sub

    Private Sub mnuReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReg.Click
        Dim MeMain As FormMain
        Dim newZc As String
        Dim yfjb As String

        ' An already registered state short-circuits. Otherwise the config key 用户注册 decides: a
        ' false value lists the steps and opens the registration form modelessly, a true value
        ' only shows a hint. Text that CBool cannot convert lands in the Catch.
        If RegYN Then
            RichTextBox1.Text = "已注册!"
            Exit Sub
        End If
        yfjb = ReadXml(DirPath & "data\config.xml", "用户注册", "title")
        Try
            If Not CBool(yfjb) Then
                newZc = "注册事项：" & vbCrLf
                newZc &= "1.可以先在此处登记注册；" & vbCrLf
                newZc &= "2.再通过相关链接查看注册方法并交费；" & vbCrLf
                newZc &= "3.交费完毕后把你的机器码发送到作者邮箱；" & vbCrLf
                newZc &= "4.作者邮箱地址：author@mail.example" & vbCrLf
                newZc &= "5.经作者验证后注册即可生效。" & vbCrLf
                newZc &= "6.或通过淘宝店与作者联系和留言。" & vbCrLf
                newZc &= "7.若要免费使用，请加入【清词丽句QQ群】，" & vbCrLf
                newZc &= "  向群主了解详情,群号：100000001" & vbCrLf
                newZc &= "QQ联系：100000000"
                ' 64 + 0 is MsgBoxStyle.Information with just an OK button.
                MsgBox(newZc, 64 + 0, "友情提示")

                MeMain = New FormMain
                MeMain.Text = "用户注册"

                MeMain.Show()
            Else

                RichTextBox1.Text = "你可能已注册！"
            End If
        Catch ex As Exception

            RichTextBox1.Text = "读配置文件出错！"
        End Try

    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        ' Close raises Closing, whose handler itself calls End. So the End below runs only if
        ' closing did not already end the process.
        Me.Close()
        End

    End Sub

    Private Sub RichTextBox1_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RichTextBox1.KeyUp
        Dim strTemp As String

        ' Text ending in a full- or half-width exclamation mark is a program message such as
        ' "已注册!". Enter is ignored for such text, so only Enter on other non-empty text starts a
        ' search.
        strTemp = Microsoft.VisualBasic.Strings.Right(Trim(RichTextBox1.Text), 1)
        If strTemp = "！" Then
        ElseIf strTemp = "!" Then
        ElseIf e.KeyCode = Keys.Enter Then
            strTemp = UCase(Trim(RichTextBox1.Text))
            If strTemp <> "" Then
                '按进来的回车键是不需要进行扩充的.否则会多次加工原打表的行
                mnuseek_Click(sender, e)
            End If
        End If
    End Sub

    Private Sub RichTextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox1.TextChanged
        ' Messages written while FormNet_Shown is still running are ignored here.
        If blnStart = False Then   '窗体初始化完毕
            Exit Sub
        End If
        Dim strTemp As String       '查找码
        Dim int_record As Integer   '记录数
        strTemp = Trim(RichTextBox1.Text)

        Dim strLast = Microsoft.VisualBasic.Right(strTemp, 1)
        ' Text ending in an exclamation mark is shown in red as a program message; anything else
        ' is black.
        If strLast = "！" Or strLast = "!" Then
            RichTextBox1.ForeColor = Color.Red
        Else
            RichTextBox1.ForeColor = Color.Black
        End If

        If DmtmsYN <> "DMT" Then      '树状数目自动下杠
            If InStr(strTemp, "查到记录数：") > 0 Then  '判断是否需要自动下杠
                ' Mid from position 7 skips the six-character prefix "查到记录数：". The browser keeps
                ' the panel below the result rows, one result a row. Above 60 records myWeb0 is hidden.
                int_record = Val(Mid(strTemp, 7))
                If myWeb0 IsNot Nothing Then
                    If int_record > 60 Then  '2页后停止自动下杠
                        myWeb0.Visible = False
                    Else
                        myWeb0.Visible = True
                        ' The 1 + accounts for the header row. Example: with a panel height of
                        ' 400, a row height of 20 and 10 records, 400 - 11*20 = 180. With 25
                        ' records the result goes negative and is clamped to 0.
                        myWeb0.Height = Math.Max(0, PanelRight.Height - (1 + int_record) * DataGridView1.RowTemplate.Height)
                    End If
                End If
                '假如每行高15.38像素，(300-200)/15.38=7行则常现;每行高20.38像素，(300-200)/20.38=5行则常现
            End If
        End If

    End Sub

    Private Sub mnuseek_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSeek.Click
        Dim i As Integer
        Dim j As Integer
        Dim jgk As Integer  '寻找结果
        Dim rowTotal As Short
        Dim BL_str As String
        ' Nothing is searched without a selected node. A top-level node is accepted only in the
        ' 音码, 记录号 and 词义 modes.
        If MeNet.TreeView1.SelectedNode Is Nothing = True Then
            Exit Sub
        End If
        If MeNet.TreeView1.SelectedNode.Level = 0 Then
            If CxFs <> "音码" Then
                If CxFs = "记录号" Then
                ElseIf CxFs = "词义" Then
                Else
                    Beep()
                    RichTextBox1.Text = "先要选择树状视图中的子结点！"
                    Exit Sub
                End If
            End If
        End If

        strKey = Trim(RichTextBox1.Text) '获取输入的文字; '查找码（音,词，句,义）
        If TreeView1.SelectedNode Is Nothing Then
            If CxFs <> "音码" Then
                RichTextBox1.Text = "请先选择节点！"
                Exit Sub
            End If
        End If
        ' 字符中较长，遇感叹号向下拐向是不合适的，减小字数考虑
        If InStr(strKey, "记录数") > 0 Or InStr(strKey, "！") > 0 Or InStr(strKey, "!") > 0 Or strKey.Length = 0 Then
            If CxFs <> "成语接龙" Then '开始作成语接龙时可以加感叹号
                RichTextBox1.Text = "此处请输入自己的内容！"
                Exit Sub
            End If

        End If

        If CxFs = "成语接龙" Then
            Try
                DataGridView1.Refresh()
                ' If no cell is current, the read throws, and the Catch asks the user to pick one.
                strKey = Trim(DataGridView1.CurrentCell.Value)
            Catch ex As Exception
                MsgBox("请在表格中选择成语接龙首字！", MsgBoxStyle.Information, "提示")
                Exit Sub
            End Try
            ZjLockYN = True
            mnuPlay.Enabled = False
            mnuStop.Enabled = False
            MyPlayer.URL = Nothing
            ForeImg = Nothing
            ' Only the first character is kept; for example, "一心一意" gives "一". That character must
            ' match the first character of some row's first cell, or the chain is refused.
            strKey = Mid(strKey, 1, 1)  '取接龙首字
            Dim ok As Boolean = False
            rowTotal = DataGridView1.RowCount '行数
            For i = 0 To rowTotal - 1
                If strKey = Mid(DataGridView1.Rows(i).Cells(0).Value, 1, 1) Then
                    ok = True
                    Exit For
                End If
            Next
            If ok = False Then
                RichTextBox1.Text = "请输入表格中有的文字！"
                Exit Sub
            End If
            mnuSeek.Enabled = False
            strKey = DcJmJmZf(strKey, 1, YSMM)
            '下句使用时会读写数据库，使节点展开，遮住表格，无法连续使用
            MeGame.rnuCjjlzm.Enabled = True
        ElseIf CxFs = "词句竞猜" Then
            Try
                jgk = DataGridView1.CurrentCell.RowIndex '当前行数
            Catch ex As Exception
                MeNet.RichTextBox1.Text = "出错！"
                Exit Sub
            End Try

            ' Column 2 holds the pinyin. The code strips commas, splits on spaces and takes the
            ' first letter of each syllable, mapping toned a, e and o to plain letters, up to four
            ' letters. For example, "ān jū lè yè" gives "ajly".
            BL_str = WordInfor(jgk, 2)         '比例转成音码
            If BL_str = "" Or BL_str = Nothing Then '右键方式添加可能有该情况！
                MeNet.RichTextBox1.Text = "出错！"
                Exit Sub
            Else      '比例转成音码
                BL_str = Replace(BL_str, ",", "")
                BL_str = Replace(BL_str, "，", "")
                Dim words() As String = BL_str.Split(" "c)  '按空格将多个音分改取
                Dim py As String = Nothing
                Dim zf As String = Nothing
                For j = 0 To words.Length - 1
                    BL_str = Trim(words(j))
                    If BL_str = "" Then
                        Continue For
                    ElseIf BL_str = Nothing Then
                        Continue For
                    End If
                    zf = Mid(BL_str, 1, 1)
                    If InStr("āáǎà", zf) > 0 Then
                        zf = "a"
                    End If
                    If InStr("ēéěè", zf) > 0 Then
                        zf = "e"
                    End If
                    If InStr("ōǒóò", zf) > 0 Then
                        zf = "o"
                    End If

                    py = py & zf
                    If Len(py) >= 4 Then Exit For
                Next j
                ' The guess passes in four cases: it matches the initials ignoring case, it is a
                ' half- or full-width equals sign, or it is exactly the word in column 1.
                If strKey.ToLower = py.ToLower Then
                    GoTo tgcg
                ElseIf strKey = "=" Then
                    GoTo tgcg
                ElseIf strKey = "＝" Then
                    GoTo tgcg
                ElseIf strKey = WordInfor(jgk, 1) Then
                    GoTo tgcg
                End If
            End If
            ' A wrong guess clears the box, plays the failure sound and unlocks ZjLockYN.
            ZjLockYN = False
            RichTextBox1.Text = ""
            PlaySx2("失败", True)
            Exit Sub
tgcg:
            ' TextLockYN is held while Word is updated. The 宋体 12 font is used only to measure the
            ' word and is disposed by Using.
            TextLockYN = True
            Word.cm = WordInfor(jgk, 1)
            Word.py = WordInfor(jgk, 2)
            Using ft As New System.Drawing.Font("宋体", 12)
                Word.size = GetWordSize(Word.cm, ft)
            End Using
            TextLockYN = False
            PlaySx2("咚咚咚", True)
            ZjLockYN = True
            Exit Sub
        End If

        ' The seek menu is disabled and the progress bar set to 10 before the search begins.
        mnuSeek.Enabled = False
        MeNet.ProgressBar1.Value = 10
        '=========================================================================================
        SearchChAn(strKey)
    End Sub

    Private Sub LabelJy_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' The four LabelJy handlers use the sender late-bound. A press shifts the label down to
        ' top 1 and one pixel right, and MouseUp undoes the shift, giving a pressed look.
        sender.top = 1
        sender.left = sender.left + 1
    End Sub

    Private Sub LabelJy_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        sender.BackColor = Color.White
    End Sub

    Private Sub LabelJy_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' On leave, the label gets back an opaque dark blue-grey; on enter it is white.
        sender.BackColor = Color.FromArgb(255, 69, 77, 94)
    End Sub

    Private Sub LabelJy_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        sender.top = 0
        sender.left = sender.left - 1
    End Sub

End Class
