''' <summary>
''' Runs the dictionary screen's searches and idiom games on shared state kept in Sub_Main.
''' SearchChAn and GetHyck turn the current CxFs mode, the tree selection and the typed key into a
''' SQL string and pass it to GetSeekData, which reads the rows back from MdbTable after DataSeek,
''' copies them into WordInfor and has WriteChToGrid show one column in DataGridView1. The
''' idiom-chain games work on the Szcy idiom list: GetBcfCysz sorts it and builds SzcySz and Bcfsz,
''' then GetJlcl, CyjlHx and CyjlHx2 walk it by matching each idiom's fourth character to the next
''' idiom's first. CyjlHx and CyjlHx2 clear Bcfsz when they finish, so the next chain search
''' rebuilds it from Szcy. Most text read from the databases goes through DcJmJmZf in mode 2 before
''' it is shown, and typed search keys go through mode 1 before they are put into SQL.
''' </summary>
Module ModXzch
    '-----为主屏随机查找一写条记录（不包括制作的）
    Friend Sub GetCzText(ByRef strHyzj As String)
        Dim n As Integer, Xzsj As Boolean, addStr As String = Nothing, DaiCz As Integer = 0
        Dim lengthTz As Integer
        Dim scbPath As String
        Dim strCurTable As String
        ' The full-width comma separates clauses in CM: the word query below excludes entries that
        ' contain it, and the sentence query requires it.
        Dim splitzf As String = "，"
        Dim aryRet() As String
        Dim lenTsd As Integer
        Dim aryScbCy() As String

        Randomize()
        DaiCz = Int(Rnd() * 10) '定待查询的第几条记录
        '----------------------------
        If AutoYycz = "zw" Then '汉字中文
            If Cznr = "dc" Then '单词汉字
                ' A single word here means CM has no full-width comma and at least three
                ' characters, so two-character entries are never picked.
                addStr = "select CM from hzck where(instr(CM,'" & splitzf & "') = 0 and len(CM) >= 3 )"
                Xzsj = DataSeek(Sub_Main.DirPath & "data\hzck.mdb", "hzck", addStr)   '符合要求的数据集
                If Xzsj Then
                    lengthTz = Sub_Main.MdbTable.Rows.Count  '查到的记录数
                    Randomize()
                    DaiCz = Int(Rnd() * lengthTz) '定待查询的第几条记录
                    ' The row comes from the table that DataSeek left in Sub_Main.MdbTable, and
                    ' the stored CM text is turned into display text by DcJmJmZf in mode 2.
                    Sub_Main.MdbRow = Sub_Main.MdbTable.Rows(DaiCz)  '取得数据集中的第几条记录
                    strHyzj = Sub_Main.MdbRow(0)
                    strHyzj = ModFunction.DcJmJmZf(strHyzj, 2, Sub_Main.YSMM)
                    ' The shared result table is released only once strHyzj holds the value; every
                    ' branch that reads MdbTable ends with this same dispose-then-delete pair.
                    Sub_Main.MdbTable.Dispose()
                    Sub_Main.MdbRow.Delete()
                End If
            ElseIf Cznr = "jz" Then '短语（句子）汉字
                ' Sentences are the CM entries that contain the full-width comma, with no length
                ' limit.
                addStr = "select CM from hzck  where(instr(CM,'" & splitzf & "') > 0 )"
                Xzsj = DataSeek(Sub_Main.DirPath & "data\hzck.mdb", "hzck", addStr)   '符合要求的数据集
                If Xzsj Then
                    lengthTz = Sub_Main.MdbTable.Rows.Count
                    Randomize()
                    DaiCz = Int(Rnd() * lengthTz) '定待查询的第几条记录
                    Sub_Main.MdbRow = Sub_Main.MdbTable.Rows(DaiCz)
                    strHyzj = Sub_Main.MdbRow(0)
                    strHyzj = ModFunction.DcJmJmZf(strHyzj, 2, Sub_Main.YSMM)
                    Sub_Main.MdbTable.Dispose()
                    Sub_Main.MdbRow.Delete()
                End If
            ElseIf Cznr = "yy" Then '名言
                strHyzj = ""
                addStr = "select ZJ from hyzj "
                Xzsj = DataSeek(Sub_Main.DirPath & "data\hyzj.mdb", "hyzj", addStr)
                If Xzsj Then
                    lengthTz = Sub_Main.MdbTable.Rows.Count
                    Randomize()
                    DaiCz = Int(Rnd() * lengthTz) '定待查询的第几条记录
                    Sub_Main.MdbRow = Sub_Main.MdbTable.Rows(DaiCz)
                    strHyzj = Sub_Main.MdbRow(0)
                    strHyzj = ModFunction.DcJmJmZf(strHyzj, 2, Sub_Main.YSMM)
                    ' A saying stored as parts separated by '/' is shown one part per line, so
                    ' 'a/b' becomes 'a', CRLF, 'b', CRLF; a line break also follows the last part.
                    aryRet = strHyzj.Split("/")
                    strHyzj = ""
                    For n = 0 To aryRet.Length - 1 '转换格式
                        strHyzj = strHyzj & aryRet(n) & vbCrLf
                    Next
                    Sub_Main.MdbTable.Dispose()
                    Sub_Main.MdbRow.Delete()
                End If
            End If

        ElseIf AutoYycz = "yw" Then '英语
            If Cznr = "dc" Then '单词
                ' Keeps only the words whose JC code list contains the letter I, the same letter
                ' that SearchChAn uses for the 高考英语 word list.
                addStr = "select CM,CY from zhck where (instr(JC,'I') > 0 )"
                Xzsj = DataSeek(Sub_Main.DirPath & "data\zhck.mdb", "zhck", addStr)   '符合要求的数据集
                If Xzsj Then
                    lengthTz = Sub_Main.MdbTable.Rows.Count  '查到的记录数
                    Randomize()
                    DaiCz = Int(Rnd() * lengthTz) '定待查询的第几条记录
                    Sub_Main.MdbRow = Sub_Main.MdbTable.Rows(DaiCz)
                    ' The word in column 0 is shown as stored, and only the meaning in column 1
                    ' goes through DcJmJmZf; a line break joins the two.
                    strHyzj = Sub_Main.MdbRow(0) & vbCrLf & ModFunction.DcJmJmZf(Sub_Main.MdbRow(1), 2, Sub_Main.YSMM)
                    Sub_Main.MdbTable.Dispose()
                    Sub_Main.MdbRow.Delete()
                End If

            ElseIf Cznr = "jz" Then '句子类
                ' DaiCz lies in 0 to 29 here, so each of the three tables is chosen for exactly
                ' ten of the thirty values; for example, 17 Mod 3 = 2 selects cyyy.
                DaiCz = Int(Rnd() * 30) '定待查询的第几条记录
                strCurTable = "yydj"
                Select Case DaiCz Mod 3
                    Case 0
                        addStr = "select YY,HY from yydj "
                        strCurTable = "yydj"
                    Case 1
                        addStr = "select YY,HY from yycy "
                        strCurTable = "yycy"
                    Case 2
                        ' cyyy lists HY before YY, so for this table the Chinese text comes first,
                        ' while the other two tables put the English first.
                        addStr = "select HY,YY from cyyy "
                        strCurTable = "cyyy"
                End Select
                Xzsj = DataSeek(Sub_Main.DirPath & "data\yyjz.mdb", strCurTable, addStr)   '符合要求的数据集
                If Xzsj Then
                    lengthTz = Sub_Main.MdbTable.Rows.Count  '查到的记录数
                    Randomize()
                    DaiCz = Int(Rnd() * lengthTz) '定待查询的第几条记录
                    Sub_Main.MdbRow = Sub_Main.MdbTable.Rows(DaiCz)  '取得数据集中的第几条记录
                    ' Rows from the sentence tables are joined as they are stored, without going
                    ' through DcJmJmZf.
                    strHyzj = Sub_Main.MdbRow(0) & vbCrLf & Sub_Main.MdbRow(1)
                    Sub_Main.MdbTable.Dispose()
                    Sub_Main.MdbRow.Delete()
                End If
            ElseIf Cznr = "scb" Then '英文诗歌
                strHyzj = ""
                scbPath = Sub_Main.DirPath & "data\scbEng.txt"
                aryScbCy = Nothing
                If System.IO.File.Exists(scbPath) Then
                    Xzsj = ModFunction.ReadFileToArray(scbPath, aryScbCy)
                    If Xzsj Then
                        lenTsd = aryScbCy.Length
                        ' The poem file must give more than five lines, or strHyzj stays empty;
                        ' any line can be picked, the first one included.
                        If lenTsd > 5 Then
                            Randomize()
                            DaiCz = Int(Rnd() * lenTsd)
                            strHyzj = aryScbCy(DaiCz)
                        End If
                    End If
                Else
                    ' This message appears only when scbEng.txt is missing, and strHyzj then stays
                    ' empty.
                    MsgBox("收藏本文件受损！", MsgBoxStyle.Information, "提示")
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds TreeView1 from arrLb through fill_treeleaf and sets its height to 16 pixels per
    ''' item plus one more, counting at most ten items; the 23 letters from LoadPyList give (1 + 10)
    ''' * 16 = 176.
    ''' </summary>
    Friend Sub LoadChLb(ByVal arrLb() As String, ByVal n As Integer)
        Sub_Main.MeNet.TreeView1.Nodes.Clear()
        fill_treeleaf(arrLb, n) '填充树状列表
        Dim lenth As Integer = arrLb.Length
        If lenth > 10 Then
            lenth = 10
        End If
        Sub_Main.MeNet.TreeView1.Height = (1 + lenth) * 16
        ' Setting the ByVal parameter to Nothing only drops this sub's own reference; the caller's
        ' array is not affected.
        arrLb = Nothing
    End Sub

    ''' <summary>
    ''' Shows a letter list in the tree and readies RichTextBox1 for a typed sound code. The list
    ''' has 23 letters and leaves out I, U and V.
    ''' </summary>
    Friend Sub LoadPyList()
        Dim arrZf(22) As String
        arrZf(0) = "A"
        arrZf(1) = "B"
        arrZf(2) = "C"
        arrZf(3) = "D"
        arrZf(4) = "E"
        arrZf(5) = "F"
        arrZf(6) = "G"
        arrZf(7) = "H"
        arrZf(8) = "J"
        arrZf(9) = "K"
        arrZf(10) = "L"
        arrZf(11) = "M"
        arrZf(12) = "N"
        arrZf(13) = "O"
        arrZf(14) = "P"
        arrZf(15) = "Q"
        arrZf(16) = "R"
        arrZf(17) = "S"
        arrZf(18) = "T"
        arrZf(19) = "W"
        arrZf(20) = "X"
        arrZf(21) = "Y"
        arrZf(22) = "Z"

        ' The second argument is passed on to fill_treeleaf unchanged.
        LoadChLb(arrZf, 1)

        ' The text box is enabled, filled with a prompt and given focus, and mnuSeek is enabled,
        ' so a sound code can be typed and the search run right away.
        Sub_Main.MeNet.RichTextBox1.Enabled = True
        Sub_Main.MeNet.mnuSeek.Enabled = True
        Sub_Main.MeNet.RichTextBox1.Text = "可在此输入音码搜索！"
        Sub_Main.MeNet.RichTextBox1.Focus()
    End Sub

    '-----成语接龙1巡(最好部分字不要出现重复，不易获取理想结果)
    Private Function GetJlwzSz(ByVal arrFind As ArrayList, ByVal collBcf As Collection, ByVal zjh As String, ByRef arrJlzl() As String) As Boolean
        ' Turns a chain of idioms into 4-character tokens: zjh (two characters), a flag, then one
        ' character. Flag 1 marks an idiom's first character and the chain's last, 0 any other
        ' character, 2 a branch point that CyjlSx grows a side chain from. With a two-character zjh
        ' the character stays at position 4. Example: three 4-character idioms give
        ' 3 + 3 + 3 + 1 = 10 tokens.
        Randomize()
        Dim ranNum, arrCount As Short, arrIndex, szIndex As Integer
        Dim szStr, currIndex As String, addFlag As Boolean, arrTmp As ArrayList, collXms As Collection
        Dim arrIndexXs As Short, jltznum As Short
        arrTmp = New ArrayList
        collXms = New Collection

        ' arrCount is a Short copy of the idiom count, and the loop visits the idioms in chain
        ' order.
        arrCount = arrFind.Count '依序序查找
        For arrIndex = 0 To arrCount - 1 Step 1
            szStr = arrFind(arrIndex)
            addFlag = False
            '特殊字添加上一个重复的字
            arrIndexXs = szStr.Length - 2
            ' The inner loop stops one character short of the end, because that character starts
            ' the next idiom and is written there; only the final idiom adds its last character,
            ' below. A four-character idiom gives three tokens here.
            For szIndex = 0 To arrIndexXs Step 1
                ' Only the third idiom through the third from last may hold a branch point. With
                ' 10 idioms that is indexes 2 to 7, so the first two and the last two idioms never
                ' branch.
                If (arrIndex >= 2) And (arrIndex < arrCount - 2) Then
                    ranNum = Int(Rnd() * arrCount)
                    ' A branch needs ranNum Mod 5 below 3, a character that is not the idiom's
                    ' first, and no earlier branch in this idiom. With arrCount = 10, ranNum runs
                    ' 0 to 9 and six values (0, 1, 2, 5, 6 and 7) pass, a 60 percent chance per
                    ' character.
                    If (ranNum Mod 5 < 3) And (szIndex > 0 And (Not addFlag)) Then
                        currIndex = szStr(szIndex)
                        ' The character must be a key in collBcf; CyjlSx passes Bcfsz, the
                        ' characters that both start and end an idiom, so a side chain can start
                        ' from it. collXms stops one character from being marked as a branch twice
                        ' in the same chain.
                        If collBcf.Contains(currIndex) Then
                            If Not collXms.Contains(currIndex) Then
                                arrTmp.Add(zjh & "2" & szStr(szIndex)) '特殊字附加的
                                addFlag = True
                                collXms.Add(szStr(szIndex), szStr(szIndex), Nothing, Nothing)
                            Else
                                arrTmp.Add(zjh & "0" & szStr(szIndex)) '非正常的字
                            End If
                        Else
                            arrTmp.Add(zjh & "0" & szStr(szIndex)) '非正常的字
                        End If
                    ElseIf szIndex = 0 Then
                        arrTmp.Add(zjh & "1" & szStr(0)) '正常价首字
                    Else
                        arrTmp.Add(zjh & "0" & szStr(szIndex)) '非正常的字
                    End If
                ElseIf szIndex = 0 Then
                    arrTmp.Add(zjh & "1" & szStr(0)) '正常价首字
                Else
                    arrTmp.Add(zjh & "0" & szStr(szIndex)) '非正常的字
                End If
                jltznum += 1
            Next
            ' Only the chain's last idiom adds its final character, and that character is flagged
            ' 1, like a first character.
            If arrIndex = arrCount - 1 Then
                currIndex = szStr.Chars(szStr.Length - 1)
                arrTmp.Add(zjh & "1" & currIndex) '最后一个字索引士
                jltznum += 1
            End If
        Next
        ' jltznum counts every token added to arrTmp, so the array is sized exactly for CopyTo.
        ReDim arrJlzl(jltznum - 1) '转化数组
        arrTmp.CopyTo(arrJlzl)
        arrTmp.Clear()
        collXms.Clear()
        '-----------
        Return True
    End Function

    '-----成语接龙1巡
    Private Sub CyjlXx(ByVal strK As String)
        ' Builds a straight chain from strK and shows it. With grid code x it stops there. With an
        ' empty code it also starts an image search on the first characters, lays one PartImgSz
        ' entry per character at a random spot on MeGame, and starts music.
        Dim bcfMaxSl As Short, getResult As Boolean
        Dim arrFind As ArrayList, urlKey, cydsIm, searchUrl, cyjlTmp As String
        Dim i As Integer, strTmp As System.Text.StringBuilder
        Dim cs As Integer  '重试次数

        strTmp = New System.Text.StringBuilder()
        ' bcfMaxSl is the chain depth passed to GetJlcl, read from the text of mnuTCBox; Val gives
        ' 0 for text that is not numeric.
        bcfMaxSl = Val(Sub_Main.MeNet.mnuTCBox.Text)
        arrFind = New ArrayList

        While True
            getResult = GetJlcl(bcfMaxSl, strK, arrFind)
            Sub_Main.MeNet.ProgressBar1.Value = 20
            If getResult Then

                For i = 0 To arrFind.Count - 1
                    ' Each stored idiom goes through DcJmJmZf in mode 2 and is followed by a
                    ' comma, so strTmp reads 'idiom,idiom,...,'.
                    strTmp.Append(ModFunction.DcJmJmZf(arrFind(i), 2, Sub_Main.YSMM) & ",") '原结果去密返回
                Next
                Sub_Main.MeNet.ProgressBar1.Value = 30
                ' The second character of the selected grid cell, trimmed and lower-cased, picks
                ' the mode; SearchChAn calls this sub only when that character is x or empty.
                cydsIm = LCase(Trim(Mid(Sub_Main.MeNet.DataGridView1.CurrentCell.Value, 2, 1)))
                If cydsIm = "x" Then
                    CyjlStr = strTmp.ToString()  '多媒体窗体滚动的也是此接龙
                    Sub_Main.MeNet.RichTextBox1.Text = strTmp.ToString()
                    strTmp = Nothing
                    Sub_Main.MeNet.mnuPlay.Enabled = False
                    Sub_Main.MeNet.mnuStop.Enabled = False
                    Exit Sub
                ElseIf cydsIm = "" Then
                    CyjlStr = strTmp.ToString()
                    CyjlStr = CyjlStr.Replace(",", "")
                    ' 20 characters without commas means at least five four-character idioms.
                    ' Shorter chains are retried with the depth raised to 50, and the 31st short
                    ' result goes to the failure message.
                    If Len(CyjlStr) >= 20 Then
                        Exit While '长度符合继续执行
                    End If
                    bcfMaxSl = 50
                    ' GetJlcl and the loop above only append, so arrFind and strTmp are emptied
                    ' before the next try.
                    arrFind.Clear()
                    strTmp.Clear()
                    cs += 1 : If cs > 30 Then GoTo tpjg '多次接不满五个成语
                Else
                    Exit Sub
                End If
            Else
                GoTo tpjg
            End If
        End While
        strTmp = Nothing
        '--------
        If CyjlStr.Length > 80 Then
            CyjlStr = Mid(CyjlStr, 1, 80)
        End If
        cyjlTmp = Nothing
        ' Drops every fourth character except the very last, so a character that ends one idiom
        ' and starts the next appears only once. For 'ABCDDEFG', index 3 is dropped and index 7 is
        ' kept as the last, giving 'ABCDEFG'.
        For i = 0 To CyjlStr.Length - 1
            If i < CyjlStr.Length - 1 Then
                If ((i + 1) Mod 4) <> 0 Then
                    cyjlTmp = cyjlTmp & CyjlStr(i)
                End If
            Else
                cyjlTmp = cyjlTmp & CyjlStr(i)
            End If
        Next
        ' The first four characters of the merged text are URL-encoded as UTF-8 and upper-cased,
        ' and they become the query of the image search that the ImgBrows browser is sent to.
        urlKey = UCase(System.Web.HttpUtility.UrlEncode(Mid(cyjlTmp, 1, 4), System.Text.Encoding.GetEncoding("UTF-8")))
        searchUrl = "http://cn.bing.com/images/search?q=" & urlKey & "&qs=n&form=QBIR&pq=%E9%A3%8E%E6%83%85&sc=8-2&sp=-1&sk="
        wyym = Nothing
        BackImgWebPath = Nothing
        ' A new ImgBrows is created only when no open form has that name; otherwise the existing
        ' MeImg is reused.
        If Application.OpenForms("ImgBrows") Is Nothing Then
            MeImg = New ImgBrows()
        End If
        MeImg.WebBrowser1.Navigate(searchUrl, False)
        FormGame.srcBitmap = Nothing
        ' PartLockYN stays True, and CxFs holds '成语接龙2', only while PartImgSz and the FormGame
        ' movement fields are reset; both are changed back before the music starts.
        PartLockYN = True
        CxFs = "成语接龙2"
        ' PartImgSz gets one entry per merged character.
        ReDim PartImgSz(cyjlTmp.Length - 1)
        Randomize()
        For i = 0 To UBound(PartImgSz)
            PartImgSz(i).txt = cyjlTmp(i)
            ' Because Rnd() is below 1, x lies in 10 to Width - 40 and y in 10 to Height - 50.
            ' Every entry starts with vx = -1.
            PartImgSz(i).x = 10 + Rnd() * (Sub_Main.MeGame.Width - 50)
            PartImgSz(i).y = 10 + Rnd() * (Sub_Main.MeGame.Height - 60)
            PartImgSz(i).vx = -1
        Next
        curePage = 1
        FormGame.ArrowX = 1
        FormGame.ArrowY = 0
        ' Only the first entry gets a vertical speed here.
        PartImgSz(0).vy = 1
        FormGame.xMove = 10 + Rnd() * (Sub_Main.MeGame.Width - 50)
        FormGame.yMove = 10 + Rnd() * (Sub_Main.MeGame.Height - 60)
        FormGame.Ai = 4
        ZjLockYN = False
        PartLockYN = False

        CxFs = "成语接龙"
        '----------
        Sub_Main.MeNet.Cursor = System.Windows.Forms.Cursors.Arrow
        Sub_Main.MeGame.Cursor = System.Windows.Forms.Cursors.Arrow
        Sub_Main.MeNet.RichTextBox1.Text = ""
        Sub_Main.MeGame.Select()
        '-----------启动背景音乐
        cydsIm = getMusicFile()
        ' cydsIm is reused to hold the music file name from getMusicFile; mnuPlay is enabled only
        ' when a name came back.
        PlaySx(cydsIm)
        Sub_Main.MeNet.mnuPlay.Enabled = (cydsIm <> Nothing)  '可暂停、续玩
        Exit Sub
' This is reached when GetJlcl fails or 31 tries stay under 20 characters. The grid is enabled
' again so another character can be picked.
tpjg:
        Sub_Main.MeNet.RichTextBox1.Text = "搜索失败，请另选字！"
        Sub_Main.MeNet.DataGridView1.Enabled = True
        Sub_Main.MeNet.Cursor = System.Windows.Forms.Cursors.Arrow
        Sub_Main.MeGame.Cursor = System.Windows.Forms.Cursors.Arrow
    End Sub
    '-----成语接龙2巡
    Private Sub CyjlSx(ByVal strK As String)
        ' Builds a main chain of at least bcfMaxSl idioms and grows a shorter side chain from each
        ' branch point that GetJlwzSz marks. The result goes into CyjlStr as tokens: a prefix (00
        ' for the main chain, 1 plus the branch number for a side chain), the flag, and the shown
        ' character.
        Dim searchFail As Boolean = False
        Dim bCfZm As String = ""
        Dim bcfMaxSl As Short
        Dim arrFind As ArrayList

        '------成语接龙1：连续制汉字
        bcfMaxSl = Val(Sub_Main.MeNet.mnuTCBox.Text)
        If bcfMaxSl <= 0 Then
            ' A depth of 0 or less, which includes text that is not numeric, falls back to the
            ' fourth item of mnuTCBox, and that value is written back into the box.
            bcfMaxSl = Sub_Main.MeNet.mnuTCBox.Items(3) '一般二十条汉字够用
            Sub_Main.MeNet.mnuTCBox.Text = bcfMaxSl
        End If
        arrFind = New ArrayList
        Dim strTmp As New System.Text.StringBuilder
        Dim iok As Boolean, cs As Integer
        ' Retries until GetJlcl returns at least bcfMaxSl idioms; a failed lookup, or 30 short
        ' chains, ends with the failure message.
        While True
            iok = GetJlcl(bcfMaxSl, strK, arrFind)
            If iok Then
                ' GetJlcl can return True with a chain shorter than asked for, because it stops at
                ' a repeated idiom or when no successor qualifies; such chains are thrown away and
                ' the search is tried again.
                If arrFind.Count >= bcfMaxSl Then
                    Exit While
                Else
                    arrFind.Clear()
                    cs += 1 : If cs > 30 Then searchFail = True : GoTo tpjg
                End If
            Else '-----无结果
                searchFail = True
                GoTo tpjg
            End If
        End While

        Dim arrJlzl() As String, szStr, currIndex As String
        arrJlzl = Nothing
        ' Bcfsz is the shared set of characters that both start and end an idiom, so every marked
        ' branch point can start a side chain.
        iok = GetJlwzSz(arrFind, Bcfsz, "00", arrJlzl)
        For Each szStr In arrJlzl
            ' Only the token's fourth character goes through DcJmJmZf. The raw token stays in
            ' arrJlzl for the branch loop below, which looks characters up in SzcySz.
            bCfZm = ModFunction.DcJmJmZf(Mid(szStr, 4, 1), 2, Sub_Main.YSMM) '获取本字
            strTmp.Append((Mid(szStr, 1, 3) & bCfZm))
        Next
        Sub_Main.MeNet.ProgressBar1.Value = 50

        '-----现始续接
        Dim jltznum As Short, arrXj() As String, arrXj2() As String
        Dim arrIndex As Integer
        jltznum = 0
        arrXj = Nothing
        arrXj2 = Nothing
        For Each szStr In arrJlzl
            ' The third character of a main-chain token is its flag, and only flag 2 starts a side
            ' chain.
            currIndex = Mid(szStr, 3, 1)
            If currIndex = "2" Then
                arrFind.Clear()
                strK = Mid(szStr, 4, 1)
                ' Side chains ask for half the depth. The Double is converted to Short with
                ' banker's rounding, so 20 gives 10 and 15 (7.5) gives 8.
                iok = GetJlcl(bcfMaxSl / 2, strK, arrFind)
                If iok Then
                    iok = GetJlwzSz(arrFind, Bcfsz, "1" & jltznum, arrXj)
                    ' Starts at 1 because token 0 is the branch character itself, already written
                    ' by the main chain. From the tenth side chain the prefix has three
                    ' characters, so the character is read from the token's end.
                    For arrIndex = 1 To UBound(arrXj)
                        bCfZm = ModFunction.DcJmJmZf(Strings.Right(arrXj(arrIndex), 1), 2, Sub_Main.YSMM)
                        strTmp.Append((Strings.Left(arrXj(arrIndex), Len(arrXj(arrIndex)) - 1) & bCfZm))
                    Next
                End If
                ' The branch number goes up even when GetJlcl finds nothing, so the prefixes
                ' follow the order of the branch points in the main chain.
                jltznum += 1
            End If
        Next
        Sub_Main.MeNet.ProgressBar1.Value = 90
        CyjlStr = strTmp.ToString()
        strTmp = Nothing
        Sub_Main.MeNet.RichTextBox1.Text = CyjlStr
' Both success and failure end here: the menu buttons are disabled and the bar is set to 100. Only
' a failure shows the message and enables the grid again.
tpjg:
        If searchFail Then
            Sub_Main.MeNet.RichTextBox1.Text = "搜索失败！"
            Sub_Main.MeNet.DataGridView1.Enabled = True
            Sub_Main.MeNet.Cursor = System.Windows.Forms.Cursors.Arrow
            Sub_Main.MeGame.Cursor = System.Windows.Forms.Cursors.Arrow
        End If
        Sub_Main.MeNet.mnuPlay.Enabled = False
        Sub_Main.MeNet.mnuStop.Enabled = False
        Sub_Main.MeNet.ProgressBar1.Value = 100
    End Sub

    '-----成语接龙2
    Private Sub CyjlHx(ByVal strK As String)
        ' Searches for a ring of bcfMaxSl idioms that starts at strK, followed by a closing idiom
        ' that ends with strK. It grows all paths level by level, keeps one path per ending
        ' character at each level, and then tries the surviving paths in random order until one
        ' can be closed.
        Dim bcfMaxSl As Short, strCyPath, cyChang, seekIndex, currIndex, xjList, preCy As String
        Dim XzCount As Collection, pdxzlb As Collection, pdzhcyp As Collection
        Dim pdList As Collection, xjCount As Collection
        Dim found As Boolean, xzsl As Short
        Dim arrGetArry As Collection
        Dim dhindex, szIndex, mcount, seekQyjlCy, seekLsCy As Integer

        bcfMaxSl = Val(Sub_Main.MeNet.mnuTCBox.Text)
        '-------------------------------------
        If bcfMaxSl <= 0 Then
            ' A depth of 0 or less uses the first mnuTCBox item and writes it back; larger values
            ' are capped at 30 levels.
            bcfMaxSl = Sub_Main.MeNet.mnuTCBox.Items(0)
            Sub_Main.MeNet.mnuTCBox.Text = bcfMaxSl
        Else
            If bcfMaxSl > 30 Then
                bcfMaxSl = 30
            End If
        End If
        '------------------
        If Bcfsz.Count = 0 Then
            XzCount = New Collection
            found = GetBcfCysz(XzCount, True)
            Sub_Main.MeNet.ProgressBar1.Value = 30
        End If
        '-----------------
        arrGetArry = New Collection
        ' arrGetArry holds the paths of the current level, and the seed is the single character
        ' strK.
        arrGetArry.Add(strK, strK)
        pdzhcyp = New Collection
        pdList = New Collection
        pdxzlb = New Collection
        ' pdxzlb collects the closing candidates: idioms whose fourth character is strK and whose
        ' first character is in Bcfsz. They are keyed by first character, so only the first such
        ' idiom in sorted Szcy order is kept for each first character.
        For szIndex = 0 To UBound(Szcy) '添加带查询汉字的向下的成语（做结尾汉字的成语）
            xjList = Szcy(szIndex)
            seekIndex = Mid(xjList, 4, 1)
            currIndex = Mid(xjList, 1, 1)
            If seekIndex = strK Then
                If Bcfsz.Contains(currIndex) Then
                    If Not pdxzlb.Contains(currIndex) Then
                        pdxzlb.Add(xjList, currIndex, Nothing, Nothing)
                    End If
                End If
            End If
        Next
        Sub_Main.MeNet.ProgressBar1.Value = 40
        ' Each pass extends every path by one idiom, so after bcfMaxSl passes every surviving path
        ' holds bcfMaxSl idioms; depth 5 plus the closing idiom makes a ring of six.
        For seekQyjlCy = 1 To bcfMaxSl '-----执行连接次数
            pdList.Clear()
            pdzhcyp.Clear()
            For mcount = 1 To arrGetArry.Count '-----完善计算并添加
                preCy = arrGetArry(mcount)
                currIndex = Right(preCy, 1)
                ' The seed is a bare character, and clearing preCy makes the first-level paths
                ' hold only the idiom itself.
                If preCy.Length = 1 Then
                    preCy = Nothing
                End If
                ' GetBcfCysz sorted Szcy, so all idioms with the same first character sit next to
                ' each other, and IndexOf on SzcySz finds the first of them. A path whose last
                ' character starts no idiom is dropped.
                seekLsCy = System.Array.IndexOf(SzcySz, currIndex)
                If seekLsCy = -1 Then
                    Continue For
                End If
                ' At most 301 idioms per first character are scanned. From index 1000 the scan
                ' covers 1000 to 1300, clipped at the end of the array, and it stops sooner at the
                ' first idiom with another first character.
                dhindex = seekLsCy + 300
                If dhindex > SzcySz.Length - 1 Then
                    dhindex = SzcySz.Length - 1
                End If
                For szIndex = seekLsCy To dhindex
                    xjList = Szcy(szIndex)
                    If Mid(xjList, 1, 1) <> currIndex Then
                        Exit For
                    End If
                    ' InStr finds the 4-character idiom anywhere in the path string, so no idiom
                    ' appears twice in one path.
                    If InStr(preCy, xjList) > 0 Then Continue For '路径中已有的成语不再接
                    seekIndex = Mid(xjList, 4, 1)
                    ' An extension must end in a Bcfsz character so the next level can go on from
                    ' it. pdzhcyp keeps only the first path for each ending character at this
                    ' level, which limits a level to one path per Bcfsz entry.
                    If Bcfsz.Contains(seekIndex) Then
                        If Not pdzhcyp.Contains(seekIndex) Then
                            pdzhcyp.Add(preCy + xjList, seekIndex, Nothing, Nothing)
                            pdList.Add(preCy + xjList, Nothing, Nothing, Nothing)
                        End If
                    End If
                Next
            Next
            ' Only this level's paths seed the next pass. pdzhcyp is cleared at the start of each
            ' pass, so after the loop it holds only the deepest level.
            arrGetArry.Clear()
            For mcount = 1 To pdList.Count
                arrGetArry.Add(pdList(mcount), Nothing, Nothing, Nothing)
            Next
        Next
        Sub_Main.MeNet.ProgressBar1.Value = 60
        found = False
        ' xzsl is the number of deepest-level paths, at most the number of Bcfsz characters.
        xzsl = pdzhcyp.Count
        Randomize()
        xjCount = New Collection
        strCyPath = Nothing
        For szIndex = 1 To xzsl '-----循环
NextArty:
            ' dhindex lies in 1 to xzsl, the 1-based Collection index, and xjCount makes sure each
            ' path is tried at most once. With xzsl = 0 the loop body never runs and found stays
            ' False.
            dhindex = Int(Rnd() * xzsl + 1)  '随机选取
            If xjCount.Contains(dhindex) Then
                GoTo NextArty
            Else
                xjCount.Add(dhindex, dhindex, Nothing, Nothing)
            End If

            cyChang = Right(pdzhcyp(dhindex), 1) '接龙下一个成语
            For mcount = 1 To pdxzlb.Count
                xjList = pdxzlb(mcount)
                ' The closing idiom must start with the path's last character and must not already
                ' be in the path; the first match in pdxzlb is used.
                If cyChang = Mid(xjList, 1, 1) AndAlso InStr(pdzhcyp(dhindex), xjList) = 0 Then
                    found = True
                    strCyPath = pdzhcyp(dhindex) & xjList
                    Exit For
                End If
            Next
            If found Then
                Exit For
            End If
        Next
        Sub_Main.MeNet.ProgressBar1.Value = 80
        '----------
        If found Then
            '---成语解码
            CyjlStr = Nothing
            ' The path is cut into 4-character idioms, and each goes through DcJmJmZf and is
            ' followed by a comma; a 24-character path gives six idioms.
            For szIndex = 1 To strCyPath.Length / 4
                xjList = Mid(strCyPath, (szIndex - 1) * 4 + 1, 4)
                xjList = ModFunction.DcJmJmZf(xjList, 2, Sub_Main.YSMM)
                CyjlStr &= xjList & ","
            Next
            Sub_Main.MeNet.RichTextBox1.Text = CyjlStr
        Else
            ' The message depends on whether the selected tree node is the ring option.
            If Sub_Main.MeNet.TreeView1.SelectedNode.Text = "环形接龙" Then
                Sub_Main.MeNet.RichTextBox1.Text = "请另选字或增大接龙深度！"
            Else
                Sub_Main.MeNet.RichTextBox1.Text = "没有找到，请另选字！"
            End If
            Sub_Main.MeNet.DataGridView1.Enabled = True
            Sub_Main.MeNet.Cursor = System.Windows.Forms.Cursors.Arrow
            Sub_Main.MeGame.Cursor = System.Windows.Forms.Cursors.Arrow
        End If
        '--------------------
        Bcfsz.Clear()
        pdxzlb.Clear()
        xjCount.Clear()
    End Sub
    ''' <summary>
    ''' Builds a ring of five idioms from a random Bcfsz start character with a fixed depth of four,
    ''' using the same level-by-level search as CyjlHx, and returns the idioms in CyjlStr with no
    ''' separators. Unlike CyjlHx it does not give up: a dead end, or a last level that no idiom can
    ''' close, restarts the search at CYhx2 from a new random character.
    ''' </summary>
    Public Function CyjlHx2() As String
        Dim bcfMaxSl As Short, pdysh, strCyPath, cyChang, seekIndex, currIndex, xjList, preCy As String
        Dim XzCount As Collection, pdxzlb As Collection, pdzhcyp As Collection
        Dim pdList As Collection, xjCount As Collection
        Dim found As Boolean, xzsl As Short
        Dim arrGetArry As Collection
        Dim dhindex, szIndex, mcount, seekQyjlCy, seekLsCy As Integer

        bcfMaxSl = 4
        '------------------
        If Bcfsz.Count = 0 Then
            XzCount = New Collection
            found = GetBcfCysz(XzCount, True)
            If Not found Then
                Return False
            End If
            Sub_Main.MeNet.ProgressBar1.Value = 30
        End If
        '-----------------
CYhx2:
        Randomize()
        ' Rnd() * (Count - 1) + 1 is rounded to the nearest Integer on assignment, giving a
        ' 1-based index from 1 to Count. With 5 characters, only values below 1.5 give 1 and only
        ' values above 4.5 give 5, so the first and last entries are about half as likely as the
        ' others.
        dhindex = Rnd() * (Bcfsz.Count - 1) + 1
        pdysh = Bcfsz(dhindex)
        arrGetArry = New Collection
        arrGetArry.Add(pdysh, pdysh)

        pdzhcyp = New Collection
        pdList = New Collection
        pdxzlb = New Collection
        For szIndex = 0 To UBound(Szcy) '添加带查询汉字的向下的成语（做结尾汉字的成语）
            xjList = Szcy(szIndex)
            seekIndex = Mid(xjList, 4, 1)
            currIndex = Mid(xjList, 1, 1)
            If seekIndex = pdysh Then
                If Bcfsz.Contains(currIndex) Then
                    If Not pdxzlb.Contains(currIndex) Then
                        pdxzlb.Add(xjList, currIndex, Nothing, Nothing)
                    End If
                End If
            End If
        Next
        For seekQyjlCy = 1 To bcfMaxSl '-----执行连接次数
            pdList.Clear()
            pdzhcyp.Clear()
            For mcount = 1 To arrGetArry.Count '-----完善计算并添加
                preCy = arrGetArry(mcount)
                currIndex = Right(preCy, 1)
                If preCy.Length = 1 Then
                    preCy = Nothing
                End If
                seekLsCy = System.Array.IndexOf(SzcySz, currIndex)
                If seekLsCy = -1 Then '-----并非查询之前汉字，无法连接
                    GoTo CYhx2
                End If
                dhindex = seekLsCy + 300
                If dhindex > SzcySz.Length - 1 Then
                    dhindex = SzcySz.Length - 1
                End If
                For szIndex = seekLsCy To dhindex
                    xjList = Szcy(szIndex)
                    If Mid(xjList, 1, 1) <> currIndex Then
                        Exit For
                    End If
                    If InStr(preCy, xjList) > 0 Then Continue For '路径中已有的成语不再接
                    seekIndex = Mid(xjList, 4, 1)
                    If Bcfsz.Contains(seekIndex) Then
                        If Not pdzhcyp.Contains(seekIndex) Then
                            pdzhcyp.Add(preCy + xjList, seekIndex, Nothing, Nothing)
                            pdList.Add(preCy + xjList, Nothing, Nothing, Nothing)
                        End If
                    End If
                Next
            Next
            arrGetArry.Clear()
            For mcount = 1 To pdList.Count
                arrGetArry.Add(pdList(mcount), Nothing, Nothing, Nothing)
            Next
        Next
        found = False
        xzsl = pdzhcyp.Count
        Randomize()
        xjCount = New Collection
        strCyPath = Nothing
        For szIndex = 1 To xzsl '-----循环
NextArty2:
            ' The same rounding gives indexes 1 to xzsl, and when xzsl is 1 the only index is 1.
            dhindex = Rnd() * (xzsl - 1) + 1  '随机选取
            If xjCount.Contains(dhindex) Then
                GoTo NextArty2
            Else
                xjCount.Add(dhindex, dhindex, Nothing, Nothing)
            End If

            cyChang = Right(pdzhcyp(dhindex), 1) '接龙下一个成语
            For mcount = 1 To pdxzlb.Count
                xjList = pdxzlb(mcount)
                If cyChang = Mid(xjList, 1, 1) AndAlso InStr(pdzhcyp(dhindex), xjList) = 0 Then
                    found = True
                    strCyPath = pdzhcyp(dhindex) & xjList
                    Exit For
                End If
            Next
            If found Then
                Exit For
            End If
        Next
        Sub_Main.MeNet.ProgressBar1.Value = 80
        If Not found Then
            GoTo CYhx2
        End If
        '----------
        '---成语解码
        CyjlStr = Nothing
        ' With no commas, the five idioms make 20 characters, which GetXwxsC reduces to 15.
        For szIndex = 1 To strCyPath.Length / 4
            xjList = Mid(strCyPath, (szIndex - 1) * 4 + 1, 4)
            xjList = ModFunction.DcJmJmZf(xjList, 2, Sub_Main.YSMM)
            CyjlStr &= xjList
        Next
        Sub_Main.MeNet.mnuPlay.Enabled = False
        Sub_Main.MeNet.mnuStop.Enabled = False

        '--------------------
        Bcfsz.Clear()
        pdxzlb.Clear()
        xjCount.Clear()

        '--------------------
        Return CyjlStr
    End Function
    '-----根据组词生成方式得到记录集  
    Private Function GetJlcl(ByVal jlsd As Short, ByVal strK As String, ByRef arrFind As ArrayList) As Boolean
        ' Grows a chain from strK into arrFind, one idiom per step, for up to jlsd steps after the
        ' first idiom, so between 1 and jlsd + 1 idioms are added. It returns False with a message
        ' when strK starts no idiom, when Bcfsz cannot be built, or when a chosen idiom ends in a
        ' character that starts none; idioms added before that stay in arrFind.
        Dim collBcfP As Collection, findData As Boolean, xjPy, zjStr, pdys As String
        Dim seekZj As String = Nothing
        Dim m, szIndex, seekLsCy, dhindex, seekIndex As Integer, dhsj, jlindex As Short
        '------------------
        Randomize()
        ' SzcySz, the sorted first-character array from GetBcfCysz, must already exist, because
        ' this lookup runs before the Bcfsz check below.
        seekLsCy = System.Array.IndexOf(SzcySz, strK)
        If seekLsCy = -1 Then
            Sub_Main.MeNet.RichTextBox1.Text = "没有找到，请另选字！"
            Return False
        End If
        If Bcfsz.Count = 0 Then '-----判断是否已加载常用汉字
            collBcfP = New Collection
            findData = GetBcfCysz(collBcfP, True)
            If Not findData Then
                Sub_Main.MeNet.RichTextBox1.Text = "没有找到，请另选字！"
                Return False
            End If
        End If
        '-----确定关键汉字的查找范围
        dhindex = seekLsCy + 300
        If dhindex > SzcySz.Length - 1 Then
            dhindex = SzcySz.Length - 1
        End If
        '-----首次做判断
        zjStr = Nothing
        jlindex = 0
        For szIndex = seekLsCy To dhindex
            zjStr = SzcySz(szIndex)
            If zjStr <> strK Then
                Exit For
            End If
            jlindex += 1
        Next
        For seekIndex = 1 To jlindex
            ' Up to jlindex random picks are made from the run, stopping at the first idiom whose
            ' fourth character is in Bcfsz; if none qualifies, the last pick is used anyway.
            dhsj = seekLsCy + Int(Rnd() * jlindex)
            seekZj = Szcy(dhsj)
            xjPy = Mid(seekZj, 4, 1)
            If Bcfsz.Contains(xjPy) Then
                Exit For
            End If
        Next
        arrFind.Add(seekZj)
        '----------深度查找(太耗时，送此时需显示窗体更显示进度)
        pdys = LCase(Mid(Trim(Sub_Main.MeNet.RichTextBox1.Text), 2, 1))
        ' Each step follows the last character of the previous idiom. An idiom already in arrFind
        ' ends the chain.
        For m = 1 To jlsd '使用预查数据（序号递增）
            findData = False
            ' The next idiom must start with the current idiom's fourth character, so neighbouring
            ' idioms share that character.
            xjPy = Mid(seekZj, 4, 1) '获取成语第四个字有否在常用字中
            seekLsCy = System.Array.IndexOf(SzcySz, xjPy)
            If seekLsCy = -1 Then '-----不包含第四字（已精简）
                ' pdys, the second character of RichTextBox1's trimmed text in lower case, chooses
                ' the message; h selects the ring-specific one.
                If pdys = "h" Then
                    Sub_Main.MeNet.RichTextBox1.Text = "请另选字或增大接龙深度！"
                Else
                    Sub_Main.MeNet.RichTextBox1.Text = "没有找到，请另选字！"
                End If
                Sub_Main.MeNet.Cursor = System.Windows.Forms.Cursors.Arrow
                Return False
            End If

            '-----搜索
            dhindex = seekLsCy + 300
            jlindex = 0
            If dhindex > SzcySz.Length - 1 Then
                dhindex = SzcySz.Length - 1
            End If
            For szIndex = seekLsCy To dhindex
                zjStr = SzcySz(szIndex)
                If zjStr <> xjPy Then
                    Exit For
                End If
                jlindex += 1
            Next
            '----------随机选择
            For seekIndex = 0 To jlindex * 3
                dhsj = seekLsCy + Int(Rnd() * jlindex)
                seekZj = Szcy(dhsj)
                xjPy = Mid(seekZj, 4, 1)
                If Bcfsz.Contains(xjPy) Then
                    findData = True
                    Exit For
                End If
            Next
            '-------
            If arrFind.Contains(seekZj) Then Exit For
            arrFind.Add(seekZj)
            ' When no draw qualified, the last drawn idiom is still added, and the chain ends
            ' after it.
            If Not findData Then
                Exit For
            End If
        Next
        Return True
    End Function

    '----------得出常用字数组，并返回汉子表集合
    Friend Function GetBcfCysz(ByRef collBcf As Collection, ByVal checkSl As Boolean) As Boolean
        ' Needs at least 100 idioms in Szcy. It sorts Szcy in place, puts each idiom's first
        ' character into SzcySz at the same index, and sets Bcfsz to the characters that both
        ' start and end some idiom. collBcf receives every distinct first character and, when
        ' checkSl is True, is then set to Bcfsz itself.
        Dim XzCount As Collection, zjIndex, parIndex As String, i As Integer, bcfItem As Object
        If Szcy Is Nothing OrElse Szcy.Length < 100 Then
            Return False
        End If
        ' Sorting puts idioms with the same first character next to each other, which the +300
        ' scan windows in GetJlcl, CyjlHx and CyjlHx2 rely on.
        Array.Sort(Szcy) '排序
        XzCount = New Collection
        Bcfsz = New Collection
        ReDim SzcySz(Szcy.Length - 1)
        For i = 0 To Szcy.Length - 1
            zjIndex = Mid(Szcy(i), 1, 1)
            parIndex = Mid(Szcy(i), 4, 1)
            SzcySz(i) = zjIndex
            If Bcfsz.Contains(zjIndex) = False Then
                Bcfsz.Add(zjIndex, zjIndex, Nothing, Nothing)
                collBcf.Add(zjIndex, zjIndex, Nothing, Nothing)
            End If
            ' XzCount collects every fourth character, so the pass below can remove the first
            ' characters that no idiom ends with.
            If Not XzCount.Contains(parIndex) Then
                XzCount.Add(parIndex, parIndex, Nothing, Nothing)
            End If
        Next
        '--------清除非重复汉字
        For Each bcfItem In Bcfsz
            If Not XzCount.Contains(bcfItem) Then
                Bcfsz.Remove(bcfItem)
            End If
        Next
        If checkSl Then
            collBcf = Bcfsz
        End If
        XzCount.Clear()
        Return True
    End Function

    '----------得到成语字谜
    Friend Sub GetCymf()
        ' Builds a 16-character puzzle in WordInfor. It uses four idioms that share no character,
        ' each holding one character of a randomly picked idiom at the same position; each idiom
        ' has its own colour and that shared position has a fifth one. Columns 0 to 2 of the 16
        ' rows are then shuffled, column 4 keeps the original order, and row 16 is set to zeros.
        Dim XzCount As ArrayList, rndColl As Collection, cyistr, pickColors(), pdxzCy, cyMm As String
        Dim cyChang As Integer, pdys, pdStr, xjpan As String, xzArr(,) As String
        Dim m, szIndex, jlsl, seekIndex, dhzs As Integer, addGz As Integer, Bhzm() As Char
        '-------------------------------------------
        ReDim WordInfor(16, 4)
        pdStr = ""
        Randomize()
        ' Szcy must already be loaded; otherwise the sub stops with a message.
        If Sub_Main.Szcy Is Nothing Then
            Sub_Main.MeNet.RichTextBox1.Text = "意外中止！"
            Exit Sub
        End If
        dhzs = Sub_Main.Szcy.Length - 1
        Dim wyys() As String = New String() {"255,0,0", "0,255,0", "61,114,235", "255,255,0", "0,255,255", "255,0,255", "19,180,177"}
        ReDim pickColors(4)
        pdys = Nothing
        szIndex = 0
        ' Draws 5 different colours out of the 7 in wyys. pdys records the drawn indexes as
        ' digits, which works because the indexes run 0 to 6 and each is a single digit.
        While True
            seekIndex = Int(Rnd() * wyys.Length)
            If InStr(pdys, seekIndex.ToString) <= 0 Then
                pdys = pdys & seekIndex.ToString
                pickColors(szIndex) = wyys(seekIndex)
                szIndex += 1
                If szIndex > 4 Then
                    Exit While
                End If
            End If
        End While
        Sub_Main.MeNet.ProgressBar1.Value = 15
        '------------
        XzCount = New ArrayList
        While True
            seekIndex = Int(Rnd() * dhzs)
            pdxzCy = Mid(Sub_Main.Szcy(seekIndex), 1, 4)

            ' cyChang, from 1 to 4, is the position the chosen idioms must share with pdxzCy's
            ' characters in order: the first chosen idiom has pdxzCy's first character at that
            ' position, and so on.
            cyChang = Int(Rnd() * 4 + 1)
            For seekIndex = 0 To 3
                ' For each character, the first idiom in Szcy order is taken that has it at
                ' position cyChang, is not yet chosen, and shares no character with the idioms
                ' already chosen (pdStr). Fewer than four finds start over with a new random
                ' idiom.
                For jlsl = 0 To UBound(Sub_Main.Szcy)
                    cyistr = Mid(Sub_Main.Szcy(jlsl), 1, 4)
                    xjpan = Mid(Sub_Main.Szcy(jlsl), 5)
                    If Mid(cyistr, cyChang, 1) = pdxzCy.Chars(seekIndex) Then '-----从字源找到
                        If XzCount.IndexOf(cyistr & xjpan) = -1 Then '从查询结果中移除重复的
                            Dim bxlcy As Char() = cyistr.ToCharArray
                            If pdStr.IndexOfAny(bxlcy) = -1 Then
                                pdStr &= cyistr
                                XzCount.Add(cyistr & xjpan)
                                Exit For
                            End If
                        End If
                    End If
                Next
            Next
            If XzCount.Count >= 4 Then
                ' fy0 keeps the shared position, 1 to 4.
                fy0 = cyChang
                Exit While
            Else
                XzCount.Clear()
                pdStr = ""
            End If
        End While
        Sub_Main.MeNet.ProgressBar1.Value = 25
        '-------4个成语 m行索引，
        m = 0
        For seekIndex = 0 To 3
            cyMm = Mid(XzCount(seekIndex), 1, 4)
            cyMm = ModFunction.DcJmJmZf(cyMm, 2, Sub_Main.YSMM)
            Bhzm = cyMm.ToCharArray
            For addGz = 0 To 3 '形成16格列车，播放时随机播放
                WordInfor(m, 0) = Bhzm(addGz)  '汉字（分行的好处是可以打乱）
                WordInfor(m, 1) = m
                ' The character at the shared position gets pickColors(4), and the others take
                ' their idiom's colour, m \ 4; for example, m = 6 belongs to the second idiom and
                ' uses pickColors(1).
                If addGz = cyChang - 1 Then
                    WordInfor(m, 2) = pickColors(4)
                Else
                    WordInfor(m, 2) = pickColors(m \ 4)
                End If
                ' Column 4 joins the rest of the stored record after its first four characters
                ' with the decoded idiom.
                WordInfor(m, 4) = Mid(XzCount(seekIndex), 5) & cyMm  '返回密码一遍查询
                m += 1
            Next
            If m >= 15 Then
                Exit For
            End If
            Sub_Main.MeNet.ProgressBar1.Value = 25 + (seekIndex + 1) * 5
        Next
        '------输出成语目的
        rndColl = New Collection
        ReDim xzArr(15, 3)
        m = 0
        ' Draws the 16 row indexes in random order without repeats, checking each against rndColl,
        ' which is keyed by the index text.
        While True
            seekIndex = Int(Rnd() * 16)
            If Not rndColl.Contains(seekIndex.ToString) Then
                rndColl.Add(seekIndex, seekIndex.ToString)
            Else
                Continue While
            End If
            xzArr(m, 0) = WordInfor(seekIndex, 0)
            xzArr(m, 1) = WordInfor(seekIndex, 1)
            xzArr(m, 2) = WordInfor(seekIndex, 2)
            xzArr(m, 3) = WordInfor(seekIndex, 4)
            Sub_Main.MeNet.ProgressBar1.Value = 45 + (m + 1) * 2
            m += 1
            If m > 15 Then
                Exit While
            End If
        End While
        Sub_Main.MeNet.ProgressBar1.Value = 80
        ' Only columns 0 to 2 are written back, so after the shuffle column 1 still gives each
        ' character's original row, and column 4 stays in the original order.
        For m = 0 To 15
            WordInfor(m, 0) = xzArr(m, 0)
            WordInfor(m, 1) = xzArr(m, 1)
            WordInfor(m, 2) = xzArr(m, 2)
        Next

        rndColl.Clear()
        XzCount.Clear()
        Sub_Main.MeNet.ProgressBar1.Value = 90
        WordInfor(16, 0) = 0
        WordInfor(16, 1) = 0
        WordInfor(16, 2) = 0
        WordInfor(16, 3) = 0
        pickColors = Nothing
        wyys = Nothing
        xzArr = Nothing
    End Sub

    '----------根据设定查找字库条件得到库记录集
    Public Function GetXwxsC() As Boolean
        ' Loads the four-character idioms without a full-width comma into Szcy, builds Bcfsz, gets
        ' a five-idiom ring from CyjlHx2, and turns it into 15 shuffled characters in
        ' FormGame.jlMj. Each jlMj row holds a character, its index among the kept characters as a
        ' string, and 0.
        Dim cysz() As Short, cysf() As String, cyXz As Collection, strCyZj As String, mcount As Integer
        Dim bcfOk, findData As Boolean, strMdbPath, tableName, addStr, splitZf As String
        Dim num As Short, zfIndex As Integer

        '-----------
        tableName = "hzck"
        strMdbPath = Sub_Main.DirPath & "data\hzck.mdb"
        splitZf = "，"
        addStr = ("select CM from " & tableName) & " where ( instr(CM,'" & splitZf & "' ) = 0 and len(CM)=4 )"
        ' If this leaves fewer than 100 idioms in Szcy, GetBcfCysz below returns False and so does
        ' this function.
        findData = ModSub.GetArrData(Szcy, strMdbPath, tableName, addStr)
        Sub_Main.MeNet.ProgressBar1.Value = 40

        cyXz = New Collection
        bcfOk = GetBcfCysz(cyXz, True)
        If Not bcfOk Then
            Return False
        End If
        Sub_Main.MeNet.ProgressBar1.Value = 55
        ' CyjlHx2 finds Bcfsz already filled and uses it, and it keeps searching until a ring is
        ' found.
        strCyZj = CyjlHx2()
        num = 0 '筛选器个数与数组游标值起，归零
        mcount = 0 '随机地址--归零
        ReDim cysz(14)
        ReDim cysf(14)
        Randomize()
        CyjlStr = "" '接龙字数归零
        ' Skipping every fourth position drops each idiom's last character, which is the next
        ' idiom's first character (for the closing idiom, the first idiom's first), so a
        ' 20-character ring leaves 15 characters for indexes 0 to 14.
        For zfIndex = 1 To strCyZj.Length '进行索引按位置分号判断
            If zfIndex Mod 4 <> 0 Then
                cysf(mcount) = Mid(strCyZj, zfIndex, 1) & mcount.ToString
                CyjlStr &= Mid(strCyZj, zfIndex, 1)
                ' Each character gets a random key from 1 to 1001, and sorting the keys with cysf
                ' as the item array shuffles the characters. cysf keeps the index after the
                ' character, so 'X12' gives the jlMj values 'X' and '12'.
                cysz(mcount) = CInt(Rnd() * 1000) + 1
                mcount += 1
            End If
        Next
        Sub_Main.MeNet.ProgressBar1.Value = 70
        Array.Sort(cysz, cysf)
        For mcount = 0 To 14
            FormGame.jlMj(mcount, 0) = Mid(cysf(mcount), 1, 1)
            FormGame.jlMj(mcount, 1) = Mid(cysf(mcount), 2)
            FormGame.jlMj(mcount, 2) = 0
        Next
        cysz = Nothing
        cysf = Nothing
        Sub_Main.MeNet.ProgressBar1.Value = 80
        Return True
    End Function

    ''传入关键字找到成语
    Friend Sub QwchCl(ByVal GjcLb As String)
        ' Searches CM for any character of GjcLb, four characters per query, merges the rows into
        ' WordInfor without duplicates, and shows them in the grid.
        Dim result As System.Collections.ArrayList, arrCount As Short
        Dim arrRow As Short, mcount, seekResult As Integer, strCyZj As String
        Dim strTable, strMdbPath, seekStr, addStr As String
        Dim findData As Boolean

        Sub_Main.MeNet.ProgressBar1.Visible = True
        Sub_Main.MeNet.ProgressBar1.Value = 1

        strTable = "hzck"
        If Sub_Main.MeNet.mnuTCBox.Text = "原库" Then
            strTable = "hzck"
        Else
            strTable = "cxjg"
        End If
        strMdbPath = Sub_Main.DirPath & "data\hzck.mdb"
        ' The key goes through DcJmJmZf in mode 1 before its characters are put into the queries.
        seekStr = ModFunction.DcJmJmZf(GjcLb, 1, Sub_Main.YSMM)

        Sub_Main.MeNet.ProgressBar1.Value = 10
        arrRow = seekStr.Length - 1
        addStr = Nothing
        result = New System.Collections.ArrayList
        ' mcount is also advanced inside the loop, so each query covers up to four characters; a
        ' 10-character key gives queries for 0-3, 4-7 and 8-9.
        For mcount = 0 To arrRow
            If mcount + 3 <= arrRow Then
                addStr = "select * from " & strTable & " where (instr(CM,'" & seekStr(mcount) & "') > 0 or instr(CM,'" & seekStr(mcount + 1) & "') > 0 Or instr(CM,'" & seekStr(mcount + 2) & "') > 0  or instr(CM,'" & seekStr(mcount + 3) & "') > 0  )"
                mcount += 3
            ElseIf mcount + 2 <= arrRow Then
                addStr = "select * from " & strTable & " where (instr(CM,'" & seekStr(mcount) & "') > 0 Or instr(CM,'" & seekStr(mcount + 1) & "') > 0 Or instr(CM,'" & seekStr(mcount + 2) & "') > 0  )"
                mcount += 2
            ElseIf mcount + 1 <= arrRow Then
                addStr = "select * from " & strTable & " where (instr(CM,'" & seekStr(mcount) & "') > 0 Or instr(CM,'" & seekStr(mcount + 1) & "') > 0   )"
                mcount += 1
            Else
                addStr = "select * from " & strTable & " where (instr(CM,'" & seekStr(mcount) & "') > 0)"
            End If

            findData = DataSeek(strMdbPath, strTable, addStr)
            If findData Then
                arrCount = MdbTable.Rows.Count
                If arrCount > 0 Then
                    For seekResult = 0 To arrCount - 1
                        MdbRow = MdbTable.Rows(seekResult)
                        ' Each row is flattened into one line of its first 11 fields joined by
                        ' commas, and identical lines from different queries are kept only once.
                        Dim hang As String = MdbRow(0) & "," & MdbRow(1) & "," & MdbRow(2) & "," & MdbRow(3) & "," & MdbRow(4) & "," & MdbRow(5) & "," & MdbRow(6) & "," & MdbRow(7) & "," & MdbRow(8) & "," & MdbRow(9) & "," & MdbRow(10)
                        If Not result.Contains(hang) Then result.Add(hang) '含两组字的词只加一次
                    Next
                    MdbTable.Dispose()
                    MdbRow.Delete()
                End If
            End If
            ' The bar rises by 3 per query and stops at 80.
            If Sub_Main.MeNet.ProgressBar1.Value < 80 Then
                Sub_Main.MeNet.ProgressBar1.Value += 3
            End If
        Next
        Sub_Main.MeNet.ProgressBar1.Value = 80

        arrCount = result.Count
        ' WordInfor gets one row per distinct result and 11 columns, filled by splitting each line
        ' at its commas.
        ReDim WordInfor(arrCount - 1, 10)
        seekResult = arrCount
        ' Here the grid is drawn for exactly the number of results, not for GetSeekData's minimum
        ' of 30 rows.
        DrawSpaceGrid(seekResult - 1, False)
        Sub_Main.MeNet.ProgressBar1.Value = 90

        For mcount = 0 To arrCount - 1
            strCyZj = result(mcount)
            Dim seekCyZj() As String = strCyZj.Split(",")
            WordInfor(mcount, 0) = seekCyZj(0)
            WordInfor(mcount, 1) = seekCyZj(1)
            WordInfor(mcount, 2) = seekCyZj(2)
            WordInfor(mcount, 3) = seekCyZj(3)
            WordInfor(mcount, 4) = seekCyZj(4)
            WordInfor(mcount, 5) = seekCyZj(5)
            WordInfor(mcount, 6) = seekCyZj(6)
            WordInfor(mcount, 7) = seekCyZj(7)
            WordInfor(mcount, 8) = seekCyZj(8)
            WordInfor(mcount, 9) = seekCyZj(9)
            WordInfor(mcount, 10) = seekCyZj(10)
        Next
        Sub_Main.MeNet.ProgressBar1.Value = 95
        ' seekResult is the number of results, and WriteChToGrid uses it as the end of the row
        ' range.
        WriteChToGrid(0, seekResult, "hzck")
        '-----------
        Sub_Main.MeNet.ProgressBar1.Value = 100
        Sub_Main.MeNet.RichTextBox1.Text = ("查到记录数：" & arrCount)
        If arrCount > 60 Then
            Sub_Main.MeNet.mnuTCBox.Enabled = True
        End If
        Sub_Main.MeNet.ProgressBar1.Value = 0
    End Sub

    '----------根据条件获取汉字目的记录集
    Friend Sub GetHyck(ByVal cxWay As String, ByVal cxKey As String)
        ' Turns the current CxFs mode and cxKey into a query on hzck or cxjg and passes it to
        ' GetSeekData. The 趣味 mode passes a string of characters to QwchCl instead, and 分类 only
        ' shows a notice. A mode that builds no query leaves seekStr empty, and no search runs.
        Dim cmLen As Short, seekStr, seekTable, strMdbPath, splitZf, pdxzCy As String
        Dim findOption, ranNum, arrCount As Integer

        Try
            ' Errors while setting the cursor and the progress bar are caught and ignored, so the
            ' search still runs.
            Sub_Main.MeNet.Cursor = New System.Windows.Forms.Cursor(Sub_Main.DhGb)
            Sub_Main.MeNet.ProgressBar1.Visible = True
            Sub_Main.MeNet.ProgressBar1.Value = 10
        Catch ex As Exception
        End Try
        '----------
        seekStr = Nothing

        seekTable = Nothing

        ' 原库 in mnuTCBox selects the base table hzck; any other text selects cxjg.
        If Sub_Main.MeNet.mnuTCBox.Text = "原库" Then
            seekTable = "hzck"
        Else
            seekTable = "cxjg"
        End If
        strMdbPath = Sub_Main.DirPath & "data\hzck.mdb"
        splitZf = "，"
        '========================================
        Select Case Sub_Main.CxFs
            '--音码-----------------------
            Case "音码"
                cxKey = LCase(Trim(cxKey))
                ' This is a prefix search on the sound code, with single quotes doubled so the key
                ' stays inside the SQL literal.
                seekStr = "select * from " & seekTable & " where (YM like '" & Replace(cxKey, "'", "''") & "%')"
                '------------记录号------------------
            Case "记录号" '=============记录号两处有关（取循环数范围，查询数据）
                ' Pages hold 32 IDs, page p the IDs (p-1)*32+1 to p*32. arrCount is the last page
                ' number: 100 records give 4, 96 records give 3.
                findOption = 32
                ranNum = Recodnum Mod findOption
                If ranNum = 0 Then
                    arrCount = Recodnum \ findOption
                Else
                    arrCount = Recodnum \ findOption + 1
                End If
                Select Case cxKey
                    Case "第一页"
                        ' The first page needs no lower bound, and 最后一页 below needs no upper
                        ' bound.
                        seekStr = ("select * from " & seekTable) & " where (ID <= " & findOption & ")"
                        curePage = 1
                    Case "上一页"
                        ' On page 1, seekStr stays empty and no query runs, so the grid keeps its
                        ' rows; 下一页 does the same on the last page.
                        If curePage > 1 Then
                            curePage -= 1
                            seekStr = ("select * from " & seekTable) & " where (ID > " & (curePage - 1) * findOption & " and ID<=" & curePage * findOption & ")"
                        End If
                    Case "下一页"
                        If curePage < arrCount Then
                            curePage += 1
                            seekStr = ("select * from " & seekTable) & " where (ID > " & (curePage - 1) * findOption & " and ID<=" & curePage * findOption & ")"
                        End If
                    Case "最后一页"
                        curePage = arrCount
                        seekStr = ("select * from " & seekTable) & " where (ID > " & (curePage - 1) * findOption & ")"
                    Case "指定页"
                        Try
                            ' Text that cannot be turned into a number throws and falls back to
                            ' page 1. Numbers are clamped to 1 to arrCount, so 9 with 4 pages
                            ' becomes 4.
                            curePage = InputBox("输入指定页", "指定页", 1)
                        Catch ex As Exception
                            curePage = 1
                        End Try
                        If curePage < 1 Then
                            curePage = 1
                        End If
                        If curePage > arrCount Then
                            curePage = arrCount
                        End If
                        If Val(curePage) < 1 OrElse Val(curePage) > arrCount Then
                            curePage = 1
                        End If
                        seekStr = ("select * from " & seekTable) & " where (ID > " & (curePage - 1) * findOption & " and ID<=" & curePage * findOption & ")"
                End Select
                '------------字数------------------
            Case "字数"
                cmLen = Val(cxKey)
                ' Lengths 1 to 10 match exactly; 11 or more matches every comma-free entry at
                ' least that long.
                If cmLen < 11 Then
                    seekStr = "select * from " & seekTable & " where (len(CM)= " & cmLen & " and instr(CM,'" & splitZf & "' ) = 0 )"
                Else
                    seekStr = "select * from " & seekTable & " where (len(CM) >= " & cmLen & " and instr(CM,'" & splitZf & "' ) = 0 )"
                End If
                '----------句子------------------
            Case "句子"
                ' The count is raised by one because the full-width comma counts in CM's length,
                ' so a key of 7 finds 8-character sentences including the comma; keys of 17 or
                ' more match that length or longer.
                cmLen = Val(cxKey) + 1
                If cmLen < 18 Then
                    seekStr = "select *  from " & seekTable & " where (len(CM)= " & cmLen & " and instr(CM,'" & splitZf & "' ) > 0 )"
                Else
                    seekStr = "select *  from " & seekTable & " where (len(CM)>= " & cmLen & " and instr(CM,'" & splitZf & "' ) > 0 )"
                End If
                '------------结构------------------
            Case "叠字"
                Select Case cxKey
                    Case "AA"
                        ' The patterns compare single characters with mid. For example, ABAC only
                        ' needs the first and third characters to match, while ABC needs all three
                        ' to differ.
                        seekStr = "select * from " & seekTable & " where ( len(CM)= 2  and mid(CM,1,1)= mid(CM,2 ,1) )"
                    Case "ABB"
                        seekStr = "select * from " & seekTable & " where ( len(CM)= 3  and mid(CM,2,1)= mid(CM,3 ,1) )"
                    Case "AAB"
                        seekStr = "select * from " & seekTable & " where ( len(CM)= 3  and mid(CM,1,1)= mid(CM,2 ,1) )"
                    Case "ABA"
                        seekStr = "select * from " & seekTable & " where ( len(CM)= 3  and mid(CM,1,1)= mid(CM,3 ,1) )"
                    Case "ABC"
                        seekStr = "select * from " & seekTable & " where ( len(CM)= 3  and mid(CM,3,1)<> mid(CM,2 ,1) and mid(CM,1,1)<> mid(CM,2 ,1) and mid(CM,1,1)<> mid(CM,3 ,1) )"
                    Case "AABC"
                        seekStr = "select * from " & seekTable & " where ( len(CM)= 4  and mid(CM,1,1)= mid(CM,2 ,1) and mid(CM,2,1)<> mid(CM,3 ,1) and mid(CM,3,1)<> mid(CM,4 ,1) )"
                    Case "ABAC"
                        seekStr = "select * from " & seekTable & " where ( len(CM)= 4  and mid(CM,1,1)= mid(CM,3 ,1) )"
                    Case "ABCA"
                        seekStr = "select * from " & seekTable & " where ( len(CM)= 4  and mid(CM,1,1)= mid(CM,4 ,1) )"
                    Case "ABBC"
                        seekStr = "select * from " & seekTable & " where ( len(CM)= 4  and mid(CM,2,1)= mid(CM,3 ,1) )"
                    Case "ABCB"
                        seekStr = "select * from " & seekTable & " where ( len(CM)= 4  and mid(CM,2,1)= mid(CM,4 ,1) )"
                    Case "ABCC"
                        seekStr = "select * from " & seekTable & " where ( len(CM)= 4  and mid(CM,3,1)= mid(CM,4 ,1)  and mid(CM,1,1)<> mid(CM,2 ,1) )"
                    Case "AABB"
                        seekStr = "select * from " & seekTable & " where ( len(CM)= 4  and mid(CM,1,1)= mid(CM,2 ,1)  and mid(CM,3,1) = mid(CM,4 ,1) )"
                End Select
                '------------结构------------------
            Case "结构"
                ' The structure is matched using the key's first two characters as a prefix of JG.
                seekStr = "select * from " & seekTable & " where (JG like '" & Mid(cxKey, 1, 2) & "%')"
                '-----------词性--------------
            Case "词性"
                ' Removing the backslashes and the mode's own name from the tree path leaves the
                ' part-of-speech label, and its length decides how many leading CX characters must
                ' match.
                pdxzCy = Sub_Main.MeNet.TreeView1.SelectedNode.FullPath()
                pdxzCy = Replace(pdxzCy, "\", "")
                pdxzCy = Replace(pdxzCy, Sub_Main.CxFs, "")
                Select Case pdxzCy.Length
                    Case 2
                        seekStr = "select * from " & seekTable & " where (mid(CX,1,1) = '" & Mid(pdxzCy, 1, 1) & "')"
                    Case 3
                        seekStr = "select * from " & seekTable & " where (mid(CX,1,1) = '" & Mid(pdxzCy, 1, 1) & "')"
                    Case 4
                        seekStr = "select * from " & seekTable & " where (mid(CX,1,4)=  '" & Mid(pdxzCy, 1, 4) & "')"
                    Case 5
                    Case 6
                        seekStr = "select * from " & seekTable & " where (mid(CX,1,6)= '" & Mid(pdxzCy, 1, 6) & "')"
                End Select
                '------------分类------------------
            Case "分类"
                Sub_Main.MeNet.RichTextBox1.Text = "还在建设中，敬请期待！"
                Sub_Main.MeNet.ProgressBar1.Value = 0
                Sub_Main.MeNet.Cursor = System.Windows.Forms.Cursors.Arrow
                Exit Sub
            Case "趣味"
                seekStr = Nothing
                Select Case cxWay
                    Case "动物类"
                        Select Case cxKey
                            Case "走兽类"
                                ' The 趣味 categories are lists of characters, and QwchCl finds
                                ' every entry that contains any one of them.
                                seekStr = "马麝熊骆豹豺狗狐狼鼠兔猴兽骡驴牛猪羊鹿象猫耗狮犬虎蝙"
                            Case "飞禽类"
                                seekStr = "鹰鹭莺鹬鸥鹦鹃鸦鹊燕麻鸟鹞鸡鸭凫鹅雁鸽乌鹤凤"
                            Case "昆虫类"
                                seekStr = "蜂蚊蝇虫蚤蚕蝉螂蚁蛾蜻蝎"
                            Case "爬游类"
                                seekStr = "鲸鱼鳅虾蟹龙蛇蜗蚌鳄龟蛙豚"
                        End Select
                    Case "植物类"
                        Select Case cxKey
                            Case "树木"
                                seekStr = "树木板橘枳樱林荆桑槐椿萱材竹菩李松柳"
                            Case "花草"
                                seekStr = "花草兰芙桂麦艾蕾苗蕙藕苞蕊萍菊菜"
                            Case "根叶果"
                                seekStr = "叶根枝芒瓜蒂果杏种茎枣梨桃梅"
                        End Select
                    Case "数字类"
                        Select Case cxKey
                            Case "零无半少空倍多"
                                seekStr = "零无半少空倍多"
                            Case "一单只孤独"
                                seekStr = "一单只孤独"
                            Case "二两三四五"
                                seekStr = "二两三四五"
                            Case "六七八九十"
                                seekStr = "六七八九十"
                            Case "百千万亿多"
                                seekStr = "百千万亿多"
                        End Select
                    Case "人体类"
                        Select Case cxKey
                            Case "头部"
                                seekStr = "毛发额面项颈咽唇脸头喉牙舌嘴口首脑眉眼目耳鼻"
                            Case "四肢"
                                seekStr = "肩臂手掌指腕肢腿脚膝足踵趾股"
                            Case "躯体"
                                seekStr = "肤皮胸心血肉体肝胆肺肠肚胃脐腹背腰骨肌"
                        End Select

                End Select
                QwchCl(seekStr)
                Exit Sub
        End Select
        ' A Nothing string compares equal to an empty one, so both skip the query.
        If seekStr <> Nothing Then
            Sub_Main.MeNet.ProgressBar1.Value = 20
            GetSeekData(strMdbPath, seekTable, seekStr)
        End If
    End Sub

    '----------获取满足条件的数据并填入数组和显示于表格
    Friend Sub GetSeekData(ByVal strData As String, ByVal tableName As String, ByVal strSql As String)
        ' Runs strSql, reports the row count, enables menu items by count, copies the rows into
        ' WordInfor in a shape chosen by CxFs and tableName, and writes them to the grid. hfck
        ' results are IDs, which are looked up in the full hzck table.
        Dim seekResult As Boolean, arrCount As Short
        Dim arrRow, seekData, wordRow, rowTotal, seekCount, seekIndex As Integer
        seekResult = DataSeek(strData, tableName, strSql)
        Sub_Main.MeNet.ProgressBar1.Value = 30
        If seekResult Then
            arrCount = MdbTable.Rows.Count
            If Sub_Main.CxFs = "记录号" Then
                Sub_Main.MeNet.RichTextBox1.Text = ("查到记录数：" & arrCount) & "   当前页码：" & curePage
            Else
                Sub_Main.MeNet.RichTextBox1.Text = ("查到记录数：" & arrCount)
            End If

            ' Saving is offered only when there are more than five rows.
            If arrCount > 5 Then
                Sub_Main.MeNet.mnuSave.Enabled = True
            Else
                Sub_Main.MeNet.mnuSave.Enabled = False
            End If
            ' More than 60 rows enables mnuTCBox when the base table is searched, and mnuGxjg
            ' otherwise; the 娱乐 and 英语 modes never enable either here, and mnuGxjg is disabled for
            ' 60 rows or fewer.
            If Sub_Main.MeNet.mnuTCBox.Text = "原库" Then
                If arrCount > 60 Then
                    If CxFs <> "娱乐" AndAlso CxFs <> "英语" Then
                        Sub_Main.MeNet.mnuTCBox.Enabled = True
                    End If
                End If
            Else
                If arrCount <= 60 Then
                    Sub_Main.MeNet.mnuGxjg.Enabled = False
                Else
                    If CxFs <> "娱乐" AndAlso CxFs <> "英语" Then
                        Sub_Main.MeNet.mnuGxjg.Enabled = True
                    End If
                End If
            End If
            ' One result per grid row, never fewer than 30 rows.
            arrRow = arrCount
            If arrRow < 30 Then
                arrRow = 30
            End If
            ModSub.DrawSpaceGrid(arrRow - 1, False)
            Sub_Main.MeNet.ProgressBar1.Value = 40
            If Sub_Main.CxFs = "英语" Then
                If tableName = "zhck" Then
                    ' zhck rows are copied as five columns. DBNull in columns 1, 3 and 4 becomes
                    ' Nothing, and columns 0 and 2 are copied as they are.
                    ReDim WordInfor(arrCount - 1, 4)
                    For seekData = 0 To arrCount - 1
                        MdbRow = MdbTable.Rows(seekData)
                        WordInfor(seekData, 0) = MdbRow(0)
                        If Not IsDBNull(MdbRow(1)) Then
                            WordInfor(seekData, 1) = MdbRow(1)
                        Else
                            WordInfor(seekData, 1) = Nothing
                        End If
                        WordInfor(seekData, 2) = MdbRow(2)
                        If Not IsDBNull(MdbRow(3)) Then
                            WordInfor(seekData, 3) = MdbRow(3)
                        Else
                            WordInfor(seekData, 3) = Nothing
                        End If
                        If Not IsDBNull(MdbRow(4)) Then
                            WordInfor(seekData, 4) = MdbRow(4)
                        Else
                            WordInfor(seekData, 4) = Nothing
                        End If
                    Next
                ElseIf tableName = "cyyy" Then
                    ReDim WordInfor(arrCount - 1, 1)
                    For seekData = 0 To arrCount - 1
                        MdbRow = MdbTable.Rows(seekData)
                        ' The two cyyy columns are swapped, so WordInfor column 0 takes the row's
                        ' second field.
                        WordInfor(seekData, 0) = MdbRow(1)
                        WordInfor(seekData, 1) = MdbRow(0)
                    Next
                Else
                    ReDim WordInfor(arrCount - 1, 1)
                    For seekData = 0 To arrCount - 1
                        MdbRow = MdbTable.Rows(seekData)
                        WordInfor(seekData, 0) = MdbRow(0)
                        WordInfor(seekData, 1) = MdbRow(1)
                    Next
                End If
                MdbTable.Dispose()
                MdbRow.Delete()
                Sub_Main.MeNet.ProgressBar1.Value = 60
            Else
                '-----文字处理/搜索文字
                Sub_Main.MeNet.mnuTCBox.Enabled = True
                ReDim WordInfor(arrCount - 1, 10)
                If tableName = "hzck" OrElse tableName = "cxjg" Then
                    For seekData = 0 To arrCount - 1
                        MdbRow = MdbTable.Rows(seekData)
                        WordInfor(seekData, 0) = MdbRow(0)
                        WordInfor(seekData, 1) = MdbRow(1)
                        WordInfor(seekData, 2) = MdbRow(2)
                        WordInfor(seekData, 3) = MdbRow(3).ToString()
                        WordInfor(seekData, 4) = MdbRow(4).ToString()
                        WordInfor(seekData, 5) = MdbRow(5).ToString()
                        WordInfor(seekData, 6) = MdbRow(6).ToString()
                        WordInfor(seekData, 7) = MdbRow(7).ToString()
                        WordInfor(seekData, 8) = MdbRow(8).ToString()
                        WordInfor(seekData, 9) = MdbRow(9).ToString()
                        WordInfor(seekData, 10) = MdbRow(10).ToString()
                    Next
                    MdbTable.Dispose()
                    MdbRow.Delete()
                    Sub_Main.MeNet.ProgressBar1.Value = 60
                ElseIf tableName = "hfck" Then
                    Dim hbsz() As Integer
                    ReDim hbsz(arrCount - 1)
                    For seekData = 0 To arrCount - 1
                        Application.DoEvents()
                        MdbRow = MdbTable.Rows(seekData)
                        ' hfck rows hold only IDs, and they are sorted so the hzck scan below can
                        ' start at the smallest.
                        hbsz(seekData) = MdbRow(0)
                    Next
                    MdbTable.Dispose()
                    MdbRow.Delete()
                    System.Array.Sort(hbsz)
                    Sub_Main.MeNet.ProgressBar1.Value = 50
                    '------------
                    tableName = "hzck"
                    strData = Sub_Main.DirPath & "data\" & tableName & ".mdb"
                    ' Rows are ordered by ID, and the scan starts at row hbsz(0) - 1, which is the
                    ' row for ID hbsz(0) when IDs run 1, 2, 3 without gaps.
                    strSql = "select * from " & tableName & " Order By ID ASC"
                    seekResult = DataSeek(strData, tableName, strSql)
                    If seekResult Then
                        rowTotal = MdbTable.Rows.Count
                        For seekData = hbsz(0) - 1 To rowTotal - 1
                            MdbRow = MdbTable.Rows(seekData)
                            seekCount = MdbRow(0)
                            ' Only hzck rows whose ID is in the hfck list are copied, five columns
                            ' each, packed from row 0.
                            seekIndex = System.Array.IndexOf(hbsz, seekCount)
                            If seekIndex >= 0 Then
                                WordInfor(wordRow, 0) = seekCount
                                WordInfor(wordRow, 1) = MdbRow(1)
                                WordInfor(wordRow, 2) = MdbRow(2)
                                WordInfor(wordRow, 3) = MdbRow(3).ToString() '七彩系列等
                                WordInfor(wordRow, 4) = MdbRow(4).ToString() '返回密码一遍查询
                                wordRow += 1
                            End If
                            If wordRow > arrCount Then
                                Exit For
                            End If
                        Next
                        MdbTable.Dispose()
                        MdbRow.Delete()
                        hbsz = Nothing
                        Sub_Main.MeNet.ProgressBar1.Value = 70
                    End If
                End If
            End If
            If tableName = "cyyy" Then
                ' cyyy is passed on so that WriteChToGrid picks the Chinese font, and arrRow is at
                ' least 30.
                WriteChToGrid(0, arrRow, "cyyy")
            Else
                WriteChToGrid(0, arrRow, Nothing)

            End If
            Sub_Main.PictureTextImg = Nothing
            Sub_Main.MeNet.ProgressBar1.Value = 90
        Else
            ' This message is shown when DataSeek returns False.
            Sub_Main.MeNet.RichTextBox1.Text = "库中可能无此数据或解密失败！"
        End If
        If Sub_Main.CxFs = "音码" OrElse Sub_Main.CxFs = "词义" OrElse Sub_Main.CxFs = "词目" OrElse Sub_Main.CxFs = "记录号" Then
            Sub_Main.MeNet.mnuSeek.Enabled = True
        End If
        '----------
        Sub_Main.MeNet.ProgressBar1.Value = 100
        Sub_Main.MeNet.DataGridView1.Enabled = True
        Sub_Main.MeNet.Cursor = System.Windows.Forms.Cursors.Arrow
        Sub_Main.MeNet.ProgressBar1.Value = 0
    End Sub
    '----------搜寻一些东西
    Friend Sub SearchChAn(ByVal strKey As String)
        ' Builds a query from strKey for the current CxFs mode and runs it through GetSeekData at
        ' CxAzjg. The 成语接龙 mode starts CyjlXx or CyjlHx instead and returns without a query.
        Dim searchTab As String, SearchWayVal As Single
        Dim mdbPath, searchStrMdb, mjxx, gjcLb, zhck, pdFxle As String
        Dim sjh, count1, sPdong As Integer

        searchTab = "hzck"
        searchStrMdb = Nothing
        If Sub_Main.MeNet.mnuTCBox.Text = "原库" Then
            searchTab = "hzck"
        Else
            searchTab = "cxjg"
        End If
        mdbPath = Sub_Main.DirPath & "data\hzck.mdb"
        '====================================
        Select Case Sub_Main.CxFs
            '--音码-----------------------
            Case "音码"
                sjh = Val(strKey)
                ' A key with a positive numeric value is taken as a record ID, so '123' looks up
                ' ID 123, while 'zhong' is cut to the prefix 'zhon'.
                If sjh > 0 Then
                    searchStrMdb = "select * from " & searchTab & " where (ID = " & sjh & ")"
                Else
                    If Len(strKey) > 4 Then
                        strKey = Mid(strKey, 1, 4) '最大取四位音码查找
                    End If
                    strKey = LCase(strKey)
                    searchStrMdb = "select * from " & searchTab & " where (YM like '" & Replace(strKey, "'", "''") & "%')"
                End If
            Case "记录号" '=============记录号两处有关（取循环数范围，查询数据）
                searchStrMdb = "select * from " & searchTab & " where (ID = " & Val(strKey) & ")"
            Case "词目"
                gjcLb = Sub_Main.MeNet.TreeView1.SelectedNode.Text
                ' Maps the tree node text to a code: 1 to 4 mean one position, 0 the last
                ' character, -1 containment, a two-digit code a pair of positions, and 1234 a
                ' prefix of the whole key.
                Dim seRwey(,) As String = {{"任意个字", "1234"}, {"第一个字", "1"}, {"第二个字", "2"}, {"第三个字", "3"}, {"第四个字", "4"}, {"最后一字", "0"}, {"包含某字", "-1"}, {"第一二字", "12"}, {"第一三字", "13"}, {"第一四字", "14"}, {"第二三字", "23"}, {"第二四字", "24"}, {"第三四字", "34"}}
                For count1 = 0 To 12
                    If gjcLb = seRwey(count1, 0) Then
                        SearchWayVal = Val(seRwey(count1, 1))
                        Exit For
                    End If
                Next
                ' Codes up to 4 keep one key character, -1 and the pair codes keep two, and 1234
                ' keeps the whole key. A node that is not in the table leaves the code at 0, which
                ' is the last-character search.
                If SearchWayVal <= 4 Then
                    If SearchWayVal < 0 Then
                        strKey = Mid(strKey, 1, 2)
                    Else
                        strKey = Mid(strKey, 1, 1)
                    End If
                ElseIf SearchWayVal < 100 Then
                    strKey = Mid(strKey, 1, 2)
                End If
                strKey = ModFunction.DcJmJmZf(strKey, 1, Sub_Main.YSMM)
                Select Case SearchWayVal
                    Case 1234
                        searchStrMdb = "select * from " & searchTab & " where ( mid(CM,1," & strKey.Length & ")= '" & Replace(strKey, "'", "''") & "')"
                    Case 1, 2, 3, 4
                        searchStrMdb = "select * from " & searchTab & " where ( mid(CM," & SearchWayVal & ",1)= '" & Replace(strKey, "'", "''") & "')"
                    Case 0
                        searchStrMdb = "select * from " & searchTab & " where ( right(CM,1)= '" & Replace(strKey, "'", "''") & "')"
                    Case -1
                        searchStrMdb = "select * from " & searchTab & " where (instr(CM,'" & Replace(strKey, "'", "''") & "') > 0)"
                    Case 12, 23, 34
                        ' Adjacent pairs take their start from the code's first digit, so 23 gives
                        ' mid(CM,2,2).
                        sPdong = Val(Mid(SearchWayVal, 1, 1))
                        searchStrMdb = "select * from " & searchTab & " where ( mid(CM," & sPdong & ",2)= '" & Replace(strKey, "'", "''") & "')"
                    Case 13
                        ' Pairs that are not adjacent compare each key character with its own
                        ' position in CM.
                        searchStrMdb = "select * from " & searchTab & " where ( mid(CM,1,1)= '" & Replace(Mid(strKey, 1, 1), "'", "''") & "'  and mid(CM,3,1)= '" & Replace(Mid(strKey, 2, 1), "'", "''") & "')"
                    Case 14
                        searchStrMdb = "select * from " & searchTab & " where ( mid(CM,1,1)= '" & Replace(Mid(strKey, 1, 1), "'", "''") & "'  and mid(CM,4,1)= '" & Replace(Mid(strKey, 2, 1), "'", "''") & "')"
                    Case 24
                        searchStrMdb = "select * from " & searchTab & " where ( mid(CM,2,1)= '" & Replace(Mid(strKey, 1, 1), "'", "''") & "'  and mid(CM,4,1)= '" & Replace(Mid(strKey, 2, 1), "'", "''") & "')"
                End Select
                '--查找汉子的方式---------------------------------------
            Case "词义"
                '找到字库文件，跟换查找意意数据库
                searchTab = "hfck"
                mdbPath = Sub_Main.DirPath & "data\hfck.mdb"
                ' Meanings are stored in hfck and only IDs are selected; GetSeekData then looks
                ' those IDs up in hzck.
                searchStrMdb = "select ID from " & searchTab & " where (instr(CY, '" & Replace(strKey, "'", "''") & "' )>0)"
            Case "成语接龙"
                Sub_Main.MeGame.rnuBjzm.Enabled = False
                '----
                pdFxle = LCase(Trim(Mid(Sub_Main.MeNet.DataGridView1.CurrentCell.Value, 2, 1)))
                '----
                Sub_Main.MeNet.Cursor = New System.Windows.Forms.Cursor(Sub_Main.DhGb)
                Sub_Main.MeGame.Cursor = New System.Windows.Forms.Cursor(Sub_Main.DhGb)
                Sub_Main.MeNet.ProgressBar1.Visible = True
                Sub_Main.MeNet.ProgressBar1.Value = 2
                GetSjBjT()
                Sub_Main.MeNet.ProgressBar1.Value = 10
                '----
                If pdFxle = "x" OrElse pdFxle = "" Then
                    CyjlXx(strKey)
                ElseIf pdFxle = "h" Then
                    CyjlHx(strKey)
                End If
                Sub_Main.MeNet.mnuSeek.Enabled = True
                Sub_Main.MeGame.rnuJlzm.Enabled = True
                Sub_Main.MeNet.ProgressBar1.Value = 0
                Exit Sub
            Case "英语"
                Dim gjccy As String
                gjccy = Replace(strKey.ToLower, "'", "''")
                ' The levels of FormNet.treePath choose the database, the table and the word list.
                zhck = FormNet.treePath(1)
                Select Case zhck
                    Case "词缀"
                        mdbPath = Sub_Main.DirPath & "data\yycz.mdb"
                        gjcLb = FormNet.treePath(2)
                        Select Case gjcLb
                            Case "前缀"
                                searchTab = "yyqz"
                            Case "后缀"
                                searchTab = "yyhz"
                            Case "词根"
                                searchTab = "yycg"
                        End Select
                        ' An affix search matches the lower-cased key as a prefix of CM in the
                        ' table chosen by the second tree level.
                        searchStrMdb = "select CM,CY from " & searchTab & " where (CM like '" & gjccy & "%')"
                    Case "词汇"
                        mdbPath = Sub_Main.DirPath & "data\zhck.mdb"
                        searchTab = "zhck"
                        '
                        If FormNet.treePath(2) = "词意" Then
                            ' The key goes through DcJmJmZf in mode 1 before the containment test
                            ' on CY, and the jump to CxAzjg skips the word-list filter.
                            strKey = ModFunction.DcJmJmZf(strKey, 1, Sub_Main.YSMM)
                            searchStrMdb = "select CM,YB,CY,FJ,FJY from " & searchTab & " where (instr(CY,'" & Replace(strKey, "'", "''") & "') > 0)"
                            GoTo CxAzjg
                        End If
                        mjxx = Nothing
                        zhck = FormNet.treePath(3)
                        Select Case zhck
                            Case "小学英语"
                                gjcLb = FormNet.treePath(4)
                                Select Case gjcLb
                                    ' Each word list is one letter in the JC column, and a word
                                    ' can be in several lists, since the test is instr rather than
                                    ' equality.
                                    Case "小学一年级"
                                        mjxx = "A"
                                    Case "小学二年级"
                                        mjxx = "B"
                                    Case "小学三年级"
                                        mjxx = "C"
                                    Case "小学四年级"
                                        mjxx = "D"
                                    Case "小学五年级"
                                        mjxx = "E"
                                    Case "小学六年级"
                                        mjxx = "F"
                                End Select
                            Case "初中英语"
                                mjxx = "G"
                            Case "高中英语"
                                mjxx = "H"
                            Case "高考英语"
                                mjxx = "I"
                            Case "新概念英语"
                                gjcLb = FormNet.treePath(4)
                                Select Case gjcLb
                                    Case "新概念英语第一册"
                                        mjxx = "J"
                                    Case "新概念英语第二册"
                                        mjxx = "K"
                                    Case "新概念英语第三册"
                                        mjxx = "L"
                                    Case "新概念英语第四册"
                                        mjxx = "M"
                                End Select
                            Case "自考英语"
                                mjxx = "N"
                            Case "大学英语四级"
                                mjxx = "O"
                            Case "大学英语六级"
                                mjxx = "P"
                            Case "GRE英语"
                                mjxx = "Q"
                            Case "MBA英语"
                                mjxx = "R"
                            Case "托福英语"
                                mjxx = "S"
                            Case "雅思英语"
                                mjxx = "T"
                            Case "研究生考试英语"
                                mjxx = "U"
                            Case "职称英语"
                                ' The 5 set here is replaced when the fourth level names the A, B
                                ' or C list.
                                mjxx = "5"
                                Select Case FormNet.treePath(4)
                                    Case "职称英语A类"
                                        mjxx = "V"
                                    Case "职称英语B类"
                                        mjxx = "W"
                                    Case "职称英语C类"
                                        mjxx = "X"
                                End Select
                            Case "大学英语词组"
                                mjxx = "Y"
                            Case "全部"

                        End Select
                        ' 全部 drops the list filter and searches for the prefix in the whole table.
                        If FormNet.treePath(3) = "全部" Then
                            searchStrMdb = "select CM,YB,CY,FJ,FJY from " & searchTab & " where (CM like '" & gjccy & "%')"
                        Else
                            searchStrMdb = "select CM,YB,CY,FJ,FJY from " & searchTab & " where (CM like '" & gjccy & "%' and instr(JC,'" & mjxx & "') > 0)"
                        End If
                    Case "句子"
                        If FormNet.treePath(2) = "英语短句" Then
                            mdbPath = Sub_Main.DirPath & "data\yyjz.mdb"
                            ' Short English sentences match the key as a prefix of YY.
                            searchTab = "yydj"
                            '
                            searchStrMdb = "select * from " & searchTab & " where (YY like '" & gjccy & "%')"
                            GoTo CxAzjg
                        End If
                End Select
        End Select
        '-------------------------------------
CxAzjg:
        Sub_Main.MeNet.ProgressBar1.Value = 20
        GetSeekData(mdbPath, searchTab, searchStrMdb)
        Sub_Main.MeNet.mnuSeek.Enabled = True
    End Sub


    ''' <summary>
    ''' Joins data through ModFunction.DataJoin using the book name in strDictBook: 原库 selects the
    ''' book's own table and column CM, and any other setting selects the hyck1 table and column QT.
    ''' </summary>
    Friend Sub SeekChToList(ByVal strSql As String, ByVal strDictBook As String)
        Dim seekResult() As String, bzc As Boolean, indexZj As Short, strTable As String = Nothing
        If Sub_Main.MeNet.mnuTCBox.Text = "原库" Then
            strTable = "CM"
            bzc = ModFunction.DataJoin(strSql, strDictBook & ".mdb", strDictBook, "DB_PASSWORD_PLACEHOLDER" & strDictBook, 0, strTable)
        Else
            strTable = "QT"
            bzc = ModFunction.DataJoin(strSql, strDictBook & ".mdb", "hyck1", "DB_PASSWORD_PLACEHOLDER" & "hyck0", 0, strTable)
        End If
        If Not bzc Then
            Exit Sub
        End If
        indexZj = 0
        seekResult = Nothing
    End Sub

    '----写表查询内容
    Friend Sub WriteChToGrid(ByVal shStart As Short, ByVal shEnd As Short, ByVal tabname As String)
        '------
        If FormNet.myWeb0 IsNot Nothing Then
            FormNet.myWeb0.Visible = False
        End If

        ' Writes one column of WordInfor into grid rows shStart to shEnd - 1, stopping early when
        ' either the grid or the data runs out. The calls in this module pass shStart = 0, so grid
        ' row ik shows data row ik.
        Dim rowNum As Short, strTmp As String, ik As Short
        Dim columnh As Integer
        '中间表格依次写入数据
        Dim chEnd As Integer = Sub_Main.MeNet.DataGridView1.RowCount - 1

        Application.DoEvents()
        Select Case Sub_Main.CxFs

            Case "音乐词展" '------------音乐词展--------------------------------------------------
                ' 音乐词展 data is counted as two columns per row, so Length / 2 - 1 is its last row.
                Dim seekNum As Integer = Sub_Main.WordInfor.Length / 2 - 1
                For ik = shStart To shEnd - 1
                    rowNum += 1
                    If ik > chEnd OrElse shStart + ik > seekNum Then  '--------搜索结果较少（<16）
                        Exit For
                    End If
                    '- - - - - - - - - - - - - - - - - - - - -
                    Sub_Main.MeNet.DataGridView1.Rows(ik).Cells(0).Value = Sub_Main.WordInfor(shStart + ik, 1)
                Next
            Case "英语"   '------------英语--------------------------------------------------
                If tabname = "cyyy" Then
                    Sub_Main.MeNet.DataGridView1.Font = New Font("宋体", 9)
                Else
                    Sub_Main.MeNet.DataGridView1.Font = New Font("Times New Roman", 9.5)
                End If
                ' For English, UBound of the first dimension is the last row.
                columnh = UBound(Sub_Main.WordInfor)
                For ik = shStart To shEnd - 1
                    rowNum += 1
                    If ik > chEnd OrElse shStart + ik > columnh Then  '--------搜索结果较少（<16）
                        Exit For
                    End If
                    Sub_Main.MeNet.DataGridView1.Rows(ik).Cells(0).Value = Sub_Main.WordInfor(shStart + ik, 0)
                Next
            Case Else
                Sub_Main.MeNet.DataGridView1.Font = New Font("宋体", 9)
                If Sub_Main.CxFs = "收藏本" Then
                    ' 收藏本 counts every element as a row. Other modes assume 11 columns, so 40 rows
                    ' (440 elements) give 39 as the last index.
                    columnh = Sub_Main.WordInfor.Length - 1
                Else
                    columnh = Sub_Main.WordInfor.Length / 11 - 1
                End If
                For ik = shStart To shEnd - 1
                    rowNum += 1
                    If ik > chEnd OrElse shStart + ik > columnh Then  '--------搜索结果较少（<16）
                        Exit For
                    End If
                    '- - - - - - - - - - - - - - - - - - - - -
                    If Sub_Main.CxFs = "收藏本" Then
                        strTmp = Sub_Main.WordInfor(shStart + ik, 0)
                    Else
                        ' The text shown is column 2 after DcJmJmZf in mode 2.
                        strTmp = ModFunction.DcJmJmZf(Sub_Main.WordInfor(shStart + ik, 2), 2, Sub_Main.YSMM) '汉字
                    End If
                    Sub_Main.MeNet.DataGridView1.Rows(ik).Cells(0).Value = strTmp
                Next
        End Select
        columnh = (rowNum + 1) * Sub_Main.MeNet.DataGridView1.RowTemplate.Height
        ' Clearing CurrentCell leaves no row selected after the refill.
        Sub_Main.MeNet.DataGridView1.CurrentCell = Nothing
        If Sub_Main.CxFs <> "音乐词展" AndAlso Sub_Main.CxFs <> "英语" Then
            ' The hint replaces the count only when the text box is visible and the case of DMT
            ' with a network link does not apply.
            If Sub_Main.DmtmsYN <> "DMT" OrElse Not Sub_Main.NetLinkYN Then
                '----(3) 判断并在文本框中写入记录数
                If Sub_Main.MeNet.RichTextBox1.Visible = True Then
                    Sub_Main.MeNet.RichTextBox1.Text = "点击表格中的词句可查看解释。"
                End If
            End If
        End If
        Sub_Main.MeNet.mnuJyc.Enabled = False
        Sub_Main.MeNet.mnuFyc.Enabled = False
        '----(4) 使表格有效
        Sub_Main.MeNet.DataGridView1.Enabled = True
        Sub_Main.MeNet.ProgressBar1.Value = 0
    End Sub

    '----------
    Public Function GetHyzj() As String
        ' Finds a saying in hyzj that contains the current word (Word.Cm after DcJmJmZf mode 1)
        ' and returns a random match after mode 2, or Nothing when DataSeek fails.
        Dim findData As Boolean, addStr, strCcb, tableName, zjText As String
        Dim jlh, SearchQyjl As Short
        '-------------------------------------------------
        zjText = ModFunction.DcJmJmZf(Sub_Main.Word.Cm, "1", Sub_Main.YSMM) '解密多字
        addStr = "select ZJ from hyzj where (instr(ZJ,'" & Replace(zjText, "'", "''") & "' ) > 0 )"
        strCcb = Sub_Main.DirPath & "data\hyzj.mdb"
        tableName = "hyzj"
        findData = ModSub.DataSeek(strCcb, tableName, addStr)
        If findData Then
            SearchQyjl = Sub_Main.MdbTable.Rows.Count  '查找获得的记录总数
            Randomize()
            ' Int(Rnd() * count) gives a row from 0 to count - 1.
            jlh = Int(Rnd() * SearchQyjl) '定待查询的第几条记录
            Sub_Main.MdbRow = Sub_Main.MdbTable.Rows(jlh)  '取得数据集中的第几条记录
            zjText = Sub_Main.MdbRow(0)
            zjText = ModFunction.DcJmJmZf(zjText, "2", Sub_Main.YSMM)
            Sub_Main.MdbTable.Dispose()
            Sub_Main.MdbRow.Delete()
            Return zjText
        Else
            Return Nothing
        End If
    End Function

    '----------得到随机汉子之句
    Public Function GetSjHyzj() As String
        ' Works like GetHyzj without the word filter, so any saying in hyzj can be returned;
        ' column 0 of select * is used.
        Dim findData As Boolean, addStr, strCcb, tableName, zjText As String
        Dim jlh, SearchQyjl As Short
        '-------------------------------------------------
        addStr = "select * from hyzj "
        strCcb = Sub_Main.DirPath & "data\hyzj.mdb"
        tableName = "hyzj"
        findData = ModSub.DataSeek(strCcb, tableName, addStr)
        If findData Then
            SearchQyjl = Sub_Main.MdbTable.Rows.Count  '查找获得的记录总数
            Randomize()
            jlh = Int(Rnd() * SearchQyjl) '定待查询的第几条记录
            Sub_Main.MdbRow = Sub_Main.MdbTable.Rows(jlh)  '取得数据集中的第几条记录
            zjText = Sub_Main.MdbRow(0)
            zjText = ModFunction.DcJmJmZf(zjText, "2", Sub_Main.YSMM)
            Sub_Main.MdbTable.Dispose()
            Sub_Main.MdbRow.Delete()
            Return zjText
        Else
            Return Nothing
        End If
    End Function

    '----------
    Public Function CyFc(ByVal cy As String, ByRef fcjg() As String) As Boolean
        ' Splits a meaning into parts: it removes up to two bracketed segments, strips word-class
        ' markers, and splits at full-width commas and semicolons. For example, 'n. 书，书本；' becomes
        ' ' 书', '书本' and an empty last part.
        If cy = "" OrElse cy = Nothing Then
            Return False
        End If
        ' Full-width brackets are first turned into ASCII ones, so one pair of searches handles
        ' both kinds.
        cy = Replace(cy, "（", "(")
        cy = Replace(cy, "）", ")")
        Dim k0, k1 As Integer, fc() As String
        Dim bracketPart As String, i As Integer
        k0 = InStr(cy, "(")
        k1 = InStr(cy, ")")
        ' A pair is removed only when ')' comes after '('. Replace removes every copy of that
        ' segment, and the second pass handles one more pair, so '(a)x(b)' becomes 'x'.
        If k1 > k0 AndAlso k0 > 0 Then
            bracketPart = Mid(cy, k0, k1 - k0 + 1)
            cy = Replace(cy, bracketPart, "")
        End If
        '----------
        k0 = InStr(cy, "(")
        k1 = InStr(cy, ")")
        If k1 > k0 AndAlso k0 > 0 Then
            bracketPart = Mid(cy, k0, k1 - k0 + 1)
            cy = Replace(cy, bracketPart, "")
        End If
        ' Markers are removed in list order, wherever they occur in the text; adv. and pron. go
        ' before the v. and n. they end with.
        Dim bcf() As String = New String() {"adv.", "pron.", "n.", "v.", "vt.", "vi.", "a.", "adj.", "ad.", "/", "interj.", "int.", "&", "的"}
        For i = 0 To UBound(bcf)
            cy = Replace(cy, bcf(i), "")
        Next
        ' Both separators are full-width characters, so ASCII commas stay inside a part.
        fc = cy.Split("，"c, "；"c)
        ' fcjg gets one entry per part, empty parts included.
        ReDim fcjg(UBound(fc))
        For i = 0 To UBound(fc)
            fcjg(i) = fc(i)
        Next
        Return True
    End Function
End Module
