Option Strict Off

Imports System.IO
Imports System.Data.OleDb

Module ModSub
    Private ReadOnly sjkSuo As New Object  '词库文件同时只解密一份

    ''' <summary>
    ''' 查询词典库，结果放入 MdbTable（每次新表），MdbRow 为首行。有结果才返回 True。
    ''' 库文件不在而有加密的同名 .db 时，先解密出临时库，读完删除。
    ''' </summary>
    Friend Function DataSeek(ByVal mdbPath As String, ByVal tableName As String, ByVal strSql As String) As Boolean
        MdbTable = New DataTable
        If strSql = Nothing Then Return False
        SyncLock sjkSuo
            Dim jmPath As String = Nothing
            Try
                If Not File.Exists(mdbPath) Then
                    Dim dbPath As String = Left(mdbPath, InStrRev(mdbPath, ".") - 1)
                    If Not File.Exists(dbPath & ".db") OrElse Not JmjmFile(dbPath & ".db", YSMM, "out") Then Return False
                    jmPath = dbPath & "me.db"
                    mdbPath = jmPath
                End If
                Dim ds As New DataSet
                Using myconn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password = YOUR_DB_PASSWORD;Data Source = " & mdbPath)
                    myconn.Open()
                    Using mycmd As New OleDbDataAdapter(strSql, myconn)
                        mycmd.Fill(ds, tableName)
                    End Using
                    myconn.Close()
                End Using
                MdbTable = ds.Tables(tableName)
                If MdbTable.Rows.Count = 0 Then Return False
                MdbRow = MdbTable.Rows(0)
                Return True
            Catch ex As Exception
                Return False
            Finally
                If jmPath IsNot Nothing AndAlso File.Exists(jmPath) Then File.Delete(jmPath)
            End Try
        End SyncLock
    End Function

    ''' <summary>查询结果的第一列读入数组</summary>
    Friend Function GetArrData(ByRef arrStr() As String, ByVal mdbPath As String, ByVal tableName As String, ByVal strSql As String) As Boolean
        If Not DataSeek(mdbPath, tableName, strSql) Then Return False
        ReDim arrStr(MdbTable.Rows.Count - 1)
        For i As Integer = 0 To MdbTable.Rows.Count - 1
            arrStr(i) = MdbTable.Rows(i)(0).ToString
        Next
        MdbTable.Dispose()
        Return True
    End Function

    ''' <summary>表格置为一列空行 0..lastRow；blnBt 为真时显示列标题</summary>
    Friend Sub DrawSpaceGrid(ByVal lastRow As Integer, ByVal blnBt As Boolean)
        With MeNet.DataGridView1
            .Rows.Clear()
            .ColumnCount = 1
            .Columns(0).Width = .Width - 10
            .ColumnHeadersVisible = blnBt
            If lastRow >= 0 Then .RowCount = lastRow + 1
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

    ''' <summary>播放 sound\ 下的音效；blnHt 为真时后台播放，否则播完再返回</summary>
    Friend Sub PlaySx2(ByVal strName As String, ByVal blnHt As Boolean)
        Try
            My.Computer.Audio.Play(DirPath & "sound\" & strName & ".wav", If(blnHt, AudioPlayMode.Background, AudioPlayMode.WaitToComplete))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>随机取网上音乐文件（见站点问题）</summary>
    Friend Function getMusicFile() As String
        Return Nothing
    End Function

    ''' <summary>迷你式、最简式显示（见多媒体问题）</summary>
    Friend Sub GetWbfs(ByVal strFs As String)
        DmtmsYN = strFs
        ModifyXml(DirPath & "data\config.xml", "是否多媒体", "title", strFs)
        MeNet.mnuCqbj.Enabled = False  '手工配置媒体只用于多媒体
    End Sub

    ''' <summary>保存当前词句的媒体配置（见手工配置媒体问题）</summary>
    Friend Sub SavePzwj()
    End Sub

    ''' <summary>读本站背景图名到 SjBackImgLb（见站点问题）</summary>
    Friend Sub GetSjBackImgName()
    End Sub

    ''' <summary>查找相似英语单词（见查询问题）</summary>
    Friend Sub SeekXsdc(ByVal strWord As String, ByRef arrStr() As String)
    End Sub
End Module
