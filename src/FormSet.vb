' Loads the settings kept in DirPath & "data\config.xml" into this form's radio buttons and check
' boxes, and writes each later user change back to that file with ModifyXml. Each change is also
' copied into shared globals such as BackImgType, Cjfw, AutoYycz, Cznr and AutoMusicYN, and into
' MeNet, MeGame and MyPlayer. The formShow flag stays False until the Shown event, so guarded
' handlers ignore the Checked values that Load assigns. The unguarded CheckedChanged handlers for
' RadioZjms, RadioXwbms, RadioYy and CheckSdpy do react to Load. The background-source handlers
' share one fallback: too few pictures or a declined choice checks RadioBztp and stores 本站图片 with
' an empty directory.
Imports Microsoft.VisualBasic.FileIO

Public Class FormSet
    ''' <summary>
    ''' Starts False and is set True only in FormSet_Shown; every handler that tests it exits early
    ''' until then, so the values placed by FormSet_Load are neither written back nor acted on.
    ''' </summary>
    Dim formShow As Boolean '是否可以影响主窗体Checked事件
    ''' <summary>
    ''' Receives the Boolean returned by the latest ModifyXml call in most handlers.
    ''' </summary>
    Dim bolOk As Boolean
    '窗体加载
    Private Sub FormSet_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.Left = 0
        Me.Top = 0
        Dim strSet As String = DirPath & "data\config.xml"
        ' When config.xml is absent, every control keeps its designer default and no global is
        ' touched.
        If IO.File.Exists(strSet) Then
            Dim str As String
            Try
                str = ReadXml(strSet, "是否多媒体", "title")
                ' Each Select Case checks a button only for the exact stored strings; any other
                ' value leaves that group as designed. Checking RadioZjms or RadioXwbms here
                ' raises their unguarded CheckedChanged handlers, so loading a stored mode also
                ' applies it to MeNet.
                Select Case str
                    Case "DMT"
                        RadioDmtms.Checked = True
                    Case "WB"
                        RadioXwbms.Checked = True
                    Case "ZJS"
                        RadioZjms.Checked = True
                End Select
                str = ReadXml(strSet, "词库范围", "title")
                Select Case str
                    Case "基本词句"
                        RadioJbcj.Checked = True
                    Case "一般词句"
                        RadioYbcj.Checked = True
                    Case "全部词句"
                        RadioQbcj.Checked = True
                End Select
                str = ReadXml(strSet, "图片自动保存", "title")
                ' CBool accepts the "True"/"False" text that the check-box handlers store with
                ' CStr; text it cannot convert throws, which jumps to the Catch and skips every
                ' setting read after this point.
                If CBool(str) Then
                    CheckZdbc.Checked = True
                Else
                    CheckZdbc.Checked = False
                End If
                str = ReadXml(strSet, "hfck", "title")
                If CBool(str) Then
                    CheckZdlz.Checked = True
                Else
                    CheckZdlz.Checked = False
                End If
                str = ReadXml(strSet, "hyzj", "title")
                If CBool(str) Then
                    CheckZdsy.Checked = True
                Else
                    CheckZdsy.Checked = False
                End If
                str = ReadXml(strSet, "ckdz", "title")
                If CBool(str) Then
                    CheckZdwlt.Checked = True
                Else
                    CheckZdwlt.Checked = False
                End If
                str = ReadXml(strSet, "音乐飘移", "title")
                ' Tested against Nothing before CBool; in VB a String compared to Nothing with =
                ' also matches "", so an absent or empty value just unchecks the box instead of
                ' throwing.
                If str = Nothing Then
                    CheckSdpy.Checked = False
                ElseIf CBool(str) Then
                    CheckSdpy.Checked = True
                Else
                    CheckSdpy.Checked = False
                End If
                str = ReadXml(strSet, "音乐词展", "title")
                Select Case str
                    Case "zw"
                        RadioZwcz.Checked = True
                    Case "yw"
                        RadioYwcz.Checked = True
                    Case "no"
                        RadioWcz.Checked = True
                End Select
                str = ReadXml(strSet, "词展内容", "title")
                Select Case str
                    Case "dc"
                        RadioDccz.Checked = True
                    Case "jz"
                        RadioJzcz.Checked = True
                    Case "yy"
                        RadioYy.Checked = True
                End Select
                ' ColorStringToColor gets the "R,G,B" text that ButWzys_Click stores.
                ButWzys.ForeColor = ColorStringToColor(ReadXml(strSet, "文字颜色", "title"), False)
                str = ReadXml(strSet, "背景图来源", "title")
                ' The stored source sets BackImgType directly as well as checking its radio,
                ' because the radio handlers are still blocked by formShow and would not set it
                ' during loading.
                Select Case str
                    Case "照片图片目录"
                        BackImgType = BackImgSelectType.照片图片目录
                        RadioZpml.Checked = True
                    Case "软件收藏"
                        BackImgType = BackImgSelectType.软件收藏
                        RadioSctp.Checked = True
                    Case "本站图片"
                        BackImgType = BackImgSelectType.本站图片
                        RadioBztp.Checked = True
                    Case "百度图片"
                        BackImgType = BackImgSelectType.百度图片
                        RadioBdtp.Checked = True
                End Select
            Catch ex As Exception
                ' Any exception from the reads or conversions above stops loading at that point,
                ' leaving the remaining controls at their defaults.
                Beep()
                MsgBox("读配置文件失败，请重试一次或重新安装！", MsgBoxStyle.Information, "提示")
                bolOk = ModifyXml(DirPath & "data\config.xml", "游戏积分", "title", "False")
            End Try
        End If
    End Sub
    '显示模式 -- 迷你
    Private Sub RadioXwbms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioXwbms.Click
        ' Click is raised only by the user. RadioXwbms_CheckedChanged handles the same change, so
        ' a user click reaches GetWbfs("WB") and the menu disabling in both handlers.
        If formShow = False Then
            Exit Sub
        End If
        If RadioXwbms.Checked = False Then Exit Sub
        Call GetWbfs("WB")
        MeNet.mnuTCBox.Enabled = False
        MeNet.mnuWljs.Enabled = False
        MeNet.mnuSeek.Enabled = False
    End Sub
    '背景来源 -- 照片图片目录
    Private Sub RadioZpml_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioZpml.CheckedChanged
        If formShow = False Then
            Exit Sub
        End If
        ' sender is typed Object, so .checked is resolved late bound at run time.
        If sender.checked Then
            BackImgType = BackImgSelectType.照片图片目录
            Dim fod As New FolderBrowserDialog
            ' A cancelled choice falls back to 本站图片, as too few pictures do.
            If fod.ShowDialog() <> DialogResult.OK Then RadioBztp.Checked = True : Exit Sub
            ' Stored with a trailing backslash, the same form as the myimage\ path set by
            ' RadioSctp.
            FormNet.sjbjDirectory = fod.SelectedPath & "\"
            ' When the chosen path does not exist, nothing is written and BackImgType stays 照片图片目录
            ' with the unsaved path.
            If IO.Directory.Exists(FormNet.sjbjDirectory) Then
                Dim imgColl = My.Computer.FileSystem.GetFiles _
                (FormNet.sjbjDirectory, FileIO.SearchOption.SearchTopLevelOnly, "*.jpg")
                ' Only top-level .jpg files are counted. For example, two pictures are refused and
                ' three are accepted.
                If imgColl.Count() < 3 Then
                    MsgBox("图片过少不宜选择！", MsgBoxStyle.Information, "提示")
                    ' Checking RadioBztp below raises its CheckedChanged handler, which makes the
                    ' same writes; the explicit writes that follow store the same values again,
                    ' ending with 本站图片 and an empty directory.
                    sender.checked = False
                    FormNet.sjbjDirectory = Nothing
                    BackImgType = BackImgSelectType.本站图片
                    RadioBztp.Checked = True
                    bolOk = ModifyXml(DirPath & "data\config.xml", "背景图来源", "title", "本站图片")
                    bolOk = ModifyXml(DirPath & "data\config.xml", "背景图目录", "title", Nothing)
                    Exit Sub
                End If
                bolOk = ModifyXml(DirPath & "data\config.xml", "背景图来源", "title", "照片图片目录")
                bolOk = ModifyXml(DirPath & "data\config.xml", "背景图目录", "title", FormNet.sjbjDirectory)
            End If
        End If
    End Sub
    '背景来源 -- 本站图片
    Private Sub RadioBztp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioBztp.CheckedChanged
        If formShow = False Then
            Exit Sub
        End If
        If sender.checked Then
            BackImgType = BackImgSelectType.本站图片
            FormNet.sjbjDirectory = Nothing
            bolOk = ModifyXml(DirPath & "data\config.xml", "背景图来源", "title", "本站图片")
            bolOk = ModifyXml(DirPath & "data\config.xml", "背景图目录", "title", Nothing)
        End If
    End Sub
    '背景来源 -- 本软件收藏
    Private Sub RadioSctp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioSctp.CheckedChanged
        If formShow = False Then
            Exit Sub
        End If
        If sender.checked Then
            BackImgType = BackImgSelectType.软件收藏
            ' The collection folder is always DirPath & "myimage\", not a user choice.
            FormNet.sjbjDirectory = DirPath & "myimage\"
            ' A missing folder is made, so it counts as too few pictures below.
            IO.Directory.CreateDirectory(FormNet.sjbjDirectory)
            If IO.Directory.Exists(FormNet.sjbjDirectory) Then
                Dim imgColl = My.Computer.FileSystem.GetFiles _
                (FormNet.sjbjDirectory, FileIO.SearchOption.SearchTopLevelOnly, "*.jpg")
                ' Same three-picture minimum as the photo-folder source, with the same fallback to
                ' 本站图片.
                If imgColl.Count() < 3 Then
                    MsgBox("图片过少不宜选择！", MsgBoxStyle.Information, "提示")
                    sender.checked = False
                    BackImgType = BackImgSelectType.本站图片
                    FormNet.sjbjDirectory = Nothing
                    RadioBztp.Checked = True
                    bolOk = ModifyXml(DirPath & "data\config.xml", "背景图来源", "title", "本站图片")
                    bolOk = ModifyXml(DirPath & "data\config.xml", "背景图目录", "title", Nothing)
                    Exit Sub
                End If
                bolOk = ModifyXml(DirPath & "data\config.xml", "背景图来源", "title", "软件收藏")
                bolOk = ModifyXml(DirPath & "data\config.xml", "背景图目录", "title", FormNet.sjbjDirectory)
            End If
        End If
    End Sub
    '背景来源 -- 百度图片
    Private Sub RadioBdtp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioBdtp.CheckedChanged
        If formShow = False Then
            Exit Sub
        End If
        If sender.checked Then
            Dim bo As Boolean, bb As MsgBoxResult
            bb = MsgBox("由于网络的不可控性，自动搜索可能出现不适图片，非成年人请选择【否】", _
                       MsgBoxStyle.YesNo, "提示")
            ' Cleared before the answer is tested, so the final write stores Nothing for 背景图目录
            ' whichever button is pressed.
            FormNet.sjbjDirectory = Nothing
            If bb = MsgBoxResult.Yes Then
                BackImgType = BackImgSelectType.百度图片
                bo = ModifyXml(DirPath & "data\config.xml", "背景图来源", "title", "百度图片")
            Else
                BackImgType = BackImgSelectType.本站图片
                ' Declining switches the group to 本站图片; RadioBztp's own handler then also writes
                ' that source.
                RadioBztp.Checked = True
                bo = ModifyXml(DirPath & "data\config.xml", "背景图来源", "title", "本站图片")
            End If
            bo = ModifyXml(DirPath & "data\config.xml", "背景图目录", "title", FormNet.sjbjDirectory)
        End If
    End Sub
    '自动模式 -- 是否图片自动保存
    Private Sub CheckZdbc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckZdbc.CheckedChanged
        If formShow = False Then
            Exit Sub
        End If
        ' The four auto-mode boxes share one pattern: copy Checked into a global, then store CStr
        ' of it, giving the "True" or "False" text that Load passes to CBool.
        AutoSaveYN = sender.Checked
        bolOk = ModifyXml(DirPath & "data\config.xml", "图片自动保存", "title", CStr(AutoSaveYN))
    End Sub
    '自动模式 -- 是否自动配置粒子效果
    Private Sub CheckZdlz_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckZdlz.CheckedChanged
        If formShow = False Then
            Exit Sub
        End If
        AutoPartYN = sender.Checked
        bolOk = ModifyXml(DirPath & "data\config.xml", "hfck", "title", CStr(AutoPartYN))
    End Sub
    '自动模式 -- 是否自动播放声音
    Private Sub CheckZdsy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckZdsy.CheckedChanged
        If formShow = False Then
            Exit Sub
        End If
        AutoMusicYN = sender.Checked
        bolOk = ModifyXml(DirPath & "data\config.xml", "hyzj", "title", CStr(AutoMusicYN))
        ' Player autostart follows the music setting at once, not only at the next load.
        If AutoMusicYN Then
            MyPlayer.settings.autoStart() = True
        Else
            MyPlayer.settings.autoStart() = False
        End If
    End Sub
    '自动模式 -- 是否自动搜索网络图片
    Private Sub CheckZdwlt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckZdwlt.CheckedChanged
        If formShow = False Then
            Exit Sub
        End If
        AutoSeekYN = sender.Checked
        ' Turning auto search on disables mnuSgSt; turning it off leaves that menu item as it is.
        If AutoSeekYN Then
            MeNet.mnuSgSt.Enabled = False
        End If
        bolOk = ModifyXml(DirPath & "data\config.xml", "ckdz", "title", CStr(AutoSeekYN))
    End Sub
    '桌面文字颜色
    Private Sub ButWzys_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButWzys.Click
        Dim cd As New ColorDialog
        Dim blb As String
        ' AllowFullOpen False keeps the dialog to the basic palette; the array preloads its
        ' sixteen custom-colour slots.
        cd.AllowFullOpen = False
        cd.CustomColors = New Integer() {6916092, 15195440, 16107657, _
        1836924, 3758726, 12566463, 7526079, 7405793, 6945974, 241502, _
        2296476, 5130294, 3102017, 7324121, 14993507, 11730944}
        cd.ShowHelp = True
        If cd.ShowDialog() <> DialogResult.OK Then Exit Sub
        ' Stored as decimal components joined by commas; pure red, for example, becomes "255,0,0",
        ' and alpha is not kept.
        blb = cd.Color.R & "," & cd.Color.G & "," & cd.Color.B
        bolOk = ModifyXml(DirPath & "data\config.xml", "文字颜色", "title", blb)
        ButWzys.ForeColor = cd.Color
    End Sub
    '关闭窗口
    Private Sub ButClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButClose.Click
        Me.Close()
    End Sub
    '窗口激活
    Private Sub FormSet_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        ' Shown is raised after Load finishes, so from here on the guarded handlers respond to
        ' changes.
        formShow = True
    End Sub
    '基本词句
    Private Sub RadioJbcj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioJbcj.Click
        ' These Click handlers have no formShow guard, but setting Checked in code does not raise
        ' Click, so they run only on user clicks and never during Load.
        If RadioJbcj.Checked Then
            Cjfw = CjfwLb.基本词句
            bolOk = ModifyXml(DirPath & "data\config.xml", "词库范围", "title", "基本词句")
        End If
    End Sub
    '一般词句
    Private Sub RadioYbcj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioYbcj.Click
        If RadioYbcj.Checked Then
            Cjfw = CjfwLb.一般词句
            bolOk = ModifyXml(DirPath & "data\config.xml", "词库范围", "title", "一般词句")
        End If
    End Sub
    '全部词句
    Private Sub RadioQbcj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioQbcj.Click
        If RadioQbcj.Checked Then
            Cjfw = CjfwLb.全部词句
            bolOk = ModifyXml(DirPath & "data\config.xml", "词库范围", "title", "全部词句")
        End If
    End Sub
    '中文词展
    Private Sub RadioZwcz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioZwcz.Click
        ' The codes zw, yw and no match the ones Load's Select Case expects for 音乐词展.
        If sender.checked Then
            bolOk = ModifyXml(DirPath & "data\config.xml", "音乐词展", "title", "zw")
            AutoYycz = "zw"
        End If
    End Sub
    '英文词展
    Private Sub RadioYwcz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioYwcz.Click
        If sender.checked Then
            bolOk = ModifyXml(DirPath & "data\config.xml", "音乐词展", "title", "yw")
            AutoYycz = "yw"
        End If
    End Sub
    '无词展
    Private Sub RadioWcz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioWcz.Click
        If sender.checked Then
            bolOk = ModifyXml(DirPath & "data\config.xml", "音乐词展", "title", "no")
            AutoYycz = "no"
        End If
    End Sub
    '单词词展
    Private Sub RadioDccz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioDccz.Click
        ' The codes dc, jz and yy match Load's Select Case for 词展内容.
        If sender.checked Then
            bolOk = ModifyXml(DirPath & "data\config.xml", "词展内容", "title", "dc")
            Cznr = "dc"
        End If
    End Sub
    '句子词展
    Private Sub RadioJzcz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioJzcz.Click
        If sender.checked Then
            bolOk = ModifyXml(DirPath & "data\config.xml", "词展内容", "title", "jz")
            Cznr = "jz"
        End If
    End Sub
    '音乐词展
    Private Sub RadioYy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioYy.CheckedChanged
        ' Unlike its Click-based siblings, this listens to CheckedChanged, so it also runs when
        ' Load checks RadioYy and writes yy again; losing the check does nothing.
        If sender.checked Then
            bolOk = ModifyXml(DirPath & "data\config.xml", "词展内容", "title", "yy")
            Cznr = "yy"
        End If
    End Sub
    '显示模式 -- 最简
    Private Sub RadioZjms_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioZjms.CheckedChanged
        ' This handler has no formShow guard, so it runs when Load checks RadioZjms. It also runs
        ' with Checked False when RadioZjms loses its check to another mode, which sets player
        ' autostart back to AutoMusicYN. The three menu items are disabled in both cases.
        If sender.checked Then
            MyPlayer.settings.autoStart() = False
            ' Panel_up is set to panelHd.maxH and repainted at once.
            MeNet.Panel_up.Height = panelHd.maxH
            MeNet.Panel_up.Refresh()
            Call GetWbfs("ZJS")
            MeNet.RichTextBox1.Text = "当前为最简模式"
            MeNet.RichTextBox1.Text = ""
            ' The game window is hidden in this mode, as in the mini mode.
            MeGame.Hide()
        Else
            MyPlayer.settings.autoStart() = AutoMusicYN
        End If
        MeNet.mnuTCBox.Enabled = False
        MeNet.mnuWljs.Enabled = False
        MeNet.mnuSeek.Enabled = False
    End Sub
    '是否声道飘移
    Private Sub CheckSdpy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckSdpy.CheckedChanged
        ' Any exception from the XML helpers is swallowed, leaving yyPy and the file possibly
        ' unchanged.
        Try
            Dim strSet As String, boo As Boolean
            strSet = DirPath & "data\config.xml"
            ' Makes sure the node exists: it is created with "True" when missing, and the branch
            ' below then writes the real value.
            boo = NodeHaveXml(strSet, "音乐飘移")
            If boo = False Then
                boo = AddNodeXml(strSet, "音乐飘移", "True")
                ' If the node cannot be created, yyPy still follows the box for this session but
                ' nothing is saved.
                If boo = False Then
                    yyPy = CheckSdpy.Checked
                    MsgBox("写入配置文件失败!", MsgBoxStyle.Information, "提示")
                    Exit Sub
                End If
            End If
            If sender.checked Then
                yyPy = True
                bolOk = ModifyXml(strSet, "音乐飘移", "title", "True")
            Else
                yyPy = False
                bolOk = ModifyXml(strSet, "音乐飘移", "title", "False")
            End If
        Catch ex As Exception

        End Try
    End Sub
    '显示模式 -- 迷你
    Private Sub RadioXwbms_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioXwbms.CheckedChanged
        ' No formShow guard, so this also runs during Load when the stored mode is WB. It carries
        ' out the whole mini-mode switch, while RadioXwbms_Click repeats only GetWbfs and the menu
        ' disabling.
        If sender.checked Then
            Call GetWbfs("WB")
            MeNet.mnuTCBox.Enabled = False
            MeNet.mnuWljs.Enabled = False
            MeNet.mnuSeek.Enabled = False
            MeNet.RichTextBox1.Text = "当前为迷你式模式"
            MeNet.RichTextBox1.Text = ""
            MeGame.Hide()
            MeNet.Panel_up.Height = panelHd.maxH
        End If
    End Sub
    '显示模式 -- 多媒体
    Private Sub RadioDmtms_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RadioDmtms.Click
        If formShow = False Then
            Exit Sub
        End If
        If RadioDmtms.Checked = False Then Exit Sub
        ''-------------锁-----多媒体窗口
        If NetLinkYN = False Then
            RadioXwbms.Checked = True
            MsgBox("当前网络有问题，不能使用此模式！", MsgBoxStyle.Information, "提示")
            RadioDmtms.Checked = False
            Exit Sub
        End If
        ' The cursor built from DhGb stays in place, and BackLockYN stays True, until both are
        ' reset at the end of this method.
        Me.Cursor = New System.Windows.Forms.Cursor(DhGb) : BackLockYN = True
        If NetLinkYN = True Then '-----------查询本站背景图
            ' The background list is refilled through GetSjBackImgName only when it holds fewer
            ' than ten names.
            If SjBackImgLb.Count() < 10 Then
                Call GetSjBackImgName()
            End If
        Else '-------------无网络，取默认图片
            Call GetDefaultImg()
        End If
        TextLockYN = True : BackMoveWay = BackMoveWayLb.原地不动
        MyPlayer.URL = Nothing : MeNet.Panel_up.Height = panelHd.midH
        ' BackImg becomes a Bitmap clone of SjBackImg, and BackImg0 then refers to that same
        ' clone, not to a second copy.
        BackImg = CType(SjBackImg.Clone, Bitmap)
        BackImg0 = BackImg : ForeLockYN = True : PartLockYN = True
        DmtmsYN = "DMT"
        bolOk = ModifyXml(DirPath & "data\config.xml", "是否多媒体", "title", DmtmsYN)
        ' With fewer than ten entries in ImgPathList, CxFs is set to "开始" and MeImg's browser
        ' starts loading the image page; navigation errors are ignored.
        If ImgPathList.Count() < 10 Then
            CxFs = "开始"
            Try
                MeImg.WebBrowser1.Navigate("http://www.picsite.example/cst/imgb.htm")
            Catch ex As Exception
            End Try
        End If
        Call DrawSpaceGrid(30, False)
        MeNet.TreeView1.SelectedNode = Nothing
        ''-----窗口
        Try
            ' The old MeGame's title is set, then a new FormGame replaces the variable, is shown
            ' and gets rnuScbjt enabled. MeGame is placed just right of MeNet, which moves to the
            ' left edge; failures here are swallowed.
            MeGame.Text = "多媒体窗口" : MeGame = New FormGame : MeGame.Show() : MeGame.rnuScbjt.Enabled = True
            MeNet.Left = 0 : MeGame.Left = MeNet.Width
        Catch ex As Exception
        End Try
        Me.Cursor = Cursors.Arrow : MeNet.TreeView1.Enabled = True
        MeNet.mnuTCBox.Enabled = False : MeNet.mnuWljs.Enabled = False
        MeNet.mnuSeek.Enabled = False : BackLockYN = False
    End Sub
    ''' <summary>
    ''' Left empty; multimedia mode is applied only through RadioDmtms_Click.
    ''' </summary>
    Private Sub RadioDmtms_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioDmtms.CheckedChanged
    End Sub
End Class
