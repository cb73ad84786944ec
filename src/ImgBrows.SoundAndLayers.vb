' Handles the menu and button events of the image browser form for the current item's sound, its
' foreground and background layers and its text fields. Sound menus clear the player or load a
' remote list file through NetFileReadToArray and pass its lines to GetMusicWebPage. Layer menus
' drop the foreground or move it into the background slots, setting the lock flags around the
' change. mnuJs_Click and mnuYhxx_Click open a shared editor (TextBox1 with ButtonQx and ButtonWc)
' and disable MenuStrip1. ButtonWc_Click writes the edit back into Word and ButtonQx_Click
' discards it, and both re-enable the menu.
Imports System.IO

Partial Public Class ImgBrows
    Inherits System.Windows.Forms.Form

#Region "菜单事件"

    Private Sub mnuUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuUp.Click '上传
        ' Upload runs only when RegYN is set; otherwise the user gets a beep and a notice.
        If RegYN Then
            ' The saved configuration is looked for as DirPath & "image\" & Word.ID & ".tif", so
            ' with ID 42 the file is DirPath & "image\42.tif"; if it is absent, the user is told
            ' to save first.
            Dim str1 As String = DirPath & "image\" & Word.ID.ToString & ".tif"

            If IO.File.Exists(str1) Then
                ' ShowDialog is modal, so this handler does not return until the upload form is
                ' closed.
                Dim currentForm As New FormMain
                currentForm.Text = "当前媒体配置上传"
                currentForm.ShowDialog()
            Else
                MsgBox("配置文件还未生成，请先保存！")
            End If
        Else
            Beep()
            MsgBox("因故不能上传!", MsgBoxStyle.Information, "提示")
            Exit Sub
        End If
    End Sub

    Private Sub mnuSyl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSyl.Click
        ' The sound is dropped by clearing the player's URL, and the success message is shown
        ' unconditionally.
        MyPlayer.URL = Nothing
        MeNet.RichTextBox1.Text = "删除成功！"

    End Sub

    Private Sub mnuSqj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSqj.Click
        If Not ForeImg Is Nothing Then
            ForeImgBdPath = Nothing
            ForeImg = Nothing
            ' ForeLockYN is set and left True after the foreground is cleared; mnuQjzbj_Click
            ' leaves the same state.
            ForeLockYN = True
            MeNet.RichTextBox1.Text = "删除成功！"
        Else
            MeNet.RichTextBox1.Text = "当前无前景！"
        End If
    End Sub

    Private Sub mnuQjzbj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuQjzbj.Click '切换背景与前景
        ' Without a foreground there is nothing to move, so the background is left untouched.
        If ForeImg Is Nothing Then Exit Sub
        ' Both locks are raised before the layer fields are reassigned, and only BackLockYN is
        ' lowered afterwards. The foreground image, its ForeDhzs value and its path replace the
        ' background ones, so the previous background is overwritten rather than kept.
        BackLockYN = True
        ForeLockYN = True
        BackImg = ForeImg
        BackDhzs = ForeDhzs
        ForeImg = Nothing

        BackImgBdPath = ForeImgBdPath
        ForeImgBdPath = Nothing
        BackLockYN = False
    End Sub

    ''' <summary>
    ''' Each of the nine sound-category handlers differs only in the list file it requests; on
    ''' success the array filled by NetFileReadToArray goes to GetMusicWebPage.
    ''' </summary>
    Private Sub mnuSy_yx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSy_yx.Click
        Dim blnSuccess As Boolean
        Dim strUrl, strArbdPath() As String

        strUrl = "http://www.musicdata.example/AutoMv/data/声效.txt"
        blnSuccess = NetFileReadToArray(strUrl, strArbdPath)

        ' In this single-line If, both statements after Else (the beep and the status text) run
        ' only when the read fails.
        If blnSuccess Then GetMusicWebPage(strArbdPath) Else Beep() : Sub_Main.MeNet.RichTextBox1.Text = "读远程资源失败！"

    End Sub

    Private Sub mnuSy_yq_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSy_yq.Click
        Dim blnSuccess As Boolean
        Dim strUrl, strArbdPath() As String

        strUrl = "http://www.musicdata.example/AutoMv/data/器乐.txt"
        blnSuccess = NetFileReadToArray(strUrl, strArbdPath)

        If blnSuccess Then GetMusicWebPage(strArbdPath) Else Beep() : Sub_Main.MeNet.RichTextBox1.Text = "读远程资源失败！"

    End Sub

    Private Sub mnuSy_zwjd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSy_zwjd.Click
        Dim blnSuccess As Boolean
        Dim strUrl, strArbdPath() As String

        strUrl = "http://www.musicdata.example/AutoMv/data/中文歌.txt"
        blnSuccess = NetFileReadToArray(strUrl, strArbdPath)

        If blnSuccess Then GetMusicWebPage(strArbdPath) Else Beep() : Sub_Main.MeNet.RichTextBox1.Text = "读远程资源失败！"

    End Sub

    Private Sub mnuSy_wwgq_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSy_wwgq.Click
        Dim blnSuccess As Boolean
        Dim strUrl, strArbdPath() As String

        strUrl = "http://www.musicdata.example/AutoMv/data/外国歌.txt"
        blnSuccess = NetFileReadToArray(strUrl, strArbdPath)

        If blnSuccess Then GetMusicWebPage(strArbdPath) Else Beep() : Sub_Main.MeNet.RichTextBox1.Text = "读远程资源失败！"

    End Sub

    Private Sub mnuSy_eg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSy_eg.Click
        Dim blnSuccess As Boolean
        Dim strUrl, strArbdPath() As String

        strUrl = "http://www.musicdata.example/AutoMv/data/儿歌.txt"
        blnSuccess = NetFileReadToArray(strUrl, strArbdPath)

        If blnSuccess Then GetMusicWebPage(strArbdPath) Else Beep() : Sub_Main.MeNet.RichTextBox1.Text = "读远程资源失败！"


    End Sub

    Private Sub mnuSy_bg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSy_bg.Click '悲歌
        Dim blnSuccess As Boolean
        Dim strUrl, strArbdPath() As String

        strUrl = "http://www.musicdata.example/AutoMv/data/悲歌.txt"
        blnSuccess = NetFileReadToArray(strUrl, strArbdPath)

        If blnSuccess Then GetMusicWebPage(strArbdPath) Else Beep() : Sub_Main.MeNet.RichTextBox1.Text = "读远程资源失败！"


    End Sub

    Private Sub mnuSy_hg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSy_hg.Click '红歌
        Dim blnSuccess As Boolean
        Dim strUrl, strArbdPath() As String

        strUrl = "http://www.musicdata.example/AutoMv/data/红歌.txt"
        blnSuccess = NetFileReadToArray(strUrl, strArbdPath)

        If blnSuccess Then GetMusicWebPage(strArbdPath) Else Beep() : Sub_Main.MeNet.RichTextBox1.Text = "读远程资源失败！"

    End Sub

    Private Sub mnuSy_lz_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSy_lz.Click
        Dim blnSuccess As Boolean
        Dim strUrl, strArbdPath() As String

        strUrl = "http://www.musicdata.example/AutoMv/data/励志.txt"
        blnSuccess = NetFileReadToArray(strUrl, strArbdPath)

        If blnSuccess Then GetMusicWebPage(strArbdPath) Else Beep() : Sub_Main.MeNet.RichTextBox1.Text = "读远程资源失败！"


    End Sub

    Private Sub mnuSy_sh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSy_sh.Click '生活
        Dim blnSuccess As Boolean
        Dim strUrl, strArbdPath() As String

        strUrl = "http://www.musicdata.example/AutoMv/data/生活.txt"
        blnSuccess = NetFileReadToArray(strUrl, strArbdPath)

        If blnSuccess Then GetMusicWebPage(strArbdPath) Else Beep() : Sub_Main.MeNet.RichTextBox1.Text = "读远程资源失败！"


    End Sub

    Private Sub mnuJs_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuJs.CheckedChanged
        ' Checking either editor item unchecks the other, so at most one is checked. Unchecking
        ' does not cascade, because only the checked case acts. ButtonWc_Click relies on this
        ' state to decide what to save.
        If sender.checked Then mnuYhxx.Checked = False
    End Sub

    ''' <summary>
    ''' In English mode the editor is filled with seven labelled 【…】 sections, and ButtonWc_Click
    ''' reads them back by position. The labels and their order here must stay in step with that
    ''' parser; other modes edit Word.cy alone.
    ''' </summary>
    Private Sub mnuJs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuJs.Click
        TextBox1.Visible = True
        If CxFs = "英语" Then
            ' The part of Word.py before "|" is shown as phonetics and the part after (next
            ' statement) as part meanings, so "ab|cd" shows "ab" and "cd"; without "|" the latter is empty.
            TextBox1.Text = "【词目】:" & Word.cm & vbCrLf & "【音标】:" & Split(Word.py, "|")(0) & vbCrLf _
                             & "【单词分解说明】:" & Sub_Main.FormTitle & vbCrLf
            TextBox1.Text &= "【单词分解部分词意】:" & If(InStr(Word.py, "|") > 0, Mid(Word.py, InStr(Word.py, "|") + 1), "") & vbCrLf
            TextBox1.Text &= "【词意】:" & Word.cy & vbCrLf
            TextBox1.Text &= "【例句】:" & Word.zj & vbCrLf
            ' The related-word list is the last section, read as key(7), and gets no trailing line
            ' break.
            TextBox1.Text &= "【同根词列表】:" & CyjlStr

        Else
            TextBox1.Text = Word.cy
        End If
        ButtonQx.Visible = True
        ButtonQx.BringToFront()
        ButtonWc.Visible = True
        ButtonWc.BringToFront()
        ' The menu stays disabled until ButtonWc or ButtonQx closes the editor, so the editing
        ' mode cannot change mid-edit.
        MenuStrip1.Enabled = False
    End Sub

    Private Sub mnuYhxx_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuYhxx.CheckedChanged
        If sender.checked Then mnuJs.Checked = False
    End Sub

    Private Sub mnuYhxx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuYhxx.Click

        TextBox1.Visible = True
        TextBox1.Text = Word.userName
        ButtonQx.Visible = True
        ButtonQx.BringToFront()
        ButtonWc.Visible = True
        ButtonWc.BringToFront()
        MenuStrip1.Enabled = False
    End Sub

    Private Sub ButtonQx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonQx.Click
        TextBox1.Visible = False
        ButtonWc.Visible = False
        ButtonQx.Visible = False
        ' Cancelling clears both checks and leaves Word unchanged.
        mnuJs.Checked = False : mnuYhxx.Checked = False
        MenuStrip1.Enabled = True
    End Sub

    Private Sub ButtonWc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonWc.Click
        Dim str1 As String
        Dim ft As Drawing.Font

        str1 = Trim(TextBox1.Text)

        ' Text that is empty after trimming is rejected, and the editor stays open for another
        ' try.
        If Len(str1) < 1 Then
            Beep()
            MsgBox("文本框中没有内容！", MsgBoxStyle.Information, "提示")
            Exit Sub
        End If

        ' The font is used only to measure Word.cm in the non-English branch and is disposed at
        ' the end.
        ft = New Font("宋体", 12)

        ' TextLockYN stays True while Word's fields are rewritten and is reset to False once the
        ' editor closes.
        TextLockYN = True '文字未写入Word中

        If mnuJs.Checked Then
            If CxFs = "英语" Then
                Dim key() As String
                Dim str3 As String
                ' With CR removed, splitting on 【 gives an empty key(0), then key(1) to key(7) in
                ' the order mnuJs_Click wrote them. Each section keeps the text after "】:" (Mid
                ' from the InStr position + 2), and its LF is dropped. For example, "词目】:apple"
                ' followed by LF becomes "apple".
                key = str1.Replace(vbCr, "").Split("【"c)
                str3 = key(1)
                str3 = Mid(str3, InStr(str3, "】:") + 2)
                Word.cm = str3.Replace(vbLf, "")
                str3 = key(2)
                str3 = Mid(str3, InStr(str3, "】:") + 2)
                str3 = str3.Replace(vbLf, "")
                Word.py = str3
                str3 = key(3)
                str3 = Mid(str3, InStr(str3, "】:") + 2)
                str3 = str3.Replace(vbLf, "")
                FormTitle = str3
                str3 = key(4)
                str3 = Mid(str3, InStr(str3, "】:") + 2)
                str3 = str3.Replace(vbLf, "")
                ' Phonetics and part meanings are rejoined with "|" into the form mnuJs_Click
                ' splits. Empty part meanings give "ab|".
                Word.py &= "|" & str3

                str3 = key(5)
                str3 = Mid(str3, InStr(str3, "】:") + 2)
                str3 = str3.Replace(vbLf, "")
                Word.cy = str3
                str3 = key(6)
                str3 = Mid(str3, InStr(str3, "】:") + 2)
                str3 = str3.Replace(vbLf, "")
                ' The example sentence is replaced only by text longer than 5 characters. The
                ' related words (next section) need more than 8, so shorter edits keep the old
                ' values.
                If str3.Length > 5 Then Word.zj = str3
                str3 = key(7)
                str3 = Mid(str3, InStr(str3, "】:") + 2)
                str3 = str3.Replace(vbLf, "")
                If str3.Length > 8 Then CyjlStr = str3

            Else
                ' Outside English mode the whole trimmed text becomes Word.cy, and Word.size is
                ' recomputed from Word.cm with the 12-point font.
                Word.cy = str1
                Word.size = ModFunction.GetWordSize(Word.cm, ft)

            End If
            mnuJs.Checked = False
        ElseIf mnuYhxx.Checked Then
            Word.userName = str1
            mnuYhxx.Checked = False
        End If
        TextBox1.Visible = False
        ButtonWc.Visible = False
        ButtonQx.Visible = False
        MeNet.RichTextBox1.Text = "信息已更改！"
        TextLockYN = False
        ft.Dispose()
        MenuStrip1.Enabled = True
    End Sub

    Private Sub mnuBjQj_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBjQj.TextChanged
        ' Nothing is rebuilt until FormNet.blnStart is set.
        If Not FormNet.blnStart Then Exit Sub

        ' The background and foreground lists differ; mnuComb is refilled with whichever matches
        ' the caption of mnuBjQj.
        Dim bjqjlb() As String = {"原地不动", "自左向右", "自右向左", "自上向下", "自下向上", "圆形展开", "方形展开", "左右展开", "上下展开", "上下翻转", "左右对接", "站立", "开门", "淡入"}
        Dim qjqjlb() As String = {"原地不动", "自左向右", "自右向左", "自上向下", "自下向上", "缓入", "缓降"}

        If mnuBjQj.Text = "背景" Then
            mnuComb.Items.Clear()
            mnuComb.Items.AddRange(bjqjlb)
            If BackMoveWay <> BackMoveWayLb.原地不动 Then
                ' ToString gives the enum member's name, which is placed directly into the combo's
                ' text.
                mnuComb.Text = BackMoveWay.ToString
            Else : mnuComb.Text = "原地不动"
            End If
        ElseIf mnuBjQj.Text = "前景" Then
            mnuComb.Items.Clear()
            mnuComb.Items.AddRange(qjqjlb)
            ' The foreground motion is compared against a member of the background motion enum.
            If ForeMoveWay <> BackMoveWayLb.原地不动 Then
                mnuComb.Text = ForeMoveWay.ToString
            Else : mnuComb.Text = "原地不动"
            End If
        End If

    End Sub
#End Region

#Region "事件过程和私子程序"

    Private Sub WebBrowser1_ProgressChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserProgressChangedEventArgs) Handles WebBrowser1.ProgressChanged
        Try
            ' And does not short-circuit, but MaximumProgress > 0 still rules out a zero divisor.
            ' With current 50, maximum 200 and a bar maximum of 100, the value set is 25.
            If e.CurrentProgress >= 0 And e.MaximumProgress > 0 Then
                MeNet.ProgressBar1.Value = e.CurrentProgress / e.MaximumProgress * MeNet.ProgressBar1.Maximum
                If Not MeNet.ProgressBar1.Visible Then MeNet.ProgressBar1.Visible = True
            Else
                ' A negative or unknown progress resets the bar and hides it.
                MeNet.ProgressBar1.Value = 0
                MeNet.ProgressBar1.Visible = False
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub mnuDtJt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDtJt.Click


    End Sub
#End Region

End Class
