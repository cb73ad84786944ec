' A shared handler turns Windows Media Player state changes into a numeric status in MjpdNo and
' updates the play/stop menu items and the cursor to match. It reaches the form through MeNet, not
' Me. Its behaviour depends on which of two CxFs mode strings is active. The Resize and Move
' handlers keep a companion window in step with this form: MePj when pjMs is set, or MeGame in the
' "DMT" mode.
Partial Public Class FormNet
    Inherits System.Windows.Forms.Form

    Public Shared MyVoice As New SpeechLib.SpVoice


    ''' <summary>
    ''' The state is read from MyPlayer.playState, so the NewState argument is not consulted.
    ''' </summary>
    Public Shared Sub PlayStateChange(ByVal NewState As Integer)

        MeNet.speakValum.Enabled = True
        If CxFs = "音乐词展" Then
            ' Status codes: playing 3, paused 2, stopped 1, buffering 6, ended 8, transitioning 9,
            ' ready 10. Any other state leaves MjpdNo unchanged.
            If MyPlayer.playState = WMPLib.WMPPlayState.wmppsPlaying Then
                MjpdNo = 3

                ' TextLockYN stays True only while the media's Author tag is copied into Word.py.
                TextLockYN = True
                Word.py = MyPlayer.currentMedia.getItemInfo("Author")

                TextLockYN = False
                BackLockYN = False
                MeNet.mnuStop.Enabled = True '停止

                MeNet.mnuPlay.Image = My.Resources.pause
                MeNet.Cursor = Cursors.Arrow
            ElseIf MyPlayer.playState = WMPLib.WMPPlayState.wmppsPaused Then
                MjpdNo = 2
            ElseIf MyPlayer.playState = WMPLib.WMPPlayState.wmppsStopped Then
                MjpdNo = 1


                MeNet.Splitter1.Refresh()


                MeNet.mnuPlay.Image = My.Resources.play
                MeNet.mnuStop.Enabled = False
                FormGame.cymfBqs = 0
                MeNet.Cursor = Cursors.Arrow
            ElseIf MyPlayer.playState = WMPLib.WMPPlayState.wmppsBuffering Then
                MjpdNo = 6

                ' Each buffering event builds a new Cursor from DhGb.
                MeNet.Cursor = New Cursor(DhGb)
            ElseIf MyPlayer.playState = WMPLib.WMPPlayState.wmppsMediaEnded Then
                ' Unlike stopped, an ended track also clears czYN and leaves the cursor unchanged.
                MjpdNo = 8
                czYN = False
                MeNet.Splitter1.Refresh()

                MeNet.mnuPlay.Image = My.Resources.play
                MeNet.mnuStop.Enabled = False
                FormGame.cymfBqs = 0
            ElseIf MyPlayer.playState = WMPLib.WMPPlayState.wmppsTransitioning Then
                MjpdNo = 9
                MeNet.Cursor = Cursors.Arrow

            ElseIf MyPlayer.playState = WMPLib.WMPPlayState.wmppsReady Then
                MjpdNo = 10
                MeNet.Cursor = Cursors.Arrow
            End If

        ElseIf CxFs = "英语" Then
            ' In this mode only the play icon is reset, and MjpdNo is never updated.
            If MyPlayer.playState = WMPLib.WMPPlayState.wmppsBuffering Then

                MeNet.mnuPlay.Image = My.Resources.play
            ElseIf MyPlayer.playState = WMPLib.WMPPlayState.wmppsStopped Then

                MeNet.mnuPlay.Image = My.Resources.play
            End If
        End If
    End Sub

    Private Sub FormNet_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Minimizing this form also minimizes MePj, but restoring the form does not restore it.
        If pjMs AndAlso MeNet.WindowState = FormWindowState.Minimized Then
            MePj.WindowState = FormWindowState.Minimized
        End If
    End Sub
    Private Sub FormNet_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        '---------------------中文视景窗口
        If pjMs Then
            MePj.Left = MeNet.Left + 8 '本窗口的坐标 
            ' MePj sits 26 pixels below the menu strip. For example, with Top 100, strip Top 0 and
            ' Height 24, it goes to 150.
            MePj.Top = Me.Top + MenuStrip1.Top + MenuStrip1.Height + 26
        ElseIf DmtmsYN = "DMT" Then
            If MeGame.Visible Then
                ' Places MeGame flush against this form's right edge, level with its top.
                MeGame.Left = Me.Left + Me.Width
                MeGame.Top = Me.Top
            End If
        End If
    End Sub
End Class
