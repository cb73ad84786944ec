' Switches the Windows Media Player control between play and pause from one menu item, and sets
' its volume from a selector, also changing the DmtmsYN and ZjLockYN flags in 成语接龙 mode.
Imports telvivik.Sub_Main

Partial Public Class FormNet
    Inherits System.Windows.Forms.Form

    Private Sub mnuPlay_Click(sender As System.Object, e As System.EventArgs) Handles mnuPlay.Click
        If MyPlayer.playState = WMPLib.WMPPlayState.wmppsPlaying Then '正在播放
            MyPlayer.controls.pause()  '暂停
            mnuPlay.Image = My.Resources.play  '按钮为播放
            mnuStop.Enabled = True '停止按钮可用
            ' In 成语接龙 mode, pausing sets DmtmsYN to "noDMT" and ZjLockYN to True, and resuming
            ' from pause reverses both.
            If CxFs = "成语接龙" Then
                DmtmsYN = "noDMT"
                ZjLockYN = True
            End If
        ElseIf MyPlayer.playState = WMPLib.WMPPlayState.wmppsPaused Then '暂停中
            MyPlayer.controls.play() '播放
            If CxFs <> "英语" Then mnuPlay.Image = My.Resources.pause '按钮为暂停
            mnuStop.Enabled = True '停止按钮可用
            If CxFs = "成语接龙" Then
                DmtmsYN = "DMT"
                ZjLockYN = False
            End If
        ElseIf MyPlayer.playState = WMPLib.WMPPlayState.wmppsStopped Then '停止
            ' Starting from stopped leaves DmtmsYN and ZjLockYN unchanged.
            MyPlayer.controls.play() '播放
            If CxFs <> "英语" Then mnuPlay.Image = My.Resources.pause '按钮为暂停
            mnuStop.Enabled = True '停止按钮可用
        End If
    End Sub

    Private Sub speakValum_SelectedItemChanged(sender As Object, e As System.EventArgs) Handles speakValum.SelectedItemChanged
        ' Volume changes are ignored until blnStart is True.
        If blnStart = False Then Exit Sub
        Dim speakVV As Integer = CInt(speakValum.Text) '将音量信息赋值给“speakVV”
        ' Selector steps are scaled by 10, so "7" gives volume 70.
        MyPlayer.settings.volume = speakVV * 10
    End Sub

End Class
