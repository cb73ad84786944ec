
''' <summary>程序按 Sub Main 的次序启动一次，各测试共用</summary>
Public Module Qd
    Private started As Boolean
    Public QdXx, QdMs As String   '启动后的提示与显示模式
    Public Sub Start()
        If started Then Return
        ' Start runs the program's startup only once, guarded by started, so every test can call
        ' it first and they share one shown MeNet form whatever order they run in.
        Sub_Main.Cshh()
        Sub_Main.MeNet.Show()
        Application.DoEvents()
        ' QdXx and QdMs keep the text box and DmtmsYN exactly as startup left them, because later
        ' calls such as Ss overwrite the text box.
        QdXx = MeNet.RichTextBox1.Text
        QdMs = DmtmsYN
        started = True
    End Sub

    '按路径依次选中树结点，如 "字数\2字"
    Public Sub Xz(ByVal lj As String)
        Dim jds As TreeNodeCollection = MeNet.TreeView1.Nodes
        ' Each segment is looked up only among the children of the node picked for the previous
        ' segment, e.g. "字数\2字" picks root 字数, then its child 2字. If several nodes share the text,
        ' the last one wins. If none match, tn stays Nothing and reading tn.Nodes throws.
        For Each m As String In lj.Split("\"c)
            Dim tn As TreeNode = Nothing
            For Each t As TreeNode In jds
                If t.Text = m Then tn = t
            Next
            MeNet.TreeView1.SelectedNode = tn
            Application.DoEvents()
            jds = tn.Nodes
        Next
    End Sub

    '在输入框输入后按搜索
    Public Sub Ss(ByVal s As String)
        MeNet.RichTextBox1.Text = s
        MeNet.mnuSeek.PerformClick()
        Application.DoEvents()
    End Sub

    '表格中的词句
    Public Function Jg() As List(Of String)
        Dim l As New List(Of String)
        For Each r As DataGridViewRow In MeNet.DataGridView1.Rows
            ' CStr turns an empty cell's Nothing into "", so blank rows, such as the grid's
            ' new-row line, are left out.
            If CStr(r.Cells(0).Value) <> "" Then l.Add(r.Cells(0).Value)
        Next
        Return l
    End Function

    '单击表格第 n 行
    Public Sub Dj(ByVal n As Integer)
        MeNet.DataGridView1.CurrentCell = MeNet.DataGridView1.Rows(n).Cells(0)
        ' Setting CurrentCell does not raise CellClick, so the protected OnCellClick is called by
        ' reflection for column 0 of row n. This makes the form's click handling run as if
        ' clicked.
        Dim m As Reflection.MethodInfo = GetType(DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        m.Invoke(MeNet.DataGridView1, New Object() {New DataGridViewCellEventArgs(0, n)})
    End Sub
End Module

Public Class StartTests
    <Fact>
    Public Sub StartShowsTitleAndTreeRootsOffline()
        Start()
        Assert.Equal("清词丽句 V 1", MeNet.Text)
        Assert.Equal(18, MeNet.TreeView1.Nodes.Count)
        Assert.Equal("结果库总", MeNet.TreeView1.Nodes(0).Text)
        Assert.Equal("英语", MeNet.TreeView1.Nodes(17).Text)
        Assert.False(NetLinkYN)
        Assert.Equal("当前网络存在问题！", QdXx)
        Assert.Equal("WB", QdMs)
    End Sub
End Class
