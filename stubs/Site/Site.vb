' Stand-in for the program's web sites (www.wordsite.example, www.site.example, www.imgsource.example,
' www.musicdata.example, www.media-host.example, www.scores.example ...), which cannot be reached.
' It is an HTTP proxy on 127.0.0.1: the program reaches it through http_proxy, sends the absolute
' address, and gets the file <folder>\<host>\<path> (percent-encoded UTF-8 decoded), or 404.
' 用法：mono Site.exe 端口 文件夹
Option Strict Off

Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Module Zd
    Sub Main(ByVal args() As String)
        Ks(CInt(args(0)), args(1))
        Console.WriteLine("站点替身：127.0.0.1:" & args(0) & " ← " & args(1))
        Thread.Sleep(Timeout.Infinite)
    End Sub

    ''' <summary>在 127.0.0.1:port 开始应答（port 为0时取空闲端口），返回监听器</summary>
    Public Function Ks(ByVal port As Integer, ByVal wjj As String) As TcpListener
        Dim tl As New TcpListener(IPAddress.Loopback, port)
        tl.Start()
        Dim th As New Thread(Sub()
                                 Try
                                     Do
                                         Dim tc As TcpClient = tl.AcceptTcpClient()
                                         ThreadPool.QueueUserWorkItem(Sub() Yd(tc, wjj))
                                     Loop
                                 Catch ex As SocketException  '监听器已停
                                 End Try
                             End Sub)
        th.IsBackground = True
        th.Start()
        Return tl
    End Function

    '读请求行"GET http://主机/路径 HTTP/1.1"，答文件或404
    Private Sub Yd(ByVal tc As TcpClient, ByVal wjj As String)
        Using tc
            Dim ns As NetworkStream = tc.GetStream()
            Dim sr As New StreamReader(ns, Encoding.UTF8)
            Dim hs() As String = Split(sr.ReadLine(), " ")
            Do While sr.ReadLine() <> ""    '跳过请求头
            Loop
            Dim dz As New Uri(hs(1))
            Dim lj As String = dz.Host & Uri.UnescapeDataString(dz.AbsolutePath)
            Dim wj As String = Path.Combine(wjj, lj)
            Dim bt() As Byte = {}
            Dim zt As String = "404 Not Found"
            If File.Exists(wj) Then bt = File.ReadAllBytes(wj) : zt = "200 OK"
            Console.WriteLine(zt & "  " & lj)
            Dim tou() As Byte = Encoding.ASCII.GetBytes("HTTP/1.0 " & zt & vbCrLf & "Content-Length: " & bt.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
            ns.Write(tou, 0, tou.Length)
            ns.Write(bt, 0, bt.Length)
        End Using
    End Sub
End Module
