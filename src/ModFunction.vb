Option Strict Off

Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Xml
Imports Microsoft.Win32

Module ModFunction
    ''' <summary>
    ''' Lower bound of the character range that DcJmJmZf rotates within; code points from here up to
    ''' HzQs + HzGs - 1 are shifted, and every other character passes through unchanged.
    ''' </summary>
    Private Const HzQs As Integer = &H4E00  '汉字起点
    Private Const HzGs As Integer = 20902   '汉字个数

    ''' <summary>
    ''' 词目字段加解密：jmfs 为1时加密成库中存储形式，为2时解密。
    ''' 逐字在汉字区内替换，长度不变，其它字符（含"，"与","）不变。
    ''' </summary>
    Friend Function DcJmJmZf(ByVal strZf As String, ByVal jmfs As Integer, ByVal strMm As String) As String
        ' Nothing becomes an empty string, so callers can pass database fields directly without
        ' checking them first.
        If strZf Is Nothing Then Return ""
        Dim py As Integer = 0
        For Each c As Char In strMm
            py += AscW(c)
        Next
        ' The offset is the sum of the password's UTF-16 code units, reduced mod HzGs. Decoding
        ' uses HzGs - py, the inverse rotation. For password "A", py = 65 when encoding and 20837
        ' when decoding. When py is 0, decoding gives HzGs, which the later Mod folds back to no
        ' shift.
        py = py Mod HzGs
        If jmfs = 2 Then py = HzGs - py
        Dim sb As New StringBuilder(strZf.Length)
        For Each c As Char In strZf
            Dim n As Integer = AscW(c)
            ' Worked example with py = 65: the character at HzQs + 20900 gives (20900 + 65) Mod
            ' 20902 = 63, so it becomes HzQs + 63. Decoding gives (63 + 20837) Mod 20902 = 20900,
            ' which restores it.
            If n >= HzQs AndAlso n < HzQs + HzGs Then c = ChrW(HzQs + (n - HzQs + py) Mod HzGs)
            sb.Append(c)
        Next
        Return sb.ToString
    End Function

    ''' <summary>
    ''' 文件加解密：逐字节与密码异或。"out" 解密成 同名me.db，"in" 加密成 同名mi.mdb，放在原文件旁。
    ''' </summary>
    Friend Function JmjmFile(ByVal strPath As String, ByVal strMm As String, ByVal jmfs As String) As Boolean
        Try
            ' XOR with the repeating password bytes is its own inverse, so the same loop both
            ' encrypts and decrypts. Only the output name depends on jmfs.
            Dim bt() As Byte = File.ReadAllBytes(strPath)
            Dim mm() As Byte = Encoding.UTF8.GetBytes(strMm)
            For i As Integer = 0 To bt.Length - 1
                bt(i) = bt(i) Xor mm(i Mod mm.Length)
            Next
            ' The output sits beside the source, with the source's extension replaced. For
            ' example, "data\hzck.db" with "out" gives "data\hzckme.db". A path with no "." makes
            ' Left throw, which ends in the Catch and returns False.
            Dim strMc As String = Left(strPath, InStrRev(strPath, ".") - 1)
            If jmfs = "out" Then
                strMc &= "me.db"
            Else
                strMc &= "mi.mdb"
            End If
            File.WriteAllBytes(strMc, bt)
            Return True
        Catch ex As Exception
            ' Any failure, whether reading, an empty password byte array, or writing, gives False
            ' and leaves no partial result reported.
            Return False
        End Try
    End Function

    ''' <summary>读文本文件（GB2312）到数组</summary>
    Friend Function ReadFileToArray(ByVal strPath As String, ByRef arrStr() As String) As Boolean
        Try
            ' The whole file is decoded as GB2312 and split into lines; on any error arrStr keeps
            ' its earlier value.
            arrStr = File.ReadAllLines(strPath, Encoding.GetEncoding("gb2312"))
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>在词典库中查询，结果在 MdbTable 中</summary>
    Friend Function DataJoin(ByVal strSql As String, ByVal strMdb As String, ByVal tableName As String, ByVal strMm As String, ByVal n As Integer, ByVal strZd As String) As Boolean
        ' Only strSql, strMdb and tableName reach DataSeek, so the result lands in MdbTable and
        ' MdbRow as DataSeek documents.
        Return DataSeek(DirPath & "data\" & strMdb, tableName, strSql)
    End Function

    ''' <summary>文字在给定字体下的大小</summary>
    Friend Function GetWordSize(ByVal strWord As String, ByVal ft As Font) As SizeF
        ' A 1×1 bitmap exists only to supply a Graphics object for MeasureString; both are
        ' disposed after measuring.
        Using bmp As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(bmp)
            Return g.MeasureString(strWord, ft)
        End Using
    End Function

    ''' <summary>读网页代码，失败返回 Nothing</summary>
    Friend Function ReadWebCode(ByVal url As String) As String
        Try
            ' A five-second timeout keeps a dead network from blocking the caller for long. Every
            ' exception, including timeouts and HTTP errors, maps to Nothing, which is what
            ' NetLinked tests.
            Dim myre As HttpWebRequest = WebRequest.Create(url)
            myre.Timeout = 5000
            Using myres As HttpWebResponse = myre.GetResponse(), sr As New StreamReader(myres.GetResponseStream(), Encoding.UTF8)
                Return sr.ReadToEnd()
            End Using
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>读网上文本文件（按行）到数组</summary>
    Friend Function NetFileReadToArray(ByVal url As String, ByRef arrStr() As String) As Boolean
        Try
            Dim myre As HttpWebRequest = WebRequest.Create(url)
            myre.Timeout = 5000
            Using myres As HttpWebResponse = myre.GetResponse(), sr As New StreamReader(myres.GetResponseStream(), Encoding.Default)
                ' Splitting on CRLF and LF covers both line-ending styles, and RemoveEmptyEntries
                ' drops blank lines. A file with only blank lines therefore yields False.
                arrStr = sr.ReadToEnd().Split(New String() {vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            End Using
            Return arrStr.Length > 0
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>网络是否连通：读本站版本文件，得网络版本号</summary>
    Friend Function NetLinked() As Boolean
        Dim s As String = ReadWebCode("http://www.wordsite.example/telvivik/telvivik.txt")
        If s Is Nothing Then Return False
        ' Val takes the leading number of the response, so text that does not start with digits
        ' sets NetBbh to 0 and still counts as connected.
        NetBbh = Val(s)
        Return True
    End Function

    ''' <summary>读配置文件中节点的属性值，无此节点返回 Nothing</summary>
    Friend Function ReadXml(ByVal strFile As String, ByVal strNode As String, ByVal strAttr As String) As String
        Try
            Dim xd As New XmlDocument
            xd.Load(strFile)
            ' The XmlNode default indexer returns the first child element of the root with that
            ' name. Only direct children of the root are searched.
            Dim xe As XmlElement = xd.DocumentElement(strNode)
            If xe Is Nothing Then Return Nothing
            ' GetAttribute returns an empty string, not Nothing, when the element exists but lacks
            ' the attribute. Nothing therefore means only a missing element or a load error.
            Return xe.GetAttribute(strAttr)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>修改配置文件中节点的属性值 'FileName, section, key, value</summary>
    Friend Function ModifyXml(ByVal strFile As String, ByVal strNode As String, ByVal strAttr As String, ByVal strValue As String) As Boolean
        Try
            Dim xd As New XmlDocument
            xd.Load(strFile)
            Dim xe As XmlElement = xd.DocumentElement(strNode)
            If xe Is Nothing Then Return False
            xe.SetAttribute(strAttr, strValue)
            ' The whole document is written back over strFile; a missing node returns False before
            ' anything is saved.
            xd.Save(strFile)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Friend Function NodeHaveXml(ByVal strFile As String, ByVal strNode As String) As Boolean
        ' True whenever the element exists, even without a title attribute, because ReadXml
        ' returns "" in that case.
        Return ReadXml(strFile, strNode, "title") IsNot Nothing
    End Function

    ''' <summary>增加节点 &lt;strNode title="strValue"/&gt;</summary>
    Friend Function AddNodeXml(ByVal strFile As String, ByVal strNode As String, ByVal strValue As String) As Boolean
        Try
            Dim xd As New XmlDocument
            xd.Load(strFile)
            Dim xe As XmlElement = xd.CreateElement(strNode)
            xe.SetAttribute("title", strValue)
            ' No duplicate check is made. Adding an existing name creates a second element that
            ' ReadXml and ModifyXml never reach, since they take the first.
            xd.DocumentElement.AppendChild(xe)
            xd.Save(strFile)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>"R,G,B"（blnAlpha 为真时 "A,R,G,B"）转颜色</summary>
    Friend Function ColorStringToColor(ByVal strColor As String, ByVal blnAlpha As Boolean) As Color
        ' No validation is done: too few parts throws IndexOutOfRangeException, and components
        ' outside 0–255 make FromArgb throw. Both reach the caller.
        Dim s() As String = strColor.Split(","c)
        If blnAlpha Then Return Color.FromArgb(Val(s(0)), Val(s(1)), Val(s(2)), Val(s(3)))
        Return Color.FromArgb(Val(s(0)), Val(s(1)), Val(s(2)))
    End Function

    ''' <summary>取 lo..hi 的随机排列</summary>
    Friend Function GetSjs(ByVal lo As Integer, ByVal hi As Integer, ByRef arrSjs() As Short) As Boolean
        Randomize()
        ' The array is filled with lo..hi, then shuffled Fisher–Yates style from the top. With lo
        ' = 3 and hi = 5 the result is some order of 3, 4, 5. When hi = lo - 1 the array is empty
        ' and both loops are skipped.
        ReDim arrSjs(hi - lo)
        For i As Integer = 0 To hi - lo
            arrSjs(i) = lo + i
        Next
        For i As Integer = hi - lo To 1 Step -1
            ' j is drawn uniformly from 0..i, so each position is swapped with an equal-or-lower
            ' index once, giving each permutation equal chance.
            Dim j As Integer = Int(Rnd() * (i + 1))
            Dim t As Short = arrSjs(i) : arrSjs(i) = arrSjs(j) : arrSjs(j) = t
        Next
        Return True
    End Function

    ''' <summary>句子按"，""；"分行，返回最长行字数与换行数</summary>
    Friend Function WordToLine(ByVal strWord As String, ByRef maxLen As Short, ByRef lineCount As Short) As String
        ' A line break follows each full-width comma or semicolon. TrimEnd removes the break added
        ' after a final mark, so no empty last line appears. Example: "春眠不觉晓，处处闻啼鸟。" becomes two
        ' lines of 6 characters, so maxLen = 6 and lineCount = 1.
        Dim hs() As String = strWord.Replace("，", "，" & vbCrLf).Replace("；", "；" & vbCrLf).TrimEnd().Split(New String() {vbCrLf}, StringSplitOptions.None)
        maxLen = 0
        For Each h As String In hs
            If h.Length > maxLen Then maxLen = h.Length
        Next
        lineCount = hs.Length - 1
        Return Join(hs, vbCrLf)
    End Function

    ''' <summary>去掉词目中的标点符号</summary>
    Friend Function CmFh(ByVal strWord As String) As String
        ' Only these full-width marks are removed; ASCII punctuation stays in the word.
        For Each fh As String In New String() {"，", "。", "；", "！", "？", "、"}
            strWord = strWord.Replace(fh, "")
        Next
        Return strWord
    End Function

    ''' <summary>经字节数组读图片，文件不被锁定</summary>
    Friend Function GetImgForArray(ByVal strPath As String) As Bitmap
        Try
            ' The file is read into memory, so the file handle is closed at once. The MemoryStream
            ' is left open because a Bitmap needs its stream for its whole lifetime.
            Return New Bitmap(New MemoryStream(File.ReadAllBytes(strPath)))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>是否装有中文语音</summary>
    Friend Function zwyysc() As Boolean
        Try
            Dim rk As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Speech\Voices\Tokens")
            If rk Is Nothing Then Return False
            For Each s As String In rk.GetSubKeyNames
                Dim sx As RegistryKey = rk.OpenSubKey(s & "\Attributes")
                ' A voice counts when the Language value in its Attributes subkey contains "804".
                ' Missing keys or values, and any registry exception, lead to False.
                If sx IsNot Nothing AndAlso CStr(sx.GetValue("Language", "")).Contains("804") Then Return True
            Next
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' 注册检查：取本机机器码 Jqm。注册码由作者据机器码发放，本程序中无发放与校验服务，故始终未注册。
    ''' </summary>
    Friend Sub RegCheck()
        Dim md5 As Global.System.Security.Cryptography.MD5 = Global.System.Security.Cryptography.MD5.Create()
        Dim bt() As Byte = md5.ComputeHash(Encoding.UTF8.GetBytes(Environment.MachineName & Environment.ProcessorCount))
        ' The first 6 bytes of the MD5 of machine name plus processor count become 12 uppercase
        ' hex characters, with BitConverter's dashes removed.
        Jqm = BitConverter.ToString(bt, 0, 6).Replace("-", "")
        RegYN = False
    End Sub
End Module
