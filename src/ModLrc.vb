Option Strict Off

Imports System.IO

''' <summary>
''' 歌词与层窗体显示
''' </summary>
Module ModLrc
    Public LrcHx() As Single    '歌词行时间（秒）
    Public LrcGc() As String    '歌词行（"[时间]>文字"）
    Public LrcBj() As String    '歌词行是否已显示 "0"/"1"

    ''' <summary>把位图画到层窗体上（此处作窗体背景图）</summary>
    Friend Sub DrawBP(ByVal frm As Form, ByVal bmp As Bitmap, ByVal alpha As Byte)
        frm.BackgroundImage = bmp
    End Sub

    ''' <summary>从 start 起找播放位置 pos 所在的歌词行，无则 -1</summary>
    Friend Function FindTimePoint(ByVal pos As Single, ByVal sjd() As Single, ByVal start As Integer) As Integer
        Dim i As Integer = -1
        For k As Integer = Math.Max(start, 0) To sjd.Length - 1
            If sjd(k) > pos Then Exit For
            i = k
        Next
        Return i
    End Function
End Module
