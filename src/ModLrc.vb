Option Strict Off

Imports System.IO

''' <summary>
''' 歌词与层窗体显示
''' </summary>
Module ModLrc
    ''' <summary>
    ''' LrcHx, LrcGc and LrcBj are parallel arrays filled together by GetLrc, so index k describes
    ''' the same lyric line in all three.
    ''' </summary>
    Public LrcHx() As Single    '歌词行时间（秒）
    Public LrcGc() As String    '歌词行（"[时间]>文字"）
    Public LrcBj() As String    '歌词行是否已显示 "0"/"1"

    ''' <summary>把位图画到层窗体上（此处作窗体背景图）</summary>
    Friend Sub DrawBP(ByVal frm As Form, ByVal bmp As Bitmap, ByVal alpha As Byte)
        frm.BackgroundImage = bmp
    End Sub

    ''' <summary>
    ''' A single shared timer drives all timed exhibitions; Czkq stops it before switching modes,
    ''' and the Tick handler stops it once the mode no longer applies.
    ''' </summary>
    Private WithEvents czTimer As New Timer With {.Interval = 20000}  '音乐、全屏、对联词展每 20 秒换文字

    ''' <summary>歌词文件各行中 "[分:秒.百分秒]文字" 的行读入 LrcHx、LrcGc、LrcBj，别的行（如 [ti:歌名]）不取</summary>
    Friend Sub GetLrc(ByVal gc() As String)
        Dim hx As New List(Of Single), gcs As New List(Of String)
        For Each s As String In gc
            ' The pattern is a literal "[", two digits, ":", two digits, then anything up to a
            ' "]". Tags such as "[ti:...]" fail the digit test and are skipped.
            If s Like "[[]##:##*]*" Then
                ' Minutes come from characters 2–3; Val on the rest reads seconds up to the "]".
                ' "[01:12.50]text" gives 60 + 12.5 = 72.5, and is stored as "[01:12.50]>text".
                ' Only the first time tag of a line is used.
                hx.Add(Val(Mid(s, 2, 2)) * 60 + Val(Mid(s, 5)))
                gcs.Add(Replace(s, "]", "]>", 1, 1))
            End If
        Next
        LrcHx = hx.ToArray
        LrcGc = gcs.ToArray
        ' Every line starts unshown ("0"), one flag per kept line.
        LrcBj = Enumerable.Repeat("0", gcs.Count).ToArray
    End Sub

    ''' <summary>开始词展：ms 为树上所选的词展、音乐词展、全屏词展或对联词展</summary>
    Friend Sub Czkq(ByVal ms As String)
        CxFs = ms
        czTimer.Stop()
        Select Case ms
            Case "词展"  '字幕条，单词窗体最小化，多媒体窗体隐藏
                MeNet.WindowState = FormWindowState.Minimized
                MeGame.Hide()
                Call New FormLrc().Show()
            Case "音乐词展"  '放网上器乐，字幕条随歌词
                Dim gq As String = getMusicFile()
                ' `= Nothing` on a String also matches "", so an empty result counts as a network
                ' failure too.
                If gq = Nothing Then
                    MeNet.RichTextBox1.Text = "当前网络存在问题！"
                    Exit Sub
                End If
                Dim gc() As String = Nothing
                ' Cleared before loading, so when no lyric file is found the previous song's times
                ' do not remain; GetLrc runs only on a successful read.
                LrcHx = Nothing
                ' The lyric URL keeps the dot and swaps the extension: ".../a.mp3" becomes
                ' ".../a.lrc".
                If NetFileReadToArray(Left(gq, InStrRev(gq, ".")) & "lrc", gc) Then GetLrc(gc)
                FormGame.LrcGch = Nothing
                Call New FormLrc().Show()
                GetForeImgName()
                DownMusicForeImg()
                PlaySx(gq)
                czTimer.Start()
            Case "全屏词展", "对联词展"  '多媒体窗体全屏，单击它退出（FormGame_Click）
                MeNet.Hide()
                MeGame.FormBorderStyle = FormBorderStyle.None
                MeGame.WindowState = FormWindowState.Maximized
                MeGame.Show()
                ' Calling the handler directly shows the first text at once instead of waiting the
                ' 20-second interval.
                czTimer_Tick(Nothing, Nothing)
                czTimer.Start()
        End Select
    End Sub

    Private Sub czTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles czTimer.Tick
        If CxFs = "音乐词展" AndAlso czYN Then
            DownMusicForeImg()
        ElseIf CxFs = "全屏词展" AndAlso MeGame.FormBorderStyle = FormBorderStyle.None Then
            GetQpczWP()
        ElseIf CxFs = "对联词展" AndAlso MeGame.FormBorderStyle = FormBorderStyle.None Then
            GetDlczWP()
        Else
            ' Leaving the mode, or a restored border, ends the cycle; later ticks do nothing until
            ' Czkq starts the timer again.
            czTimer.Stop()  '歌完，或单击多媒体窗体退出了全屏（边框复原）
        End If
    End Sub

    ''' <summary>从 start 起找播放位置 pos 所在的歌词行，无则 -1</summary>
    Friend Function FindTimePoint(ByVal pos As Single, ByVal sjd() As Single, ByVal start As Integer) As Integer
        Dim i As Integer = -1
        ' The times are scanned in order from start, and the scan relies on sjd being ascending.
        ' It returns the last index whose time is at or before pos. With sjd {0, 5, 10} and pos 7
        ' the result is 1; a pos before the first time gives -1. A negative start is clamped to 0.
        For k As Integer = Math.Max(start, 0) To sjd.Length - 1
            If sjd(k) > pos Then Exit For
            i = k
        Next
        Return i
    End Function
End Module
