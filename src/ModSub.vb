Option Strict Off

Imports System.IO
Imports System.Xml
Imports System.Data.OleDb

Module ModSub
    ''' <summary>
    ''' The decrypted temporary file has a fixed name per database, so the lock keeps one call from
    ''' deleting it while another is still reading.
    ''' </summary>
    Private ReadOnly sjkSuo As New Object  '词库文件同时只解密一份

    ''' <summary>
    ''' 查询词典库，结果放入 MdbTable（每次新表），MdbRow 为首行。有结果才返回 True。
    ''' 库文件不在而有加密的同名 .db 时，先解密出临时库，读完删除。csz 为 SQL 中 ? 的值。
    ''' </summary>
    Friend Function DataSeek(ByVal mdbPath As String, ByVal tableName As String, ByVal strSql As String, ByVal ParamArray csz() As Object) As Boolean
        ' A fresh empty table is assigned first, so on every failure path callers see an empty
        ' MdbTable rather than an earlier result.
        MdbTable = New DataTable
        If strSql = Nothing Then Return False
        SyncLock sjkSuo
            Dim jmPath As String = Nothing
            Try
                If Not File.Exists(mdbPath) Then
                    ' For "data\hzck.mdb" this checks "data\hzck.db". JmjmFile then writes
                    ' "data\hzckme.db", which is queried and later deleted.
                    Dim dbPath As String = Left(mdbPath, InStrRev(mdbPath, ".") - 1)
                    If Not File.Exists(dbPath & ".db") OrElse Not JmjmFile(dbPath & ".db", YSMM, "out") Then Return False
                    jmPath = dbPath & "me.db"
                    mdbPath = jmPath
                End If
                Dim ds As New DataSet
                Using myconn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password = YOUR_DB_PASSWORD;Data Source = " & mdbPath)
                    myconn.Open()
                    Dim mydc As New OleDbCommand(strSql, myconn)
                    For Each cs As Object In csz
                        ' OleDb parameters are positional, so csz must list values in the order
                        ' the "?" marks appear in strSql.
                        mydc.Parameters.AddWithValue("?", cs)
                    Next
                    Using mycmd As New OleDbDataAdapter(mydc)
                        mycmd.Fill(ds, tableName)
                    End Using
                    myconn.Close()
                End Using
                MdbTable = ds.Tables(tableName)
                ' When there are no rows, False is returned but MdbTable still holds the empty,
                ' column-shaped result, and MdbRow keeps its earlier value.
                If MdbTable.Rows.Count = 0 Then Return False
                MdbRow = MdbTable.Rows(0)
                Return True
            Catch ex As Exception
                Return False
            Finally
                ' Finally runs on every Return and exception, so the decrypted copy never outlives
                ' the query.
                If jmPath IsNot Nothing AndAlso File.Exists(jmPath) Then File.Delete(jmPath)
            End Try
        End SyncLock
    End Function

    ''' <summary>查询结果的第一列读入数组</summary>
    Friend Function GetArrData(ByRef arrStr() As String, ByVal mdbPath As String, ByVal tableName As String, ByVal strSql As String, ByVal ParamArray csz() As Object) As Boolean
        ' csz is passed on as the ParamArray array itself, so the parameters reach DataSeek
        ' unchanged. On failure arrStr is not touched.
        If Not DataSeek(mdbPath, tableName, strSql, csz) Then Return False
        ReDim arrStr(MdbTable.Rows.Count - 1)
        For i As Integer = 0 To MdbTable.Rows.Count - 1
            ' Only column 0 is kept, converted with ToString; DBNull becomes an empty string.
            arrStr(i) = MdbTable.Rows(i)(0).ToString
        Next
        MdbTable.Dispose()
        Return True
    End Function

    ''' <summary>表格置为一列空行 0..lastRow；blnBt 为真时显示列标题</summary>
    Friend Sub DrawSpaceGrid(ByVal lastRow As Integer, ByVal blnBt As Boolean)
        With MeNet.DataGridView1
            .AllowUserToAddRows = False
            .Rows.Clear()
            .ColumnCount = 1
            .Columns(0).Width = .Width - 10
            .ColumnHeadersVisible = blnBt
            ' A negative lastRow leaves the grid empty; otherwise lastRow + 1 blank rows are
            ' created.
            If lastRow >= 0 Then .RowCount = lastRow + 1
            ' Clearing CurrentCell leaves no row preselected after the rebuild.
            .CurrentCell = Nothing
        End With
    End Sub

    '根据类别填充树状视图：n 为0或无选中结点时作根结点，否则只添加一次到选中结点下
    Friend Sub fill_treeleaf(ByVal arraylb As System.Array, ByVal n As Byte)
        Dim tv As TreeView = MeNet.TreeView1
        Try
            For i As Integer = 0 To arraylb.Length - 1
                Dim tn As New TreeNode
                tn.Text = arraylb(i)
                ' Tags run consecutively from n. With n = 10 and three items, the tags are 10, 11,
                ' 12.
                tn.Tag = n + i
                If n = 0 OrElse tv.SelectedNode Is Nothing Then
                    tv.Nodes.Add(tn)
                ElseIf tv.SelectedNode.Nodes.Count < arraylb.Length Then
                    tv.SelectedNode.Nodes.Add(tn)
                End If
            Next i
        Catch ex As Exception
            MsgBox("节点载入错误！", MsgBoxStyle.Information, "提示")
        End Try
    End Sub

    ''' <summary>播放声音或音乐</summary>
    Friend Sub PlaySx(ByVal url As String)
        MyPlayer.URL = url
        MyPlayer.controls.play()
    End Sub

    ''' <summary>放词句的音乐，可暂停、停止</summary>
    Friend Sub PlayCjyy(ByVal url As String)
        If url = Nothing Then Exit Sub
        PlaySx(url)
        MeNet.mnuPlay.Enabled = True
        MeNet.mnuStop.Enabled = True
        ' The play item shows the pause image because playback has just started.
        MeNet.mnuPlay.Image = My.Resources.pause
    End Sub

    ''' <summary>播放 sound\ 下的音效；blnHt 为真时后台播放，否则播完再返回</summary>
    Friend Sub PlaySx2(ByVal strName As String, ByVal blnHt As Boolean)
        Try
            ' WaitToComplete blocks the caller until the sound ends; a missing or bad file is
            ' ignored silently.
            My.Computer.Audio.Play(DirPath & "sound\" & strName & ".wav", If(blnHt, AudioPlayMode.Background, AudioPlayMode.WaitToComplete))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>随机取网上音乐文件</summary>
    Friend Function getMusicFile() As String
        Dim yy() As String = Nothing
        If Not NetFileReadToArray("http://www.musicdata.example/AutoMv/data/器乐.txt", yy) Then Return Nothing
        Randomize()
        ' Int(Rnd() * Length) gives an index from 0 to Length - 1, so any listed line can be
        ' chosen; Trim removes surrounding spaces from the file name.
        Return "http://www.media-host.example/AutoMv/music/" & Trim(yy(Int(Rnd() * yy.Length)))
    End Function

    ''' <summary>迷你式、最简式显示</summary>
    Friend Sub GetWbfs(ByVal strFs As String)
        DmtmsYN = strFs
        ' The choice is persisted in the title attribute of the config node, so it survives a
        ' restart.
        ModifyXml(DirPath & "data\config.xml", "是否多媒体", "title", strFs)
        MeNet.mnuCqbj.Enabled = False  '手工配置媒体只用于多媒体
    End Sub

    ''' <summary>保存当前词句的媒体配置 image\名.tif</summary>
    Friend Sub SavePzwj()
        imgToXml()
    End Sub

    ''' <summary>读本站背景图名到 SjBackImgLb</summary>
    Friend Sub GetSjBackImgName()
        Dim mc() As String = Nothing
        If NetFileReadToArray("http://www.imgsource.example/telvivik/BackImg.txt", mc) Then
            SjBackImgLb.Clear()
            ' The list is replaced only after a successful download; on failure the previous names
            ' remain.
            SjBackImgLb.AddRange(mc)
        End If
    End Sub

    ''' <summary>查找相似英语单词：词库中前四个字母相同的单词</summary>
    Friend Sub SeekXsdc(ByVal strWord As String, ByRef arrStr() As String)
        If strWord = Nothing Then Exit Sub
        ' The Jet "%" wildcard matches any suffix, so "apple" searches "appl%". Words shorter than
        ' four characters use the whole word. When nothing matches, arrStr keeps its earlier
        ' contents.
        GetArrData(arrStr, DirPath & "data\zhck.mdb", "zhck", "select CM from zhck where (CM like ?)", Left(strWord, 4) & "%")
    End Sub
    ''' <summary>
    ''' 读当前词句的媒体配置 image\名.tif（imgToXml 所存）：背景、前景、参数、粒子、音乐与文字。无配置返回 False。
    ''' </summary>
    Friend Function ReadPzwj() As Boolean
        ' For English, "+", "(" and ")" are removed from the word to build the file name, so
        ' "look(at)+" becomes "lookat". Other modes use the numeric ID.
        Dim mc As String = If(CxFs = "英语", Word.cm.Replace("+", "").Replace("(", "").Replace(")", ""), CStr(Word.ID))
        Dim xmlFile As String = DirPath & "image\" & mc & ".xml"
        ' The .tif is handled as an archive. The XML read from the same folder is deleted in
        ' Finally, so only the archive stays in image\.
        If Not ClsZip.UnZipFile(DirPath & "image\" & mc & ".tif", DirPath & "image\") Then Return False
        Try
            Dim xd As New XmlDocument
            xd.Load(xmlFile)
            ' The imgInfor fields are: 0 background extension, 1–2 background counts and movement,
            ' 3 foreground extension, 4 foreground count, 5 "x,y", 6 "w,h", 7 foreground movement,
            ' 8 particle kind, 9 music URL, 10 user name.
            Dim tp() As String = xd.SelectSingleNode("/pic/imginfor").InnerText.Split("|"c)
            Dim wz() As String = xd.SelectSingleNode("/pic/cminfor").InnerText.Split("|"c)
            ' Each group of shared fields is changed between setting its lock flag and clearing
            ' it.
            BackLockYN = True
            BackImgBdPath = DirPath & "tempImg\" & mc & "." & tp(0)
            BackImg = getBackImgForXml(xmlFile)
            BackDhzs = Val(tp(1))
            BackMoveWay = Val(tp(2))
            FormGame.trbc = 0
            BackLockYN = False
            ForeLockYN = True
            ForeDhzs = Val(tp(4))
            ' An empty foreground extension means no foreground: its fields are skipped and
            ' ForeLockYN stays True.
            If tp(3) <> "" Then
                ForeImgBdPath = DirPath & "tempImg\" & mc & "q." & tp(3)
                ForeImg = getForeImgForXml(xmlFile)
                ForeImg0 = ForeImg
                fx = Val(tp(5).Split(","c)(0)) : fy = Val(tp(5).Split(","c)(1))
                fw = Val(tp(6).Split(","c)(0)) : fh = Val(tp(6).Split(","c)(1))
                ForeMoveWay = Val(tp(7))
                ForeLockYN = False
            End If
            PartLockYN = True
            PartName = Val(tp(8))
            Dim w As Single = MeGame.DisplayRectangle.Width, h As Single = MeGame.DisplayRectangle.Height
            Select Case PartName
                Case PartWay.flower : Call New DownPartImg With {.w0 = w, .h0 = h}.GetFlowerArr()
                Case PartWay.leaf : Call New DownPartImg With {.w0 = w, .h0 = h}.GetLeafArr()
                Case PartWay.snow : GetSnowArr(w, h)
                Case PartWay.rain : GetRainArr(w, h)
                Case PartWay.lover : GetHeartArr(w, h)
                Case PartWay.ball : GetBallArr(w, h)
                Case PartWay.fire : GetFireArr(w, h)
                Case PartWay.circle : GetHxBallArr(w, h)
            End Select
            ' After the particle arrays are built, particles stay locked only when PartName is
            ' PartWay.粒子.
            PartLockYN = (PartName = PartWay.粒子)
            PlayCjyy(tp(9))
            TextLockYN = True
            Word.userName = tp(10)
            If CxFs = "英语" Then
                '英语：cm|FormTitle|py|cy|zj|CyjlStr|x,y|Hxdm，py 中可含"|"
                Dim n As Integer = wz.Length - 8
                Word.cm = wz(0) : FormTitle = wz(1)
                Word.py = String.Join("|", wz, 2, n + 1)
                Word.cy = wz(n + 3) : Word.zj = wz(n + 4) : CyjlStr = wz(n + 5)
                FormGame.fsfjFW = New Point(Val(wz(n + 6).Split(","c)(0)), Val(wz(n + 6).Split(","c)(1)))
                Hxdm = wz(n + 7)
            Else
                Word.py = wz(0) : Word.cm = wz(1) : Word.cy = wz(2)
            End If
            TextLockYN = False
            Return True
        Catch ex As Exception
            ' Only the text and background locks are cleared here; the other flags keep whatever
            ' value they had when the exception occurred.
            TextLockYN = False : BackLockYN = False
            Return False
        Finally
            File.Delete(xmlFile)
        End Try
    End Function
End Module
