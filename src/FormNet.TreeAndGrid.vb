' Drives the main form's query and display: media-player state, tree navigation, the word grid and
' menu tools. Selecting a tree node splits its path into treePath and sets the shared mode CxFs
' from the first segment, adds child nodes, then runs a search, loads a favourites file, prompts
' for input or starts a display mode. Most other handlers branch on CxFs. A grid click reads its
' row from the shared WordInfor array, or looks the word up in a database when only one column is
' loaded, fills the shared Word record and shows an explanation or drives the multimedia menus.
' mnuGxjg decrypts the word database, refills its cxjg table from WordInfor, re-encrypts it and
' swaps the files.
Imports System.Security.Cryptography
Imports System.Text
Imports System.IO.Ports
Imports System.IO
Imports System.Data.OleDb
Imports System.Data
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Checksums
Imports System.Web.UI
Imports SHDocVw
Imports mshtml
Imports ICSharpCode
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports WMPLib


Partial Public Class FormNet
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Acts only in 音乐词展 mode. It maps each player state to a code in MjpdNo (3 playing, 2 paused,
    ''' 1 stopped, 6 buffering, 8 ended, 9 transitioning, 10 ready) and keeps the play and stop menu
    ''' items in step with that state.
    ''' </summary>
    Private Sub MPlayer_PlayStateChange(ByVal sender As Object, ByVal e As WMPLib.WMPPlayState)
        If CxFs = "音乐词展" Then
            If MyPlayer.playState = WMPPlayState.wmppsPlaying Then
                '正在播放 
                MjpdNo = 3
                ' Word fields are always written inside a TextLockYN = True / False bracket in
                ' this class; CellClick does the same.
                TextLockYN = True
                ' Word.py takes the current media's Author item.
                Word.py = MyPlayer.currentMedia.getItemInfo("Author")
                TextLockYN = False
                BackLockYN = False
                mnuPlay.Text = "停止播放"
            ElseIf MyPlayer.playState = WMPPlayState.wmppsPaused Then
                '暂停播放
                MjpdNo = 2
            ElseIf MyPlayer.playState = WMPPlayState.wmppsStopped Then
                '停止播放 
                MjpdNo = 1
                mnuPlay.Text = "开始播放"
                mnuStop.Enabled = False
                mnuPlay.Image = My.Resources.play
            ElseIf MyPlayer.playState = WMPPlayState.wmppsBuffering Then
                '正在缓冲    
                MjpdNo = 6
                mnuPlay.Text = "正在缓冲..."
            ElseIf MyPlayer.playState = WMPPlayState.wmppsMediaEnded Then
                '播放媒体结束
                MjpdNo = 8
                ' czYN is also cleared in FormNet_SizeChanged when the form returns to normal size
                ' in 词展 mode.
                czYN = False
                mnuPlay.Image = My.Resources.play
                mnuStop.Enabled = False
            ElseIf MyPlayer.playState = WMPPlayState.wmppsTransitioning Then
                '准备
                MjpdNo = 9
            ElseIf MyPlayer.playState = WMPPlayState.wmppsReady Then
                MjpdNo = 10
            End If
        End If
    End Sub

    Private Sub TreeView1_BeforeSelect(sender As Object, e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeView1.BeforeSelect
        Try
            ' Collapses the node that is about to lose the selection, so only the newly chosen
            ' branch stays open. Before the first selection SelectedNode is Nothing, and the empty
            ' Catch absorbs the resulting exception.
            TreeView1.SelectedNode.Collapse()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub TreeView1_MouseEnter(sender As Object, e As System.EventArgs) Handles TreeView1.MouseEnter
    End Sub

    Private Sub TreeView1_MouseLeave(sender As Object, e As System.EventArgs) Handles TreeView1.MouseLeave
    End Sub
    Private Sub DataGridView1_SizeChanged(sender As Object, e As System.EventArgs) Handles DataGridView1.SizeChanged
        ' Does nothing until blnStart is set. Column 0 is resized only when rows exist, and is
        ' kept 10 pixels narrower than the grid.
        If Not blnStart Then Exit Sub
        If DataGridView1.RowCount > 0 Then MeNet.DataGridView1.Columns(0).Width = DataGridView1.Width - 10
    End Sub

    Private Sub mnuYjxtpz_Click(sender As System.Object, e As System.EventArgs) Handles mnuYjxtpz.Click
        Dim NewForm As Form = New FormSet()

        NewForm.ShowDialog()

    End Sub

    Private Sub WebBrowser1_ProgressChanged(sender As Object, e As WebBrowserProgressChangedEventArgs) Handles WebBrowser1.ProgressChanged
        Try
            ' Scales the download fraction onto the bar's range; for example 512 of 1024 with
            ' Maximum 100 gives 50. A negative current value or a zero maximum resets and hides
            ' the bar. The Try absorbs the exception ProgressBar raises for a value outside its
            ' range.
            If e.CurrentProgress >= 0 And e.MaximumProgress > 0 Then
                ProgressBar1.Value = CInt(e.CurrentProgress / e.MaximumProgress * MeNet.ProgressBar1.Maximum)

            Else
                MeNet.ProgressBar1.Value = 0
                MeNet.ProgressBar1.Visible = False
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub mnuSave_Click(sender As System.Object, e As System.EventArgs) Handles mnuSave.Click
        ' n is the index of the last grid row. Fewer than five rows are refused, and the loop
        ' below reads rows 0 to n, so at most 101 rows are read once n is capped at 100.
        Dim n As Integer = MeNet.DataGridView1.RowCount - 1
        If n < 5 Then
            RichTextBox1.Text = "词句数目过少！"
            Exit Sub
        End If
        Dim keyList As New ArrayList
        Dim lenList As New ArrayList
        Dim str As New System.Text.StringBuilder()
        Dim i, j As Integer, temp As String
        If n > 100 Then n = 100

        For i = 0 To n
            temp = MeNet.DataGridView1.Rows.Item(i).Cells(0).Value
            ' Reading stops at the first empty or Nothing cell, so phrases after a gap are
            ' ignored.
            If temp = Nothing Then
                Exit For '连续输入
            ElseIf temp = "" Then
                Exit For '跳行输入
            End If
            keyList.Add(temp)
            '数据按行读取比较让人知道数据的组成顺序，
            '其中第一字符个数在前面，第二字符个数在后面，第三个在前，第四个在后，...。
            lenList.Add(Len(temp))
        Next

        ' With no phrases collected these become zero-length arrays (upper bound -1), and the
        ' loops below do nothing.
        Dim arrKeys(keyList.Count - 1) As String
        Dim arrLens(lenList.Count - 1) As Integer

        '将两个可变长的数组转换为两个固定长度的数组，方便排序
        For j = 0 To keyList.Count - 1
            arrKeys(j) = keyList.Item(j)
            arrLens(j) = lenList.Item(j)
        Next
        '排序
        Array.Sort(arrLens, arrKeys)
        Try
            '保存文件
            Dim fname, MyStr As String
            fname = DirPath + "data\temp.txt"
            ' Overwrites temp.txt in the system default encoding; a header line is written first.
            Dim SW As New System.IO.StreamWriter(fname, False, System.Text.Encoding.Default)
            SW.WriteLine("免费版本中转存数目受限制！" + vbCrLf)
            ' Phrases are written two per line, shortest first. With an odd count the last,
            ' longest phrase stands on its own line; 7 phrases give (0,1), (2,3), (4,5) and (6).
            For j = 0 To keyList.Count - 2 Step 2
                MyStr = arrKeys(j) + Space(4) + arrKeys(j + 1)
                SW.WriteLine(MyStr) '第二数据项
            Next
            If keyList.Count Mod 2 = 1 Then SW.WriteLine(arrKeys(keyList.Count - 1))
            SW.Close()
            keyList.Clear()
            lenList.Clear()
            arrKeys = Nothing
            arrLens = Nothing

            ' On Windows the file opens through its file association. On other systems xdg-open
            ' opens it, after backslashes in the path are turned into forward slashes. Any error
            ' while writing or opening is discarded by the empty Catch.
            If Path.DirectorySeparatorChar = "\"c Then System.Diagnostics.Process.Start(fname) Else System.Diagnostics.Process.Start("xdg-open", fname.Replace("\", "/")) '无文件关联处由 xdg-open 打开
        Catch ex As Exception


        End Try
    End Sub

    Private Sub mnuFj_Click(sender As System.Object, e As System.EventArgs) Handles mnuFj.Click
        ' Word decomposition is offered only in 英语 mode; each click opens a separate FormMain.
        If CxFs = "英语" Then
            Dim NewForm As Form = New FormMain()
            NewForm.Text = "英语单词分解"
            NewForm.Show()
        End If
    End Sub
    Private Sub FormNet_SizeChanged(sender As Object, e As System.EventArgs) Handles Me.SizeChanged
        ' In 词展 mode, returning the window to normal size clears czYN.
        If CxFs = "词展" AndAlso Me.WindowState = FormWindowState.Normal Then
            If czYN Then czYN = False
        End If
    End Sub

    Private Sub mnuScbPj_Click(sender As System.Object, e As System.EventArgs) Handles mnuScbPj.Click
        Dim PjF As String
        If CxFs = "英语" Then
            ' The English and Chinese favourites are separate text files, chosen by the current
            ' mode.
            PjF = DirPath + "data\scbEng.txt"
        Else
            PjF = DirPath + "data\scb.txt"
        End If

        If File.Exists(PjF) Then
            If Path.DirectorySeparatorChar = "\"c Then System.Diagnostics.Process.Start(PjF) Else System.Diagnostics.Process.Start("xdg-open", PjF.Replace("\", "/")) '无文件关联处由 xdg-open 打开
        Else
            RichTextBox1.Text = "文件受损！"
        End If

    End Sub

    Private Sub mnuPj_Click(sender As System.Object, e As System.EventArgs) Handles mnuPj.Click
        If CxFs = "英语" Then Exit Sub
        ' pjMs toggles the evaluation window. A FormPj is created only when no open form has that
        ' name. The window is placed against the right edge of MeNet, and CellClick refreshes it
        ' through GetPjxx while pjMs is True.
        If Not pjMs Then
            pjMs = True
            If Application.OpenForms.Item("FormPj") Is Nothing Then
                MePj = New FormPj()
            End If
            MePj.Show()
            MePj.GetPjxx()
            MePj.Left = MeNet.Left + MeNet.Width
            MePj.Top = Me.Top
        Else
            MePj.Hide()
            pjMs = False
        End If

    End Sub

    Private Sub 查同ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 查同ToolStripMenuItem.Click
        Dim fExc, fYcd As String
        fExc = "d:\EXC.txt"
        Dim arrExc As String()
        arrExc = Nothing
        Dim jg As Boolean
        ' Both lists are read whole. The return value is not checked here, so an unreadable file
        ' leaves its array Nothing.
        jg = ReadFileToArray(fExc, arrExc)
        Array.Sort(arrExc)

        fYcd = "d:\YCD.txt"
        Dim arrYcd As String()
        arrYcd = Nothing
        jg = ReadFileToArray(fYcd, arrYcd)

        Dim MyJG As Integer
        Dim temp As String
        For i = 0 To arrYcd.Length - 1
            temp = arrYcd(i)
            ' The key is the text before the first separator found. Separators are tried in the
            ' order ，？-—； and not by position, so "天高云淡，望断南飞雁" gives the key "天高云淡". A line with
            ' none of them is used whole.
            MyJG = InStr(temp, "，")
            If MyJG = 0 Then
                MyJG = InStr(temp, "？")
                If MyJG = 0 Then
                    MyJG = InStr(temp, "-")
                    If MyJG = 0 Then
                        MyJG = InStr(temp, "—")
                        If MyJG = 0 Then
                            MyJG = InStr(temp, "；")
                        End If
                    End If
                End If
            End If

            If MyJG > 0 Then
                temp = Mid$(temp, 1, MyJG - 1)
            End If
            MyJG = -1
            ' A line is marked by prefixing "N" when its key occurs inside any line of the other
            ' list. Me.Text shows the current index as progress.
            For k = 0 To arrExc.Length - 1
                MyJG = InStr(arrExc(k), temp)
                If MyJG > 0 Then
                    arrYcd(i) = "N" + arrYcd(i)
                    Exit For
                End If
            Next
            Me.Text = i

        Next

        Dim fnew As String
        fnew = "d:\YES.txt"

        ' Every line, marked or not, is written to YES.txt in list order, replacing the file.
        Dim SW As New System.IO.StreamWriter(fnew, False, System.Text.Encoding.Default)
        For i = 0 To arrYcd.Length - 1

            SW.WriteLine(arrYcd(i))
        Next
        SW.Close()
        arrExc = Nothing
        MsgBox("ok")


    End Sub

    Private Sub 从网页上自动取拼音ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 从网页上自动取拼音ToolStripMenuItem.Click
        Dim fExc As String
        fExc = "d:\YCD.txt"
        Dim arrExc As String()
        arrExc = Nothing
        Dim jg As Boolean
        jg = ReadFileToArray(fExc, arrExc)
        If Not jg Then Exit Sub
        Dim arrYcd(arrExc.Length - 1) As String

        Const CLSID_ShellWindows As String = _
      "9BA05972-F6A8-11CF-A442-00A0C90A8F39"

        Dim shellWins As ShellWindows = Activator.CreateInstance( _
         Type.GetTypeFromCLSID( _
         New Guid(CLSID_ShellWindows)))

        Dim loc As Integer
        Dim temp, temp1, temp2 As String
        ' pys and cys are position-matched strings of 24 characters each, so a tone-marked vowel
        ' found at 1-based position loc maps to cys.Chars(loc - 1). For example hǎo becomes hao,
        ' and lǜ becomes lv, because ü forms map to v.
        Dim pys As String = "āáǎàīíǐìēéěèūúǔùōóǒòǖǘǚǜ"
        Dim cys As String = "aaaaiiiieeeeuuuuoooovvvv"

        For j = 0 To arrExc.Length - 1
            temp = Trim(arrExc(j))
            temp1 = Nothing
            ' When the line has a space, only the text after the last space is taken as the
            ' pinyin; otherwise the whole line is taken.
            loc = InStrRev(temp, " ")
            If loc > 0 Then '带汉字和拼音
                temp1 = Mid$(temp, loc + 1)
            Else
                temp1 = temp
            End If
            ' temp is reset to Nothing and then built by concatenation, where VB treats Nothing as
            ' an empty string. An empty source line therefore yields Nothing, which is written as
            ' an empty line.
            temp = Nothing
            For i = 0 To temp1.Length - 1
                temp2 = temp1.Chars(i)
                loc = InStr(pys, temp2)
                If loc > 0 Then
                    temp += cys.Chars(loc - 1)
                Else
                    temp += temp1.Chars(i)
                End If
            Next
            arrYcd(j) = temp

            Me.Text = j
        Next

        Dim fnew As String
        fnew = "d:\YES.txt"

        Dim SW As New System.IO.StreamWriter(fnew, False, System.Text.Encoding.Default)
        For i = 0 To arrYcd.Length - 1

            SW.WriteLine(arrYcd(i))

        Next
        SW.Close()
        arrExc = Nothing
        MsgBox("ok")


    End Sub

    Private Sub ToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Dim str As String = Trim(RichTextBox1.Text)
        If str = Nothing Then Exit Sub
        ' Mode "1" of DcJmJmZf with YSMM is the same encoding CellClick applies before looking a
        ' word up in hzck, where mode 2 decodes stored words.
        str += "加密结果：" + DcJmJmZf(str, "1", YSMM)
        RichTextBox1.Text = str
    End Sub
    Private Sub DataGridView1_CellContentClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub DataGridView1_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit

    End Sub

    Private Sub DataGridView1_CellValueChanged(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged
        ' Only the first row decides the view. An empty first cell shows the web browser and
        ' disables the evaluation menu. A filled one hides the browser and re-enables that menu
        ' outside 娱乐 mode. The Try covers treePath still being Nothing.
        Dim str As String = DataGridView1.Rows(0).Cells(0).Value
        If str = Nothing Then
            WebBrowser1.Visible = True
            mnuPj.Enabled = False
        Else
            WebBrowser1.Visible = False
            Try
                If treePath(0) <> "娱乐" Then
                    mnuPj.Enabled = True
                End If
            Catch ex As Exception
            End Try

        End If
    End Sub

    Private Sub mnuTCBox_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles mnuTCBox.MouseUp
        If Not blnStart Then Exit Sub
        Dim str As String = sender.text
        If str = "原库" Then

        ElseIf str = "新库" Then

            ' WordInfor holds 11 columns per row, so Length / 11 is the row count; for example 770
            ' cells gives 70 rows.
            Dim n As Integer = CInt(WordInfor.Length / 11)
            If n <= 60 Then '库2: “不够60条不能保存到新库，转到原库！”
                RichTextBox1.Text = "词目数少无需到新库中搜索！"
                sender.text = "原库"

            Else
                ' Unless the game flag FormGame.ylYN is set, switching to 新库 first rebuilds the
                ' result table through mnuGxjg_Click.
                If Not FormGame.ylYN Then
                    mnuGxjg_Click(sender, e)
                    mnuTCBox.Text = "新库"
                Else
                    sender.text = "原库"
                End If

            End If

        End If
        ' In 词句考场 mode any choice other than the first entry is reset to index 0.
        If CxFs = "词句考场" Then
            If mnuTCBox.SelectedIndex > 0 Then
                mnuTCBox.SelectedIndex = 0
                RichTextBox1.Text = "暂不提供！"
            End If

        End If
    End Sub
    Private Sub mnuGxjg_Click(sender As Object, e As System.EventArgs) Handles mnuGxjg.Click
        ModSub.PlaySx2("tick", True)

        MeNet.Cursor = New Cursor(DhGb)
        MeNet.ProgressBar1.Value = 10
        Dim n As Integer
        Dim ChineseStr, EnglishStr, JpStr, DhCtStr, StrtimeS As String
        Dim wid, sx, cjds As Integer
        Dim YwStr, WxxYs, WnStr, ChxStr As String
        Dim tablename, pathandname, cstring, SqlStr As String
        Dim mycmd As OleDbDataAdapter
        Dim mydc As OleDbCommand
        If CxFs = "英语" Then
            '修正词库中记录
            Dim StrArray() As String = Nothing '
            Dim StrLeft As String
            StrLeft = DataGridView1.CurrentCell.Value
            SeekXsdc(StrLeft, StrArray)
            If StrArray IsNot Nothing Then
                Dim mUpper, i As Integer
                Dim BackStr As String = Nothing
                ' The similar-word list is joined into CyjlStr only when it has at least two
                ' entries. With a single entry BackStr stays Nothing, and CyjlStr is left
                ' unchanged.
                mUpper = UBound(StrArray)

                If mUpper >= 1 Then

                    For i = 0 To mUpper
                        BackStr += StrArray(i) + vbCrLf
                    Next
                End If


                ProgressBar1.Value = 100


                If BackStr <> Nothing Then
                    TextLockYN = True
                    CyjlStr = BackStr
                    TextLockYN = False
                End If

            Else
                RichTextBox1.Text = "没找到相似词！"
            End If
            ProgressBar1.Value = 0
            Me.Cursor = Cursors.Arrow
            MeNet.ProgressBar1.Visible = False
            Exit Sub
        End If



        Dim cxd As String

        Dim ckset As New DataSet
        mydc = Nothing
        cxd = DirPath & "data\hzck.db"
        Dim JmTemp As String
        If File.Exists(cxd) Then
            Dim JeCg As Boolean
            ' hzck.db is stored encrypted. Mode "out" writes a decrypted copy to hzckme.db, which
            ' is then renamed to hzck.mdb so Jet can open it. Any stale hzck.mdb is deleted before
            ' the rename.
            JeCg = JmjmFile(cxd, YSMM, "out") '解密打开
            JmTemp = DirPath & "data\hzckme.db"
            MeNet.ProgressBar1.Value = 20
            If Not JeCg Then
                MeNet.RichTextBox1.Text = "更新结果库失败！"
                If File.Exists(JmTemp) Then
                    File.Delete(JmTemp)
                End If
                Exit Sub
            End If
            '更名操作
            Dim myname1 As String
            myname1 = DirPath & "data\hzck.mdb"
            Try
                If File.Exists(myname1) Then
                    File.Delete(myname1)
                End If
                If File.Exists(JmTemp) Then
                    Rename(JmTemp, myname1)
                End If
            Catch ex As Exception
                MeNet.RichTextBox1.Text = "词库文件损坏！"
                ' On a failed rename both the decrypted temporary file and any partial hzck.mdb
                ' are removed.
                Try
                    If File.Exists(JmTemp) Then
                        File.Delete(JmTemp)
                    End If
                    If File.Exists(myname1) Then
                        File.Delete(myname1)
                    End If
                Catch ax As Exception

                End Try

                Exit Sub
            End Try
        Else
            MeNet.RichTextBox1.Text = "词库文件损坏！"
            Exit Sub
        End If
        MeNet.ProgressBar1.Value = 20
        tablename = "cxjg"

        pathandname = DirPath & "data\hzck.mdb"

        cstring = "Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password = "
        cstring += "YOUR_DB_PASSWORD" + ";Data Source = " + pathandname

        Dim myconn As New OleDbConnection(cstring)

        ' Every row of cxjg is deleted before refilling. A failed delete is ignored, and the
        ' inserts below still run.
        SqlStr = "delete from " + tablename + " "
        Try
            myconn.Open()
            mycmd = New OleDbDataAdapter(SqlStr, myconn)
            mydc = New OleDbCommand(SqlStr, myconn)
            mydc.ExecuteNonQuery()
            myconn.Close()
        Catch ex As Exception

            myconn.Close()
        End Try
        MeNet.ProgressBar1.Value = 30

        n = CInt(WordInfor.Length / 11)
        myconn.Open()
        Dim sjckYn As Boolean = True
        For sx = 0 To n - 1
            wid = WordInfor(sx, 0)
            YwStr = WordInfor(sx, 1)
            WxxYs = WordInfor(sx, 2)
            JpStr = WordInfor(sx, 3)
            EnglishStr = WordInfor(sx, 4)
            WnStr = WordInfor(sx, 5)
            ChxStr = WordInfor(sx, 6)
            ChineseStr = WordInfor(sx, 7)
            DhCtStr = WordInfor(sx, 8)
            ' An empty column 9 is stored as 3.
            If WordInfor(sx, 9) = "" Then
                cjds = 3
            Else
                cjds = WordInfor(sx, 9) '影响程序地方（按钮4...7）（ 2 + 2 ..）新顺序恢复？
            End If

            StrtimeS = WordInfor(sx, 10)

            '修改之处 9-13，19-23的19-20行,24增加20-21行，对应表中的数据（给浮动窗体地屏幕设置的
            SqlStr = "insert into " + tablename + "  "
            ' Jet binds the eleven ? placeholders by position, so the values below must follow the
            ' table's column order; the "?" names passed to AddWithValue play no part.
            SqlStr += "values (?,?,?,?,?,?,?,?,?,?,?)"

            Try

                mydc = New OleDbCommand(SqlStr, myconn)
                For Each FieldValue As String In New String() {CStr(wid), YwStr, WxxYs, JpStr, EnglishStr, WnStr, ChxStr, ChineseStr, DhCtStr, CStr(cjds), StrtimeS}
                    ' If(FieldValue, "") turns a Nothing field into an empty string, so each
                    ' placeholder receives a value.
                    mydc.Parameters.AddWithValue("?", If(FieldValue, ""))
                Next
                mydc.ExecuteNonQuery()


            Catch ex As Exception

                myconn.Close()
                ' The first failed insert stops the loop, and sjckYn keeps the encrypted database
                ' from being replaced.
                sjckYn = False
                MeNet.RichTextBox1.Text = "更新失败！"
                Exit For

            End Try

        Next
        myconn.Close()
        MeNet.ProgressBar1.Value = 60
        If sjckYn Then
            If File.Exists(pathandname) Then
                Try
                    Dim mydstr As String = DirPath & "data\hzckmi.mdb"
                    If File.Exists(mydstr) Then
                        File.Delete(mydstr)
                    End If

                    Dim jg As Boolean

                    ' Mode "in" writes the encrypted form of hzck.mdb to hzckmi.mdb; a stale
                    ' hzckmi.mdb was deleted just before.
                    jg = JmjmFile(pathandname, YSMM, "in") '加密原库

                    If jg Then
                        JmTemp = DirPath & "data\hzck-bak.db"
                        Dim myold As String = DirPath & "data\hzck.db"
                        ' The backup is made only when none exists, so hzck-bak.db keeps the
                        ' oldest database rather than the previous one. The new encrypted file
                        ' then takes the name hzck.db.
                        If Not File.Exists(JmTemp) Then
                            Rename(myold, JmTemp) '保留原库
                        End If
                        File.Delete(myold)
                        pathandname = DirPath & "data\hzckmi.mdb"
                        Rename(pathandname, myold)
                        File.Delete(pathandname)

                        RichTextBox1.Text = "更新成功！"
                    Else
                        RichTextBox1.Text = "更新失败！"
                    End If


                Catch ex As Exception

                End Try
            End If
        Else
            RichTextBox1.Text = "更新失败！"
        End If
        ' Every run that gets this far removes the decrypted hzck.mdb, whether the update
        ' succeeded or not.
        pathandname = DirPath & "data\hzck.mdb"
        If File.Exists(pathandname) Then
            File.Delete(pathandname)
        End If
        MeNet.ProgressBar1.Value = 100

        Me.Cursor = Cursors.Arrow
        Try
            ckset.Dispose()
            ckset.Dispose()
            mydc.Dispose()
            myconn.Dispose()
        Catch ex As Exception

        End Try

        ' Also deletes hzck.gif from the user's internet cache folder, if present.
        ChineseStr = System.Environment.GetFolderPath(Environment.SpecialFolder.InternetCache) + "\"
        pathandname = ChineseStr + "hzck.gif"
        If File.Exists(pathandname) Then
            File.Delete(pathandname)
        End If

        MeNet.ProgressBar1.Value = 0
        MeNet.ProgressBar1.Visible = False
    End Sub
    
    '回车键开始搜索，回车不进入输入框
    Private Sub RichTextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles RichTextBox1.KeyDown
        If e.KeyCode = Keys.Enter Then e.SuppressKeyPress = True
    End Sub

    ''' <summary>
    ''' While this is not Nothing, the tree shows the pinyin letter table, and AfterSelect handles
    ''' it before anything else.
    ''' </summary>
    Private gjdSz() As TreeNode   '进入音码字母表前的根结点

    '树状视图：定查询方式，添加子结点，在结点上查询或提示输入
    Private Sub TreeView1_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TreeView1.AfterSelect
        Dim tn As TreeNode = e.Node
        If e.Action = TreeViewAction.Unknown AndAlso Windows.Forms.Control.MouseButtons <> Windows.Forms.MouseButtons.None Then Exit Sub  '得到焦点时自选的首结点，单击的结点随后选中
        If gjdSz IsNot Nothing Then  '音码字母表
            ' 返回 restores the saved root nodes. Any other letter node runs a search with that
            ' letter.
            If tn.Text = "返回" Then
                TreeView1.Nodes.Clear()
                TreeView1.Nodes.AddRange(gjdSz)
                gjdSz = Nothing
            Else
                GetHyck("", tn.Text)
            End If
            Exit Sub
        End If
        ' ylJs is computed from the previous path before treePath is overwritten, so Ylhy runs
        ' whenever the user leaves, or selects again within, 娱乐.
        Dim ylJs As Boolean = treePath IsNot Nothing AndAlso treePath(0) = "娱乐"  '离开或重选游戏
        ' FullPath joins node texts with "\", so 词性\名词\人物 splits into three segments and CxFs
        ' becomes 词性.
        treePath = tn.FullPath.Split("\"c)
        CxFs = treePath(0)
        If ylJs Then Ylhy()
        Dim zjd As String = Nothing  '子结点
        ' Only the paths listed here get child nodes, built from a comma-separated list; any other
        ' node adds none.
        Select Case tn.FullPath
            Case "记录号" : zjd = "第一页,上一页,下一页,最后一页,指定页"
            Case "词目" : zjd = "任意个字,第一个字,第二个字,第三个字,第四个字,最后一字,包含某字,第一二字,第一三字,第一四字,第二三字,第二四字,第三四字"
            Case "字数" : zjd = "1字,2字,3字,4字,5字,6字,7字,8字,9字,10字,11字以上"
            Case "句子" : zjd = "4字,5字,6字,7字,8字,9字,10字,11字,12字,13字,14字,15字,16字,17字以上"
            Case "叠字" : zjd = "AA,ABB,AAB,ABA,ABC,AABC,ABAC,ABCA,ABBC,ABCB,ABCC,AABB"
            Case "词性" : zjd = "名词,动词,形容,其它,句子"
            Case "词性\名词" : zjd = "人物,动物,植物,器物,景物,时间,空间,人性,人生,人文,情感,事物,社会"
            Case "词性\动词" : zjd = "动作,行为,存在,变化,心理,意愿,趋向,判断,使令"
            Case "词性\形容" : zjd = "形状,性质,状态,量值"
            Case "词性\其它" : zjd = "数词,量词,代词,叹词,连词"
            Case "词性\句子" : zjd = "风光,意志,事业,哲理,情感,战争,时光,生活,爱心,励志"
            Case "结构" : zjd = "主谓,并列,偏正,动宾,补充,其它"
            Case "趣味" : zjd = "动物类,植物类,数字类,人体类"
            Case "趣味\动物类" : zjd = "走兽类,飞禽类,昆虫类,爬游类"
            Case "趣味\植物类" : zjd = "树木,花草,根叶果"
            Case "趣味\数字类" : zjd = "零无半少空倍多,一单只孤独,二两三四五,六七八九十,百千万亿多"
            Case "趣味\人体类" : zjd = "头部,四肢,躯体"
            Case "英语" : zjd = "词缀,词汇,句子,收藏本"
            Case "英语\词缀" : zjd = "前缀,后缀,词根"
            Case "英语\词汇" : zjd = "词意,级别"
            Case "英语\词汇\级别" : zjd = "小学英语,初中英语,高中英语,高考英语,新概念英语,自考英语,大学英语四级,大学英语六级,GRE英语,MBA英语,托福英语,雅思英语,研究生考试英语,职称英语,大学英语词组,全部"
            Case "英语\词汇\级别\小学英语" : zjd = "小学一年级,小学二年级,小学三年级,小学四年级,小学五年级,小学六年级"
            Case "英语\词汇\级别\新概念英语" : zjd = "新概念英语第一册,新概念英语第二册,新概念英语第三册,新概念英语第四册"
            Case "英语\词汇\级别\职称英语" : zjd = "职称英语A类,职称英语B类,职称英语C类"
            Case "英语\句子" : zjd = "英语短句"
            Case "词展" : zjd = "词展,音乐词展,全屏词展,对联词展"
            Case "娱乐" : zjd = "成语接龙,词句竞猜,五词魔方,词句魔方,试题"
            Case "娱乐\成语接龙" : zjd = "接龙列表,环形接龙,接龙游戏"
        End Select
        If zjd IsNot Nothing Then
            fill_treeleaf(zjd.Split(","c), 1)
            tn.Expand()
            tn.EnsureVisible()  '上级结点已在选中前收起
        End If
        Select Case CxFs
            Case "结果库总"
                GetSeekData(DirPath & "data\hzck.mdb", "cxjg", "select * from cxjg")
            Case "记录号"
                ' The node level picks the search. For example, 词性\名词\人物 (level 2) calls
                ' GetHyck("名词", "人物"), while level 1 in 字数 passes the root text as the group.
                If tn.Level = 0 Then SrTs("可在此输入记录号搜索！") Else GetHyck(tn.Parent.Text, tn.Text)
            Case "字数", "句子", "叠字", "结构", "词性"
                If tn.Level > 0 Then GetHyck(tn.Parent.Text, tn.Text)
            Case "趣味"
                If tn.Level = 2 Then GetHyck(tn.Parent.Text, tn.Text)
            Case "词目"
                If tn.Level > 0 Then SrTs("请输入要查的字！")
            Case "词义"
                SrTs("请输入要查的词义！")
            Case "音码"
                ' The current root nodes are copied into gjdSz before the letter table loads, so
                ' 返回 can bring them back.
                ReDim gjdSz(TreeView1.Nodes.Count - 1)
                TreeView1.Nodes.CopyTo(gjdSz, 0)
                LoadPyList()
                TreeView1.Nodes.Add("返回")
            Case "收藏本"
                ScbLoad(DirPath & "data\scb.txt")
            Case "英语"
                If tn.FullPath = "英语\收藏本" Then
                    ScbLoad(DirPath & "data\scbEng.txt")
                ElseIf tn.Level > 1 AndAlso tn.Nodes.Count = 0 Then
                    SrTs("请输入要查的英语！")
                End If
            Case "分类"
                GetHyck("", tn.Text)
            Case "音韵", "相对"
                RichTextBox1.Text = "还在建设中，敬请期待！"
            Case "词展"
                If tn.Level = 1 Then Czkq(tn.Text)
            Case "娱乐"
                If tn.Level > 0 Then Ylkq(tn)
        End Select
    End Sub

    '提示输入，搜索可用
    Friend Sub SrTs(ByVal ts As String)
        RichTextBox1.Text = ts
        ' The prompt also enables the search command and moves focus to the input box.
        mnuSeek.Enabled = True
        RichTextBox1.Focus()
    End Sub

    '收藏本文件读入表格
    Private Sub ScbLoad(ByVal scbPath As String)
        Dim scb() As String = Nothing
        If Not ReadFileToArray(scbPath, scb) Then
            RichTextBox1.Text = "文件受损！"
            Exit Sub
        End If
        Dim cmlb As New List(Of String)
        For Each s As String In scb
            ' Lines are trimmed, and blank lines are dropped.
            If Trim(s) <> "" Then cmlb.Add(Trim(s))
        Next
        If cmlb.Count = 0 Then
            RichTextBox1.Text = "收藏本中还没有词句！"
            Exit Sub
        End If
        ' WordInfor gets a single column here. CellClick relies on that to tell favourites rows
        ' apart, and then looks their details up in the database.
        ReDim WordInfor(cmlb.Count - 1, 0)
        For i As Integer = 0 To cmlb.Count - 1
            WordInfor(i, 0) = cmlb(i)
        Next
        RichTextBox1.Text = "查到记录数：" & cmlb.Count
        ' The grid is drawn with at least 30 rows: 12 entries give upper bound 29 (30 rows), and
        ' 45 entries give 44.
        DrawSpaceGrid(Math.Max(cmlb.Count, 30) - 1, False)
        WriteChToGrid(0, cmlb.Count, "scb")
    End Sub

    '表格：单击词句，取出词目信息，文本模式下显示解释
    Private Sub DataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        Dim hh As Integer = e.RowIndex
        ' Clicks on the header, on empty cells, beyond the loaded rows, or in 娱乐 mode are ignored.
        If hh < 0 OrElse WordInfor Is Nothing OrElse DataGridView1.Rows(hh).Cells(0).Value Is Nothing Then Exit Sub
        If hh > UBound(WordInfor) OrElse treePath Is Nothing OrElse treePath(0) = "娱乐" Then Exit Sub
        Dim zd(10) As String  '当前词的各列
        ' lk is the last column index present in WordInfor: 10 for full query results, 0 for
        ' favourites.
        Dim lk As Integer = UBound(WordInfor, 2)
        For i As Integer = 0 To lk
            zd(i) = WordInfor(hh, i)
        Next
        If lk = 0 Then  '收藏本：到词库中查
            Dim cm As String = zd(0)
            If CxFs = "英语" Then
                ' English favourites are matched on five columns (lk = 4). Chinese words are
                ' stored encoded, so the lookup key is encoded with mode 1, and a match returns
                ' every column (lk = 10). With no match lk stays 0.
                If DataSeek(DirPath & "data\zhck.mdb", "zhck", "select CM,YB,CY,FJ,FJY from zhck where (CM = ?)", cm) Then lk = 4
            ElseIf DataSeek(DirPath & "data\hzck.mdb", "hzck", "select * from hzck where (CM = ?)", DcJmJmZf(cm, 1, YSMM)) Then
                lk = 10
            End If
            For i As Integer = 0 To lk
                ' After a match the row's columns are copied from MdbRow; with no match only the
                ' word itself is kept.
                zd(i) = If(lk = 0, cm, MdbRow(i).ToString)
            Next
        End If
        Dim strJs As String   '解释
        TextLockYN = True
        If CxFs = "英语" Then
            Word.ID = 0
            Word.cm = zd(0)
            Word.py = If(lk = 4, zd(1), "")
            ' Only an lk = 4 row carries a phonetic in column 1 and an encoded meaning in column
            ' 2. For other English rows, column 1 is taken as the meaning.
            Word.cy = If(lk = 4, DcJmJmZf(zd(2), 2, YSMM), zd(1))
            Word.zj = ""
            FormTitle = If(zd(3) <> "", zd(3) & "：" & zd(4), "")
            strJs = Word.cm & "  " & Word.py & vbCrLf & Word.cy & If(FormTitle <> "", vbCrLf & "【单词分解】" & FormTitle, "")
        ElseIf lk = 10 Then
            Word.ID = Val(zd(0))
            Word.py = zd(1)
            Word.cm = DcJmJmZf(zd(2), 2, YSMM)
            Word.cy = zd(3)
            Word.zj = zd(10)
            strJs = Word.cm & vbCrLf & "【拼音】" & Word.py & vbCrLf & "【释义】" & Word.cy & If(Word.zj <> "", vbCrLf & "【例句】" & Word.zj, "")
        Else
            TextLockYN = False
            RichTextBox1.Text = "库中可能无此数据！"
            Exit Sub
        End If
        Word.size = GetWordSize(Word.cm, New Font("宋体", 12))
        TextLockYN = False
        If pjMs Then MePj.GetPjxx()
        ' English image names drop "+", "(" and ")", so "look (at)" becomes "look at.tif"; Chinese
        ' images are named by record ID. The delete command is enabled only when that image
        ' exists.
        Dim pzwj As String = DirPath & "image\" & If(CxFs = "英语", Word.cm.Replace("+", "").Replace("(", "").Replace(")", ""), Word.ID) & ".tif"
        mnuWljs.Enabled = True
        mnuCydg.Enabled = True
        mnuDele.Enabled = File.Exists(pzwj)
        mnuFj.Enabled = (CxFs = "英语")
        ' Antonym and synonym lookups need multimedia mode and either English or at least ten
        ' loaded columns.
        mnuFyc.Enabled = (DmtmsYN = "DMT" AndAlso (CxFs = "英语" OrElse UBound(WordInfor, 2) >= 9))  '反义、近义要 ZF、JB 列
        mnuJyc.Enabled = mnuFyc.Enabled
        mnuCqbj.Enabled = (DmtmsYN = "DMT")
        ' Outside multimedia mode the explanation is shown as text, and nothing further runs.
        If DmtmsYN <> "DMT" Then
            RichTextBox1.Text = strJs
            Exit Sub
        End If
        For Each xm As ToolStripItem In MeGame.ContextMenuStrip1.Items
            ' Every item of the game window's context menu is enabled except the two named here.
            xm.Enabled = (xm IsNot MeGame.rnuGbYp AndAlso xm IsNot MeGame.rnuCjjlzm)
        Next
        FormGame.srcBitmap = Nothing  '新词不留旧乐谱
        ' When ReadPzwj returns True the handler stops. Otherwise automatic splitting, music and
        ' search run in that order, each only if its flag is set.
        If ReadPzwj() Then Exit Sub
        If AutoPartYN Then
            If CxFs = "英语" Then GetYwPart() Else GetZwPart()
        End If
        If AutoMusicYN Then PlayCjyy(getMusicFile())
        If AutoSeekYN Then mnuSgSt.PerformClick()
    End Sub
End Class
