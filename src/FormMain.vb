Option Strict Off

''' <summary>
''' 用户注册、英语单词分解、上传、关于：调用者 New 之后设 Text 再显示，Load 时按 Text 定用途
''' </summary>
Public Class FormMain
    ''' <summary>
    ''' Load reads Me.Text, so the caller must set it before the form is shown.
    ''' </summary>
    Private Sub FormMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Select Case Me.Text
            Case "用户注册"
                ' Jqm = Nothing is also True for "", so RegCheck runs whenever Jqm has no text.
                If Jqm = Nothing Then RegCheck()
                TextBox1.Text = "你的机器码：" & Jqm & vbCrLf & "交费完毕后把机器码发送到作者邮箱，经作者验证后注册即可生效。"
            Case "英语单词分解"
                TextBox1.Text = Fjdc(Word.cm)
            Case "词条编辑上传", "当前媒体配置上传"
                '未注册不能上传（本程序中无上传服务，RegCheck 从不通过）
                If Not RegYN Then
                    Beep()
                    MeNet.RichTextBox1.Text = "因故不能上传!"
                    Me.Close()
                End If
            Case "关于清词丽句"
                TextBox1.Text = "清词丽句 V " & BdBbh & vbCrLf & "汉语词句查询、词展、成语接龙与英语单词。"
        End Select
    End Sub

    '英语单词分解：最长的前缀和后缀，余下为词根，各附 yycz 词缀表中的词意
    Private Function Fjdc(ByVal dc As String) As String
        ' The three affix tables are loaded together on the first call, when yyqzcm is Nothing,
        ' and are then kept on FormNet for later calls.
        If FormNet.yyqzcm Is Nothing Then
            GetCzb("yyqz", FormNet.yyqzcm, FormNet.yyqzcy)
            GetCzb("yycg", FormNet.yycgcm, FormNet.yycgcy)
            GetCzb("yyhz", FormNet.yyhzcm, FormNet.yyhzcy)
        End If
        ' The word is matched in lower case against lower-cased table entries.
        dc = LCase(Trim(dc))
        ' The prefix may be at most one letter shorter than the word, so the root is never empty.
        Dim q As Integer = Czpp(dc, FormNet.yyqzcm, 1, dc.Length - 1)
        Dim qz As String = If(q < 0, "", LCase(FormNet.yyqzcm(q)))
        ' The suffix may only use what the prefix leaves, minus one letter. For example, if the
        ' tables hold "un" and "ness", then "unhappiness" (11 letters) gives a suffix limit of 8
        ' and the root Mid(dc, 3, 5) = "happi".
        Dim h As Integer = Czpp(dc, FormNet.yyhzcm, 2, dc.Length - qz.Length - 1)
        Dim hz As String = If(h < 0, "", LCase(FormNet.yyhzcm(h)))
        Dim cg As String = Mid(dc, qz.Length + 1, dc.Length - qz.Length - hz.Length)
        ' The root table is searched for the longest entry contained in cg. The line then shows
        ' that entry and its meaning, not cg itself.
        Dim g As Integer = Czpp(cg, FormNet.yycgcm, 3, cg.Length)
        Fjdc = dc & " = " & qz & " + " & cg & " + " & hz & vbCrLf
        Fjdc &= "前缀：" & qz & "  " & If(q < 0, "无", FormNet.yyqzcy(q)) & vbCrLf
        Fjdc &= "词根：" & cg & "  " & If(g < 0, "", FormNet.yycgcm(g) & " " & FormNet.yycgcy(g)) & vbCrLf
        Fjdc &= "后缀：" & hz & "  " & If(h < 0, "无", FormNet.yyhzcy(h))
    End Function

    '读词缀表的词条（CM 无连字符）与词意
    Private Sub GetCzb(ByVal bm As String, ByRef arrCm() As String, ByRef arrCy() As String)
        Dim mdb As String = DirPath & "data\yycz.mdb"
        ' Both queries use the same ORDER BY CM,CY, so arrCy(i) is the meaning of arrCm(i).
        GetArrData(arrCm, mdb, bm, "select CM from " & bm & " order by CM,CY")
        GetArrData(arrCy, mdb, bm, "select CY from " & bm & " order by CM,CY")
    End Sub

    '词缀表中与 dc 相配（fs 1 开头，2 结尾，3 包含）且不长于 maxLen 的最长一项的下标，无则 -1
    Private Function Czpp(ByVal dc As String, ByVal arrCm() As String, ByVal fs As Integer, ByVal maxLen As Integer) As Integer
        ' -1 is returned when the table is Nothing or when no entry matches.
        Czpp = -1
        If arrCm Is Nothing Then Exit Function
        ' cd is the longest match so far. The strict > keeps the first entry in table order when
        ' lengths tie.
        Dim cd As Integer = 0
        For i As Integer = 0 To UBound(arrCm)
            Dim cz As String = LCase(arrCm(i))
            ' An entry longer than maxLen is skipped, so a maxLen of 0 or less matches nothing.
            If cz.Length > cd AndAlso cz.Length <= maxLen AndAlso ((fs = 1 AndAlso dc.StartsWith(cz)) OrElse (fs = 2 AndAlso dc.EndsWith(cz)) OrElse (fs = 3 AndAlso dc.Contains(cz))) Then
                cd = cz.Length
                Czpp = i
            End If
        Next
    End Function
End Class
