
''' <summary>程序按 Sub Main 的次序启动一次，各测试共用</summary>
Public Module Qd
    Private started As Boolean
    Public QdXx, QdMs As String   '启动后的提示与显示模式
    Public Sub Start()
        If started Then Return
        Sub_Main.Cshh()
        Sub_Main.MeNet.Show()
        Application.DoEvents()
        QdXx = MeNet.RichTextBox1.Text
        QdMs = DmtmsYN
        started = True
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
