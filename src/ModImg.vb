' Saves and restores a scene card, picks falling-particle effects from the selected word, finds
' background and foreground pictures, and draws decorative text and particle sprites. A card is
' written by imgToXml as XML holding a pipe-separated settings field, a text field and Base64
' image nodes, then zipped; getBackImgForXml and getForeImgForXml rebuild the pictures from such
' XML. Background pictures come from a local folder, from the image server list in SjBackImgLb, or
' from a search page held in wyym, which SeekImageNew and Seek10BaiDuImg parse. The methods share
' the module-level images and coordinates, guarded by the flags BackLockYN, ForeLockYN,
' TextLockYN, SeekImgRun and the private seekBackImg and seekForeImg. Many of them run on their
' own threads, started from GetYlBackImg, GetSjBackImgAll, GetQpczWP and GetDlczWP.
Imports System.Xml
Imports System.IO
Imports System.Text
Imports System.Drawing.Drawing2D
Imports System.Threading
Imports System.Xml.XPath
Imports System.Management
Imports System.Web
Imports System.Collections.ObjectModel

Module ModImg
    ''' <summary>
    ''' True while DownMusicForeImg is downloading a foreground animation, so a second call skips
    ''' the download and uses the fallback picture.
    ''' </summary>
    Private seekForeImg As Boolean
    ''' <summary>
    ''' True while GetSjBackImg10 or Seek10BaiDuImg is filling tempImg; GetSjBackImgAll checks it so
    ''' it does not start a second filling thread.
    ''' </summary>
    Private seekBackImg As Boolean
    ''' <summary>
    ''' 将图片与各种属性保存到XML
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub imgToXml()
        ' Re-encodes the background file in its own format, adds the foreground from foreimgToXml,
        ' joins the settings and text into two pipe-separated strings, writes them as XML to the
        ' image folder, zips that file to a .tif path and deletes the XML. The outcome is reported
        ' only through MeNet's RichTextBox1 text.
        Dim bkImg As Image = Nothing
        Try
            Dim bt As Byte()
            Dim stf As String
            Dim j$
            Dim imgInfor As String
            '保存背景图片
            j = Nothing
            ' The background file is required. Without it the method reports failure and returns
            ' before any lock flag is changed.
            If File.Exists(BackImgBdPath) Then
                ' Image.FromFile keeps the file open until the image is disposed, which is why
                ' bkImg is disposed on both the success path and the Catch path.
                bkImg = Image.FromFile(BackImgBdPath.Replace("\", "/"))
                ' The suffix is the text after the last dot, in lower case. A path with no dot
                ' gives LastIndexOf -1, so the whole path becomes j, no Case matches, and the
                ' image is saved as PNG.
                j = BackImgBdPath.Substring(BackImgBdPath.LastIndexOf(".") + 1).ToLower
            Else
                Sub_Main.MeNet.RichTextBox1.Text = "保存失败!"
                Exit Sub
            End If
            Dim imgFormat As System.Drawing.Imaging.ImageFormat
            Select Case j
                Case "jpg"
                    imgFormat = System.Drawing.Imaging.ImageFormat.Jpeg
                Case "jpeg"
                    imgFormat = System.Drawing.Imaging.ImageFormat.Jpeg
                Case "gif"
                    imgFormat = System.Drawing.Imaging.ImageFormat.Gif
                Case "png"
                    imgFormat = System.Drawing.Imaging.ImageFormat.Png
                Case "tif", "tiff"
                    imgFormat = System.Drawing.Imaging.ImageFormat.Tiff
                Case "icon"
                    imgFormat = System.Drawing.Imaging.ImageFormat.Icon
                Case "bmp"
                    imgFormat = System.Drawing.Imaging.ImageFormat.Bmp
                Case Else
                    ' Extensions not in the list, such as ico, are saved as PNG.
                    imgFormat = System.Drawing.Imaging.ImageFormat.Png
            End Select
            ' The picture is decoded and re-encoded rather than copied byte for byte, so the
            ' Base64 text matches the chosen ImageFormat even when the file content differs from
            ' its extension.
            Dim ms As New MemoryStream()
            bkImg.Save(ms, imgFormat)
            bt = ms.ToArray
            Dim sz As String = Convert.ToBase64String(bt)
            ms.Close()
            '保存前景图片
            Dim foreImgStr As String = Nothing
            stf = Nothing
            ' The foreground is optional. When its file is missing, ForeDhzs becomes "0" and stf
            ' stays Nothing, so the foreground suffix field is empty. When present, the suffix is
            ' the last three characters of ForeImgWebPath, not of the local file.
            If File.Exists(ForeImgBdPath) Then
                foreImgStr = foreimgToXml()
                stf = Right(ForeImgWebPath, 3)
            Else
                ForeDhzs = "0"
            End If
            '保存文字
            Dim musicUrl As String = Nothing
            ' When CxFs is 英语, a player URL that contains "wordwma" is left out and the music
            ' field is empty. In every other mode the current URL is stored as is.
            If CxFs = "英语" Then
                If InStr(MyPlayer.URL, "wordwma") < 1 Then
                    musicUrl = MyPlayer.URL
                End If
            Else
                musicUrl = MyPlayer.URL
            End If
            Dim xmldoc As New XmlDocument()
            ' imgInfor holds 11 fields in a fixed order: background suffix, background frames,
            ' background move way, foreground suffix, foreground frames, "fx,fy", "fw,fh",
            ' foreground move way, PartName, music URL and user name. A '|' inside any value would
            ' add an extra field and shift the ones after it.
            imgInfor = j                              '背景图片文件后缀
            imgInfor &= "|" & BackDhzs.ToString       '|背景图片动画帧数
            imgInfor &= "|" & BackMoveWay         '|背景图片移动方式
            imgInfor &= "|" & stf                 '|前景图片|文件后缀
            imgInfor &= "|" & ForeDhzs.ToString  '|动画帧数
            imgInfor &= "|" & fx.ToString & "," & fy.ToString      '|坐标x,y
            imgInfor &= "|" & fw.ToString & "," & fh.ToString      '高宽
            imgInfor &= "|" & ForeMoveWay             '|移动方式
            imgInfor &= "|" & PartName                '|场景
            imgInfor &= "|" & musicUrl                '|音乐
            imgInfor &= "|" & Word.userName           '|名称
            ' TextLockYN stays True while the Word fields are read and the file is written. It is
            ' cleared after the save, or in the Catch block on failure.
            TextLockYN = True
            If CxFs = "英语" Then
                ' In 英语 mode the text field has eight '|' parts, from Word.cm through Hxdm, with
                ' the fsfjFW point written as "X,Y". In other modes it has only py, cm and cy.
                stf = Word.cm & "|" & FormTitle & "|" & Word.py & "|" & Word.cy & "|" & Word.zj & "|" & _
                  CyjlStr & "|" & FormGame.fsfjFW.X & "," & FormGame.fsfjFW.Y & "|" & Hxdm
            Else
                stf = Word.py & "|" & Word.cm & "|" & Word.cy
            End If
            '处理单角引号<>
            stf = Replace(stf, "<", "(")
            stf = Replace(stf, ">", ")")
            ' Angle brackets are first turned into parentheses, and SecurityElement.Escape then
            ' escapes the remaining XML-special characters in the two text fields. The image
            ' strings are Base64, whose alphabet has no XML-special characters. A Nothing
            ' foreImgStr concatenates as an empty foreimg element.
            xmldoc.LoadXml("<pic><imginfor>" & System.Security.SecurityElement.Escape(imgInfor) & "</imginfor>" & _
                           "<cminfor>" & System.Security.SecurityElement.Escape(stf) & _
                           "</cminfor><foreimg>" & foreImgStr & _
                           "</foreimg><photo>" & sz & "</photo></pic>")
            Dim xmlFile As String = Nothing
            ' In 英语 mode the file is named after Word.cm with '+', '(' and ')' removed, so
            ' "get(up)+" gives image\getup.xml. In other modes Word.ID names the file.
            If CxFs = "英语" Then
                Dim cm$
                cm = Word.cm
                cm = cm.Replace("+", "")
                cm = cm.Replace("(", "")
                cm = cm.Replace(")", "")
                xmlFile = DirPath & "image\" & cm & ".xml"
            Else
                xmlFile = DirPath & "image\" & Word.ID & ".xml"
            End If
            xmldoc.Save(xmlFile)
            BackLockYN = False
            TextLockYN = False
            '压缩XML文件
            Dim zipPath As String = Replace(xmlFile, ".xml", ".tif")
            Dim blv As Boolean = ClsZip.ZipFile(xmlFile, zipPath)
            '删除xml文件
            File.Delete(xmlFile)
            Sub_Main.MeNet.RichTextBox1.Text = "保存成功!"
            bkImg.Dispose()
        Catch ex As Exception
            ' Any failure in encoding, XML loading, saving or zipping lands here. The text lock is
            ' released and failure is reported.
            TextLockYN = False
            Sub_Main.MeNet.RichTextBox1.Text = "保存失败!"
            If bkImg IsNot Nothing Then bkImg.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' 将前景图片保存到XML
    ''' </summary>
    ''' <remarks></remarks>
    Friend Function foreimgToXml() As String
        ' Returns the foreground file as Base64 in the format named by its extension. Any error,
        ' such as a missing or unreadable file, returns Nothing, and imgToXml then writes an empty
        ' foreimg node.
        Try
            Dim bt As Byte()
            Dim ExpandName As String
            Dim imgFormat As System.Drawing.Imaging.ImageFormat
            Dim frImg As Image = Image.FromFile(ForeImgBdPath.Replace("\", "/"))
            ' Uses the same suffix rule as the background. An unlisted suffix selects
            ' ImageFormat.MemoryBmp here rather than PNG.
            ExpandName = ForeImgBdPath.Substring(ForeImgBdPath.LastIndexOf(".") + 1).ToLower
            Select Case ExpandName
                Case "jpg"
                    imgFormat = System.Drawing.Imaging.ImageFormat.Jpeg
                Case "jpeg"
                    imgFormat = System.Drawing.Imaging.ImageFormat.Jpeg
                Case "gif"
                    imgFormat = System.Drawing.Imaging.ImageFormat.Gif
                Case "png"
                    imgFormat = System.Drawing.Imaging.ImageFormat.Png
                Case "tif", "tiff"
                    imgFormat = System.Drawing.Imaging.ImageFormat.Tiff
                Case "icon"
                    imgFormat = System.Drawing.Imaging.ImageFormat.Icon
                Case "bmp"
                    imgFormat = System.Drawing.Imaging.ImageFormat.Bmp
                Case Else
                    imgFormat = System.Drawing.Imaging.ImageFormat.MemoryBmp
            End Select

            Dim ms As New MemoryStream()
            frImg.Save(ms, imgFormat)
            bt = ms.ToArray
            Dim sz As String = Convert.ToBase64String(bt)
            ms.Close()
            frImg.Dispose()
            ' The function result is set through the function name, so it is Nothing unless this
            ' line is reached.
            foreimgToXml = sz
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Friend Function getBackImgForXml(ByVal xmlFile As String) As Bitmap
        ' Rebuilds the background bitmap from /pic/photo. It also writes the picture to
        ' BackImgBdPath, but only when that path ends in jpg, jpeg, gif, png or bmp. A missing node or
        ' bad Base64 lands in the Catch and returns Nothing.
        Try
            Dim xmlDoc As New XmlDocument()
            xmlDoc.Load(xmlFile)
            '获得xml中图片节的值
            Dim xn As XmlNode = xmlDoc.SelectSingleNode("/pic/photo")
            Dim sz As String = xn.InnerText
            '由字符串生成流
            Dim ms1 As New MemoryStream(Convert.FromBase64String(sz))
            ' The rebuilt bitmap is returned to the caller, who owns it and must dispose it.
            Dim img1 As Image = New Bitmap(ms1)
            '图片写到硬盘中
            Dim s As String = Mid(BackImgBdPath, InStrRev(BackImgBdPath, ".") + 1).ToLower
            Select Case s
                Case "jpg"
                    img1.Save(BackImgBdPath.Replace("\", "/"), System.Drawing.Imaging.ImageFormat.Jpeg)
                Case "jpeg"
                    img1.Save(BackImgBdPath.Replace("\", "/"), System.Drawing.Imaging.ImageFormat.Jpeg)
                Case "gif"
                    img1.Save(BackImgBdPath.Replace("\", "/"), System.Drawing.Imaging.ImageFormat.Gif)
                Case "png"
                    img1.Save(BackImgBdPath.Replace("\", "/"), System.Drawing.Imaging.ImageFormat.Png)
                Case "bmp"
                    img1.Save(BackImgBdPath.Replace("\", "/"), System.Drawing.Imaging.ImageFormat.Bmp)
            End Select
            ms1.Close()
            sz = Nothing
            getBackImgForXml = img1
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Friend Function getForeImgForXml(ByVal xmlFile As String) As Bitmap
        ' Rebuilds the foreground bitmap from /pic/foreimg. The file is rewritten as GIF when
        ' ForeDhzs > 1 and in its own format otherwise, so ForeDhzs has to be set from the card
        ' before this call.
        Try
            Dim xmlDoc As New XmlDocument()
            xmlDoc.Load(xmlFile)
            '获得xml中图片节的值
            Dim xn As XmlNode = xmlDoc.SelectSingleNode("/pic/foreimg")
            ' A missing foreimg node leaves xn as Nothing, and a card saved without a foreground
            ' has an empty node. Empty Base64 decodes to zero bytes, which no Bitmap can be built
            ' from. In both cases the Catch returns Nothing.
            Dim sz As String = xn.InnerText
            '由字符串生成流
            Dim ms1 As New MemoryStream(Convert.FromBase64String(sz))
            Dim img1 As Image = New Bitmap(ms1)
            '图片写到硬盘中
            If ForeDhzs > 1 Then
                img1.Save(ForeImgBdPath.Replace("\", "/"), System.Drawing.Imaging.ImageFormat.Gif)
            Else
                ' The one-argument Save picks the encoder from the bitmap's decoded format, not
                ' from the extension of ForeImgBdPath.
                img1.Save(ForeImgBdPath.Replace("\", "/"))   '静态前景也写出，再保存时才有前景文件
            End If
            ms1.Close()
            getForeImgForXml = img1
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Picks a particle effect for Chinese text. The character groups are tested in a fixed order,
    ''' and the first group that shares any character with the selected cell wins.
    ''' </summary>
    Friend Sub GetZwPart()
        Dim rainTxt$
        Dim leafTxt$
        Dim snowTxt$
        Dim flowerTxt$
        Dim heartTxt$
        Dim jumpTxt$
        Dim fireTxt$
        Dim ballTxt$
        Dim cellTxt$
        Dim wiz%, hiz%

        wiz = MeGame.DisplayRectangle.Width
        hiz = MeGame.DisplayRectangle.Height
        rainTxt = "雨苦悲泪忧水哭"
        leafTxt = "叶风飘吹思秋树林"
        snowTxt = "雪寒冷冰霜冻死"
        flowerTxt = "花喜恋春笑瑰蕾"
        heartTxt = "心爱飞希情"
        fireTxt = "星火光"
        jumpTxt = "走奔跑步行舞"
        ballTxt = "梦影幻消天"
        ' Requires a current cell whose value converts to a non-empty String. A Nothing value
        ' leaves cellTxt as Nothing, and IndexOfAny would then throw.
        cellTxt = MeNet.DataGridView1.CurrentCell.Value
        Dim ts As Boolean = True
        ' Each group string is passed where a Char array is expected, so it acts as a set of
        ' single characters. For "春雨", 雨 is in the rain group, which is tested before the flower
        ' group that holds 春, so rain wins.
        If cellTxt.IndexOfAny(rainTxt) >= 0 Then
            PartName = PartWay.rain
            Call GetRainArr(wiz, hiz)
        ElseIf cellTxt.IndexOfAny(leafTxt) >= 0 Then
            Dim leaf As New DownPartImg
            If PartImgDown Then
                PartName = PartWay.leaf
                leaf.w0 = wiz
                leaf.h0 = hiz
                ' Leaf and flower sprites are built on a DownPartImg instance on a new thread. w0
                ' and h0 (and flowerWay) must be set before Start, because the thread reads them.
                Dim t0 As New Threading.Thread(AddressOf leaf.GetLeafArr)
                t0.Start()
            Else
                ' When PartImgDown is False, no effect starts and ts is False, so PartLockYN keeps
                ' its current value.
                ts = False
            End If
        ElseIf cellTxt.IndexOfAny(snowTxt) >= 0 Then
            PartName = PartWay.snow
            Call GetSnowArr(wiz, hiz)
        ElseIf cellTxt.IndexOfAny(flowerTxt) >= 0 Then
            Dim flower As New DownPartImg
            If PartImgDown Then
                PartName = PartWay.flower
                flower.w0 = wiz
                flower.h0 = hiz
                flower.flowerWay = 0
                Dim t0 As New Threading.Thread(AddressOf flower.GetFlowerArr)
                t0.Start()
            Else
                ts = False
            End If
        ElseIf cellTxt.IndexOfAny(heartTxt) >= 0 Then
            PartName = PartWay.lover
            Call GetHeartArr(wiz, hiz)
        ElseIf cellTxt.IndexOfAny(fireTxt) >= 0 Then
            PartName = PartWay.fire
            Call GetFireArr(wiz, hiz)
        ElseIf cellTxt.IndexOfAny(jumpTxt) >= 0 Then
            PartName = PartWay.circle
            Call GetHxBallArr(wiz, hiz)
        ElseIf cellTxt.IndexOfAny(ballTxt) >= 0 Then
            PartName = PartWay.ball
            Call GetBallArr(wiz, hiz)
        Else
            ts = False
        End If
        ' PartLockYN is cleared only after an effect's parameters were set or its thread started.
        If ts Then PartLockYN = False
        rainTxt = Nothing
        leafTxt = Nothing
        snowTxt = Nothing
        flowerTxt = Nothing
        heartTxt = Nothing
        fireTxt = Nothing
        jumpTxt = Nothing
        ballTxt = Nothing
    End Sub

    ''' <summary>
    ''' Picks a particle effect for English text. The whole lower-cased cell must equal a listed
    ''' word, so "rainy" or "rain drops" match nothing.
    ''' </summary>
    Friend Sub GetYwPart()
        Dim rainTxt() As String
        Dim leafTxt() As String
        Dim snowTxt() As String
        Dim flowerTxt() As String
        Dim heartTxt() As String
        Dim starTxt() As String
        Dim cellTxt$
        Dim wiz%, hiz%

        wiz = MeGame.DisplayRectangle.Width
        hiz = MeGame.DisplayRectangle.Height
        rainTxt = {"rain", "pain", "sad", "tears", "sentimental", "water", "crying"}
        leafTxt = {"leaf", "wind", "flying", "blew", "autumn", "woods", "go"}
        snowTxt = {"snow", "cold", "ice", "frost", "frozen", "death"}
        flowerTxt = {"flower", "feelings", "love", "think", "spring", "smile", "rose"}
        heartTxt = {"heart", "happy", "fly", "hope", "sky", "dream", "lover"}
        starTxt = {"star", "fire", "light"}
        cellTxt = MeNet.DataGridView1.CurrentCell.Value
        cellTxt = cellTxt.ToLower
        Dim ts As Boolean = False
        ' The lists are tried in order: rain, leaf, snow, flower, heart, star. Each later list
        ' runs only while ts is still False. Unlike GetZwPart, this method never changes
        ' PartLockYN.
        For i As Int32 = 0 To UBound(rainTxt)
            If cellTxt = rainTxt(i) Then
                PartName = PartWay.rain
                Call GetRainArr(wiz, hiz)
                ts = True
                Exit For
            End If
        Next
        If Not ts Then
            For i As Int32 = 0 To UBound(leafTxt)
                If cellTxt = leafTxt(i) Then
                    ' If PartImgDown is False, ts stays False and the search continues. No leaf
                    ' word appears in a later list, so no effect starts.
                    Dim leaf As New DownPartImg
                    If PartImgDown Then
                        PartName = PartWay.leaf
                        leaf.w0 = wiz
                        leaf.h0 = hiz
                        Dim t0 As New Threading.Thread(AddressOf leaf.GetLeafArr)
                        t0.Start()
                        ts = True
                        Exit For
                    End If
                End If
            Next
        End If
        If Not ts Then
            For i As Int32 = 0 To UBound(snowTxt)
                If cellTxt = snowTxt(i) Then
                    PartName = PartWay.snow
                    Call GetSnowArr(wiz, hiz)
                    ts = True
                    Exit For
                End If
            Next
        End If
        If Not ts Then
            For i As Int32 = 0 To UBound(flowerTxt)
                If cellTxt = flowerTxt(i) Then
                    Dim flower As New DownPartImg
                    If PartImgDown Then
                        PartName = PartWay.flower
                        flower.w0 = wiz
                        flower.h0 = hiz
                        flower.flowerWay = 0
                        Dim t0 As New Threading.Thread(AddressOf flower.GetFlowerArr)
                        t0.Start()
                    End If
                    ' ts is set True here even when PartImgDown is False, so a flower word ends
                    ' the search without any effect.
                    ts = True
                    Exit For
                End If
            Next
        End If
        If Not ts Then
            For i As Int32 = 0 To UBound(heartTxt)
                If cellTxt = heartTxt(i) Then
                    ' Heart words choose at random: Rnd() above 0.5 gives floating hearts, and
                    ' anything else gives rising bubbles.
                    Call Randomize()
                    If Rnd() > 0.5 Then
                        PartName = PartWay.lover
                        Call GetHeartArr(wiz, hiz)
                    Else
                        PartName = PartWay.ball
                        Call GetBallArr(wiz, hiz)
                    End If
                    ts = True
                    Exit For
                End If
            Next
        End If
        If Not ts Then
            For i As Int32 = 0 To UBound(starTxt)
                If cellTxt = starTxt(i) Then
                    PartName = PartWay.fire
                    Call GetFireArr(wiz, hiz)
                    ts = True
                    Exit For
                End If
            Next
        End If

        rainTxt = Nothing
        leafTxt = Nothing
        snowTxt = Nothing
        flowerTxt = Nothing
        heartTxt = Nothing
        starTxt = Nothing
    End Sub

    ''' <summary>
    ''' Starts a background change: the move way is set to fade-in and FormGame.trbc is reset before
    ''' the picture is fetched.
    ''' </summary>
    Friend Sub GetYlBackImg()
        BackMoveWay = BackMoveWayLb.淡入
        FormGame.trbc = 0
        If BackImgType = BackImgSelectType.百度图片 Then
            If Not SeekImgRun Then
                Dim wb As String
                Dim wyDz As String
                ' Word.cm is URL-encoded as UTF-8 and the whole result is upper-cased, so the
                ' percent escapes use upper-case hex. For example, "a b" encodes to "a+b" and
                ' becomes "A+B".
                wb = UCase(System.Web.HttpUtility.UrlEncode(Word.cm, System.Text.Encoding.GetEncoding("UTF-8")))
                wyDz = "http://www.google.com.hk/search?hl=zh-CN&newwindow=1&safe=strict&tbo=d&biw=1440&bih=711&site=imghp&tbm=isch&sa=1&q=" & wb
                ' Looks up the open form by the name "ImgBrows", and creates MeImg only when none
                ' is open.
                If System.Windows.Forms.Application.OpenForms("ImgBrows") Is Nothing Then
                    MeImg = New ImgBrows
                End If
                MeImg.WebBrowser1.Navigate(wyDz)
                ' wyym is cleared so that SeekImageNew and Seek10BaiDuImg return early until a new
                ' page text is stored.
                wyym = Nothing
            End If
        Else
            Dim cz As New Threading.Thread(AddressOf GetSjBackimgForMl)
            cz.Start()
        End If
    End Sub
    ''' <summary>
    ''' ' alp 的取值范围是0到255。
    ''' </summary>
    ''' <param name="inputImage"></param>
    ''' <param name="alp"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function DrawTransImage2(ByVal inputImage As Image, ByVal alp As Byte) As Image
        ' Copies the input, then sets the alpha byte of every non-transparent pixel to alp. Fully
        ' transparent pixels keep alpha 0. For alp 128, a pixel with alpha 255 becomes 128 and a
        ' pixel with alpha 0 stays 0. A Nothing or unreadable input returns Nothing.
        Dim alpImg As Bitmap = Nothing  ' alpImg 就是我们需要的透明图片
        Try
            alpImg = New Bitmap(inputImage)
        Catch ex As Exception
            Return Nothing
        End Try
        Dim i&
        Dim w&, h& '长宽
        w = alpImg.Width
        h = alpImg.Height
        Dim rect As Rectangle = New Rectangle(0, 0, w, h)
        ' The bits are locked in the bitmap's own PixelFormat. The four-byte step below assumes 32
        ' bits per pixel, with alpha as the fourth byte of each pixel.
        Dim bmpData As System.Drawing.Imaging.BitmapData = alpImg.LockBits(rect, System.Drawing.Imaging.ImageLockMode.ReadWrite, alpImg.PixelFormat)
        Dim ptr As IntPtr = bmpData.Scan0
        Dim bmpBytes As Integer = bmpData.Stride * h
        Dim rgbaValues(bmpBytes - 1) As Byte

        ' Stride times height covers every row, padding included, so the copy in and the copy back
        ' move the same block.
        System.Runtime.InteropServices.Marshal.Copy(ptr, rgbaValues, 0, bmpBytes)
        ' The loop ends at Length - 4, so i + 3 never passes the last byte.
        For i = 0 To rgbaValues.Length - 4 Step 4
            ' i + 3 是透明通道。
            If rgbaValues(i + 3) > 0 Then rgbaValues(i + 3) = alp
        Next
        System.Runtime.InteropServices.Marshal.Copy(rgbaValues, 0, ptr, bmpBytes)
        alpImg.UnlockBits(bmpData)
        Return alpImg
    End Function
    ''' <summary>
    ''' 获取软件收藏中的背景图
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub GetSjBackImg()
        ' Chooses a random background and copies it into BackImg. The image server is tried first,
        ' then a local myimage jpg, then the default picture. BackLockYN is held True from the
        ' start to the end.
        BackLockYN = True '锁住背景图
        '*********抓网页图片**********
        Dim bt As Bitmap
        Dim imgOK As Boolean
        If Not SjBackImgLb Is Nothing AndAlso SjBackImgLb.Count > 0 AndAlso NetLinkYN Then
            Dim n As Int32 = SjBackImgLb.Count - 1
            Randomize()
            ' n is Count - 1, so Int(Rnd() * n) lies between 0 and Count - 2. With a single entry,
            ' n is 0 and index 0 is used.
            Dim no As Int32 = Int(Rnd() * n)
            Dim imgUrl$
            imgUrl = "http://www.imgsource.example/source/imagezy/" & SjBackImgLb.Item(no) & ".jpg"
            Try
                Dim ch As Net.WebRequest = System.Net.WebRequest.Create(imgUrl)
                ch.Timeout = 6000
                Dim ss As Net.WebResponse = ch.GetResponse
                bt = New Bitmap(ss.GetResponseStream)
                ' Two clones are taken so that bt can be disposed while SjBackImg and BackImg keep
                ' their own copies.
                SjBackImg = bt.Clone
                BackImg = bt.Clone
                ch.Abort()
                ss.Close()
                bt.Dispose()
                imgOK = True
            Catch ex As Exception
                imgOK = False
            End Try
        Else
            imgOK = False
        End If

        If Not imgOK Then
            Dim tp As String
            tp = DirPath & "myimage\"
            If IO.Directory.Exists(tp) Then
                Randomize()
                Dim mc As ReadOnlyCollection(Of String)
                Dim ct As Int32
                mc = My.Computer.FileSystem.GetFiles(tp, FileIO.SearchOption.SearchTopLevelOnly, "*.jpg")
                ' The folder must hold at least three jpg files. Assigning Rnd() * (Count - 1) to
                ' an Int32 rounds it, giving 0 to Count - 1.
                If mc.Count >= 3 Then
                    ct = Rnd() * (mc.Count - 1)
                    Try
                        SjBackImg = New Bitmap(mc(ct))
                    Catch ex As Exception
                    End Try
                    ' imgOK is set True even if the Bitmap load failed. That leaves SjBackImg as
                    ' it was, and the Nothing test below then falls back to GetDefaultImg.
                    imgOK = True
                End If
            End If
            If Not imgOK Then GetDefaultImg()
        End If
        If Not SjBackImg Is Nothing Then
            BackImg = SjBackImg.Clone
        Else
            ' GetDefaultImg always assigns SjBackImg, so the Clone below has a source.
            GetDefaultImg()
            BackImg = SjBackImg.Clone
        End If
        BackLockYN = False
    End Sub
    ''' <summary>
    ''' 获取默认界面背景存图
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub GetDefaultImg()
        ' Falls back to a blank 800x500 bitmap when pic\telvivikFm0.jpg is missing, so SjBackImg is
        ' never Nothing after this call.
        Dim xxtp$
        ' New Bitmap(path) keeps the file open for as long as SjBackImg lives.
        xxtp = DirPath & "pic\telvivikFm0.jpg"
        If System.IO.File.Exists(xxtp) Then
            SjBackImg = New Bitmap(xxtp)
        Else
            SjBackImg = New Bitmap(800, 500)
        End If
    End Sub
    ''' <summary>
    ''' Never returns Nothing. A missing picture gives a blank 10x10 bitmap, so callers can read
    ''' Width, Height and frames without a null test.
    ''' </summary>
    Friend Function GetPicImg(ByVal imgName As String) As Bitmap
        Dim sPath As String = DirPath & "pic\" & imgName
        If IO.File.Exists(sPath) Then
            GetPicImg = New Bitmap(sPath)
        Else
            GetPicImg = New Bitmap(10, 10)
        End If
    End Function

    ''' <summary>
    ''' Fills tempImg with random background candidates named 1.jpg, 2.jpg and so on. Depending on
    ''' BackImgType, it copies from a local folder, starts the GetSjBackImg10 download thread, or
    ''' loads a search page into MeImg's browser.
    ''' </summary>
    Friend Sub GetSjBackImgAll()
        Dim sjCol As New Collection
        Dim nmc$, smc$
        Dim ct%, ps%
        Dim netImgYN As Boolean = False
        Randomize()
        ' ct is the next file number. The copy loops stop once ct reaches 20, so at most 19 files
        ' are written.
        ct = 1
        With MeNet
            If BackImgType = BackImgSelectType.照片图片目录 Then
                If IO.Directory.Exists(FormNet.sjbjDirectory) Then
                    Dim mnc As ReadOnlyCollection(Of String)
                    mnc = My.Computer.FileSystem.GetFiles(FormNet.sjbjDirectory, FileIO.SearchOption.SearchTopLevelOnly, "*.jpg")
                    For i As Int32 = 0 To mnc.Count - 1
                        ' Each pass picks a random file, and repeats are skipped through the
                        ' Collection keyed by path. The loop runs Count times, so fewer distinct
                        ' files than exist may be copied.
                        ps = Rnd() * (mnc.Count - 1)
                        smc = mnc(ps)
                        If Not sjCol.Contains(smc) Then
                            ' The Collection item is the number ct, and the key is the source path
                            ' used by Contains above.
                            sjCol.Add(ct, smc)
                            nmc = DirPath & "tempImg\" & ct.ToString & ".jpg"
                            Try
                                System.IO.File.Copy(smc, nmc, True)
                                ct += 1
                            Catch ex As Exception
                            End Try
                        End If
                        If ct >= 20 Then Exit For
                        .ProgressBar1.Value += 1
                    Next
                Else
                    ' A missing folder falls through to the network download further down.
                    netImgYN = True
                End If
            ElseIf BackImgType = BackImgSelectType.软件收藏 Then
                Dim tp As String
                tp = DirPath & "myimage\"
                If IO.Directory.Exists(tp) Then
                    Dim hl As Int32
                    Dim mc As ReadOnlyCollection(Of String)
                    mc = My.Computer.FileSystem.GetFiles(tp, FileIO.SearchOption.SearchTopLevelOnly, "*.jpg")
                    For hl = 0 To mc.Count - 1
                        ps = Rnd() * (mc.Count - 1)
                        smc = mc(ps)
                        If Not sjCol.Contains(smc) Then
                            sjCol.Add(ct, smc)
                            nmc = DirPath & "tempImg\" & ct.ToString & ".jpg"
                            Try
                                System.IO.File.Copy(smc, nmc, True)
                                ct += 1
                            Catch ex As Exception
                            End Try
                        End If
                        If ct >= 20 Then Exit For
                        .ProgressBar1.Value += 1
                    Next
                Else
                    netImgYN = True
                End If
            ElseIf BackImgType = BackImgSelectType.本站图片 Then
                netImgYN = True
            ElseIf BackImgType = BackImgSelectType.百度图片 Then
                ' Only the second wyDz assignment reaches Navigate. wyym is cleared before
                ' navigating so the old page is not parsed.
                If Not seekBackImg And Not SeekImgRun And NetLinkYN Then
                    '开线程抓图片10张
                    Dim wb As String
                    Dim wyDz As String
                    wb = UCase(System.Web.HttpUtility.UrlEncode(Word.cm, System.Text.Encoding.GetEncoding("UTF-8")))
                    wyDz = "http://www.google.com.hk/search?hl=zh-CN&newwindow=1&safe=strict&tbo=d&biw=1440&bih=711&site=imghp&tbm=isch&sa=1&q=" & wb
                    wyDz = "http://cn.bing.com/images/search?q=" & wb & "&qs=n&form=QBIR&pq=%E9%A3%8E%E6%83%85&sc=8-2&sp=-1&sk="
                    wyym = Nothing
                    If System.Windows.Forms.Application.OpenForms("ImgBrows") Is Nothing Then
                        MeImg = New ImgBrows
                    End If
                    MeImg.WebBrowser1.Navigate(wyDz)
                End If
            End If
        End With
        If netImgYN Then
            '开线程下载图片10张
            If Not NetLinkYN Then NetLinkYN = NetLinked()  ' 检测网络是否连通
            If NetLinkYN Then
                If Not seekBackImg Then
                    Dim cz As New Thread(AddressOf GetSjBackImg10)
                    cz.Start()
                End If
            End If
        End If
    End Sub
    Friend Sub GetSjBackImg10()
        ' Downloads up to ten distinct random server pictures to tempImg\1.jpg through 10.jpg,
        ' making at most 50 attempts. If fewer than ten arrive, or SeekImgRun is set, it tops up
        ' from random myimage jpg files. seekBackImg stays True for the whole run.
        seekBackImg = True
        Dim nmc$, imgC$
        Dim no As Int32
        Dim sjCol As New Collection
        Dim f1, f2 As Int32
        If Not SjBackImgLb Is Nothing Then
            Dim n As Int32
            n = SjBackImgLb.Count
            Randomize()
            ' f2 is the next file number and starts at 1 only when SjBackImgLb exists. Otherwise
            ' f2 stays 0, and the local fill below numbers its files from 0.jpg up to 10.jpg.
            f2 = 1
            Dim imgUrl$
            Dim wbCli As New System.Net.WebClient()
' Retry loop. f1 counts attempts, and a repeated index still uses up an attempt. With every
' download succeeding, f2 reaches 11 after ten files and the loop stops.
SeekImg10:
            f1 += 1
            ' Int(Rnd() * n) gives 0 to n - 1, so any list entry can be chosen. A failed download
            ' adds no file but marks the index as used.
            no = Int(Rnd() * n)
            If Not sjCol.Contains(no.ToString) Then
                sjCol.Add(no, no.ToString)
                Try
                    imgUrl = "http://www.imgsource.example/source/imagezy/" & SjBackImgLb.Item(no) & ".jpg"
                    nmc = DirPath & "tempImg\" & f2.ToString & ".jpg"
                    wbCli.DownloadFile(imgUrl, nmc)
                    f2 += 1
                Catch ex As Exception
                End Try
            End If
            If f1 <= 50 And f2 < 11 Then GoTo SeekImg10
            seekBackImg = False
        End If
        If SeekImgRun Or f2 < 11 Then
            Dim tp As String
            tp = DirPath & "myimage\"
            If IO.Directory.Exists(tp) Then
                Randomize()
                ' The Collection is reused, and its keys are now indices into the local file list.
                sjCol.Clear()
                Dim mc As ReadOnlyCollection(Of String)
                mc = My.Computer.FileSystem.GetFiles(tp, FileIO.SearchOption.SearchTopLevelOnly, "*.jpg")
                Dim ct As Int32
                For ct = 0 To mc.Count - 1
                    ' Rounding Rnd() * (Count - 1) into an Int32 gives 0 to Count - 1. The first
                    ' and last indices come up about half as often as the others.
                    no = Rnd() * (mc.Count - 1)
                    If Not sjCol.Contains(no.ToString) Then
                        sjCol.Add(no, no.ToString)
                        imgC = mc(no)
                        nmc = DirPath & "tempImg\" & f2.ToString & ".jpg"
                        Try
                            System.IO.File.Copy(imgC, nmc, True)
                            f2 += 1
                        Catch ex As Exception
                        End Try
                    End If
                    If f2 >= 11 Then Exit For
                Next
            End If
        End If
        seekBackImg = False
    End Sub
    ''' <summary>
    ''' 按不同的顺序获取背景随机图
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub GetSjBackimgForMl()
        ' Replaces BackImg with one random picture scaled to MeGame's display size. The picture
        ' comes from FormNet.sjbjDirectory for both folder types, or from the image server
        ' otherwise. MeNet's progress bar and cursor follow the download.
        Dim imgDirectory$ = Nothing
        Select Case BackImgType
            Case BackImgSelectType.照片图片目录
                imgDirectory = FormNet.sjbjDirectory
            Case BackImgSelectType.软件收藏
                imgDirectory = FormNet.sjbjDirectory
            Case BackImgSelectType.本站图片
                imgDirectory = Nothing
        End Select
        '取名义图片文件
        Dim sjbjOK As Boolean
        Dim sjbj As Bitmap = Nothing
        Dim imgw%, imgh%
        imgw = MeGame.DisplayRectangle.Width
        imgh = MeGame.DisplayRectangle.Height
        ' Directory.Exists returns False for Nothing. The site type, and any type with no Case
        ' above, therefore take the network branch.
        If IO.Directory.Exists(imgDirectory) Then
            Dim nipic As ReadOnlyCollection(Of String)
            Dim cpic%
            Randomize()
            nipic = My.Computer.FileSystem.GetFiles(imgDirectory, FileIO.SearchOption.SearchTopLevelOnly, "*.jpg")
            If nipic.Count >= 1 Then
                cpic = Rnd() * (nipic.Count - 1)
                Try
                    sjbj = New Bitmap(nipic(cpic))
                    ' The second Bitmap constructor scales the loaded picture to the display width
                    ' and height.
                    sjbj = New Bitmap(sjbj, imgw, imgh)
                    sjbjOK = True
                Catch ex As Exception
                    sjbjOK = False
                End Try
            Else
                sjbjOK = False
            End If
        Else
            If NetLinkYN Then
                If Not SjBackImgLb Is Nothing Then
                    MeNet.Cursor = New Cursor(DhGb)
                    MeNet.ProgressBar1.Value = 10
                    Dim n As Int32 = SjBackImgLb.Count
                    ' The server list needs more than ten entries. SeekImgRun is held True during
                    ' the download, so other fetchers that test it wait their turn.
                    If n > 10 Then
                        If Not SeekImgRun Then
                            Randomize()
                            SeekImgRun = True
                            Dim no As Int32 = Int(Rnd() * n)
                            Dim imgUrl$
                            imgUrl = "http://www.imgsource.example/source/imagezy/" & SjBackImgLb.Item(no) & ".jpg"
                            Try
                                MeNet.ProgressBar1.Value = 20
                                Dim ch As Net.WebRequest = System.Net.WebRequest.Create(imgUrl)
                                MeNet.ProgressBar1.Value = 30
                                ch.Timeout = 5000
                                Dim ss As Net.WebResponse = ch.GetResponse
                                MeNet.ProgressBar1.Value = 60
                                sjbj = New Bitmap(ss.GetResponseStream)
                                MeNet.ProgressBar1.Value = 80
                                sjbj = New Bitmap(sjbj, imgw, imgh)
                                ch.Abort()
                                ss.Close()
                                MeNet.ProgressBar1.Value = 100
                                sjbjOK = True
                            Catch ex As Exception
                                sjbjOK = False
                            End Try
                            SeekImgRun = False
                        Else
                            sjbjOK = False
                        End If
                    Else
                        sjbjOK = False
                    End If
                Else
                    sjbjOK = False
                End If
            Else
                sjbjOK = False
            End If
        End If
        MeNet.ProgressBar1.Value = 0
        MeNet.Cursor = Cursors.Arrow
        ' On failure, only a message is shown and BackImg keeps its previous picture.
        If Not sjbjOK Then
            MeNet.RichTextBox1.Text = "没找到图片！"
            Exit Sub
        End If
        '放入内存中
        Try
            BackLockYN = True
            BackImg = sjbj.Clone
            BackLockYN = False
            sjbj.Dispose()
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' 获取网络上公布的最新的前景动画名称
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub GetForeImgName()
        ' Fills FormGame.jlMj with one gif URL per name read from the server list. Without a
        ' connection, or when the read fails, jlMj becomes a single empty element.
        Dim z() As String = Nothing
        If NetLinkYN Then
            Dim nkDz As String, x As Boolean
            nkDz = "http://www.imgsource.example/telvivik/ForeImg.txt"
            x = NetFileReadToArray(nkDz, z)
            If x Then
                ' The array is two-dimensional with one column: row i holds the gif address for
                ' name i.
                ReDim FormGame.jlMj(UBound(z), 0)
                Dim i As Int32
                For i = 0 To UBound(z)
                    FormGame.jlMj(i, 0) = "http://www.imgsource.example/source/imagezy/" & z(i) & ".gif"
                Next
            Else
                ReDim FormGame.jlMj(0, 0)
            End If
            z = Nothing
        Else
            ReDim FormGame.jlMj(0, 0)
        End If
    End Sub
    ''' <summary>
    ''' 绘制立体的诗句文字
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function Draw3DWord() As Bitmap
        ' Draws the current line pair from jlMj as yellow text over six red layers, on a bitmap
        ' sized from the wrapped text.
        Dim gr As Graphics
        Dim imgH As Int16, maxLen As Int16
        Dim bm As Bitmap
        Dim brs As Brush
        Dim ft As New Font("隶书", 50)
        maxLen = 0
        Dim sf As StringFormat
        Dim wzSize As SizeF
        Dim pt As Point
        Dim lineCount As Int16 = 0
        ' The two cells are joined with "，" and end with "。". When both cells are empty, wz is
        ' "，。", only two characters long, so the length test below returns Nothing.
        Dim wz$ = FormGame.jlMj(MjpdNo, 0) & "，" & FormGame.jlMj(MjpdNo, 1) & "。"
        If wz = Nothing Then Return Nothing
        If wz.Length < 3 Then Return Nothing
        ' WordToLine receives maxLen and lineCount as well as the text. Those two values size the
        ' bitmap below.
        wz = WordToLine(wz, maxLen, lineCount)
        Dim imgW As Int16
        Dim dx%, dy%
        ' The width is measured from maxLen copies of "中" as a full-width reference, and the
        ' height is one measured line times lineCount + 1. For maxLen 7 and lineCount 1, the
        ' bitmap is seven "中" wide and two lines tall.
        Dim zw$ = StrDup(maxLen, "中")
        wzSize = GetWordSize(zw, ft)
        imgW = wzSize.Width
        imgH = wzSize.Height * (lineCount + 1)
        sf = New StringFormat
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        bm = New Bitmap(imgW, imgH)
        gr = Graphics.FromImage(bm)
        gr.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        pt = New Point(10, 20)
        dx = 1
        dy = -2
        '   逐层绘制立体阴影
        For i As Int32 = 1 To 6
            ' Layer i is drawn at (10 + i, 20 - 2i) with red 250 - 10i. Layer 1 is at (11, 18)
            ' with red 240, and layer 6 is at (16, 8) with red 190. The yellow face at (10, 20) is
            ' drawn last, on top.
            brs = New SolidBrush(Color.FromArgb(255, 250 - i * 10, 0, 0))
            gr.DrawString(wz, New Font("隶书", 50), brs, pt.X + i * dx, pt.Y + i * dy)
        Next
        brs = New SolidBrush(Color.Yellow)
        gr.DrawString(wz, New Font("隶书", 50), brs, pt.X, pt.Y)
        gr.Dispose()
        ft.Dispose()
        sf.Dispose()
        brs.Dispose()
        Return bm
    End Function
    ''' <summary>
    ''' 绘制立体的词语文字
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function Draw3DCm() As Bitmap
        ' Draws Word.cm with the same layout and six-layer shadow as Draw3DWord.
        Dim gr As Graphics
        Dim imgH As Int16, maxLen As Int16
        Dim bm As Bitmap
        Dim brs As Brush
        Dim ft As New Font("隶书", 50)
        maxLen = 0
        Dim sf As StringFormat
        Dim wzSize As SizeF
        Dim pt As Point
        Dim lineCount As Int16 = 0
        Dim wz$ = WordToLine(Word.cm, maxLen, lineCount)
        Dim imgW As Int16
        Dim dx%, dy%
        Dim zw$ = StrDup(maxLen, "中")
        ' The full stop is appended after wrapping, so it is not included in maxLen or lineCount.
        wz &= "。"
        wzSize = GetWordSize(zw, ft)
        imgW = wzSize.Width
        imgH = wzSize.Height * (lineCount + 1)
        sf = New StringFormat
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        bm = New Bitmap(imgW, imgH)
        gr = Graphics.FromImage(bm)
        gr.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        pt = New Point(10, 20)
        dx = 1
        dy = -2
        For i As Int32 = 1 To 6
            brs = New SolidBrush(Color.FromArgb(255, 250 - i * 10, 0, 0))
            gr.DrawString(wz, New Font("隶书", 50), brs, pt.X + i * dx, pt.Y + i * dy)
        Next
        brs = New SolidBrush(Color.Yellow)
        gr.DrawString(wz, New Font("隶书", 50), brs, pt.X, pt.Y)
        gr.Dispose()
        ft.Dispose()
        sf.Dispose()
        brs.Dispose()
        Return bm
    End Function
    ''' <summary>
    ''' 从词库中随机取一句绘制成立体文字
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function Draw3DMusic() As Bitmap
        ' Draws one random word of at least four characters from the hzck table, or a fixed line
        ' when no row can be read. The bitmap is sized to that single unwrapped line.
        Dim wz$
        Dim gr As Graphics
        Dim bm As Bitmap
        Dim brs As Brush
        Dim ft As Font
        Dim wzSize As SizeF
        Dim minLen As Int16
        Dim ok As Boolean
        Dim pt As Point
        Dim dbPath$, sql$
        Dim tbl$ = "hzck"
        minLen = 4
        dbPath = DirPath & "data\hzck.mdb"
        Dim dx%, dy%, rowCount%, rowNo%
        ' The query keeps only rows whose CM field has at least minLen characters.
        sql = "select CM from " & tbl & " where (len(CM) >= " & minLen & ")"
        ok = DataSeek(dbPath, tbl, sql)
        wz = "千江有水千江月，万里无云万里天"
        If ok Then
            rowCount = MdbTable.Rows.Count
            If rowCount > 0 Then
                Randomize()
                ' The row index is 0 to rowCount - 1. The code reads MdbTable only after DataSeek
                ' returns True.
                rowNo = Int(Rnd() * rowCount)
                MdbRow = MdbTable.Rows(rowNo)
                wz = MdbRow(0)
                MdbTable.Dispose()
                MdbRow.Delete()
            End If
        End If
        ft = New Font("隶书", 50)
        wzSize = GetWordSize(wz, ft)
        bm = New Bitmap(CInt(wzSize.Width), CInt(wzSize.Height))
        gr = Graphics.FromImage(bm)
        gr.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        pt = New Point(10, 20)
        dx = 1
        ' dy is +2 here, so the shadow layers step down and to the right. Layer 6 lands at (16,
        ' 32), and the yellow face stays at (10, 20).
        dy = 2
        For i As Int32 = 1 To 6
            brs = New SolidBrush(Color.FromArgb(255, 250 - i * 10, 0, 0))
            gr.DrawString(wz, ft, brs, pt.X + i * dx, pt.Y + i * dy)
        Next
        brs = New SolidBrush(Color.Yellow)
        gr.DrawString(wz, ft, brs, pt.X, pt.Y)
        gr.Dispose()
        ft.Dispose()
        brs.Dispose()
        Return bm
    End Function

    Friend Sub ShowXcby()
    End Sub
    ''' <summary>
    ''' 按网址下载图片并设为背景或前景
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub GetImgForUrl()
        ' Downloads the file at BackImgWebPath, or else ForeImgWebPath, to its local path when
        ' that file is missing, then loads it into BackImg or ForeImg. SeekImgRun stays True for
        ' the whole run.
        SeekImgRun = True
        Dim bdPath$
        Dim webPath$ = Nothing
        bdPath = Nothing
        ' A String compared with Nothing is treated as empty text, so this picks the first
        ' non-empty local path. The background path wins when both are set.
        If BackImgBdPath <> Nothing Then
            bdPath = BackImgBdPath
            webPath = BackImgWebPath
        ElseIf ForeImgBdPath <> Nothing Then
            bdPath = ForeImgBdPath
            webPath = ForeImgWebPath
        End If
        ' File.Exists(Nothing) is False, so the download runs whenever the local file is absent
        ' and a web address exists.
        If Not File.Exists(bdPath) AndAlso webPath <> Nothing Then
            Try
                Dim rsp As Net.HttpWebResponse
                Dim req As Net.HttpWebRequest = System.Net.WebRequest.Create(webPath)
                rsp = req.GetResponse
                Dim readLen As Int32
                Dim fts, mss As System.IO.Stream
                Dim totalLen As Long = rsp.ContentLength
                mss = rsp.GetResponseStream
                '   创建输出文件流
                fts = New System.IO.FileStream(bdPath, System.IO.FileMode.Create)
                ' A VB array bound of 1024 gives 1025 bytes. Read is called until it returns 0,
                ' which marks the end of the response stream.
                Dim bytearray(1024) As Byte
                readLen = mss.Read(bytearray, 0, bytearray.Length)
                Do While (readLen > 0)
                    fts.Write(bytearray, 0, readLen)
                    readLen = mss.Read(bytearray, 0, bytearray.Length)
                Loop
                fts.Close()
                mss.Close()
            Catch ex As Exception
            End Try
        End If
        If File.Exists(bdPath) Then
            Dim img As Bitmap = Nothing
            Dim d0 As Imaging.FrameDimension
            Dim fileinf As FileInfo
            Dim d1 As Imaging.FrameDimension
            Try
                ' When FormGame.ylYN is True, the file is still downloaded, but no image is
                ' assigned.
                If Not FormGame.ylYN Then
                    If BackImgBdPath <> Nothing Then
                        img = GetImgForArray(BackImgBdPath)
                        BackLockYN = True
                        BackImg = img.Clone
                        BackLockYN = False
                        d0 = New Imaging.FrameDimension(BackImg0.FrameDimensionsList(0))
                        ' The frame count is read from BackImg0, not from the image loaded just
                        ' above.
                        BackDhzs = BackImg0.GetFrameCount(d0)
                        BackLockYN = True
                        If BackDhzs > 1 Then
                            fileinf = New FileInfo(BackImgBdPath)
                            ' An animated background under 10480 bytes is replaced by SjBackImg
                            ' with one frame. For example, an 8 KB gif shows the random
                            ' background, still marked 原地不动. Larger animations are reloaded
                            ' straight from the file.
                            If fileinf.Length < 10480 Then
                                BackImg = SjBackImg
                                BackDhzs = 1
                            Else
                                BackImg = Image.FromFile(BackImgBdPath)
                            End If
                            BackMoveWay = BackMoveWayLb.原地不动
                        Else
                            BackMoveWay = BackMoveWayLb.淡入
                            FormGame.trbc = 0
                        End If
                        BackLockYN = False
                    ElseIf ForeImgBdPath <> Nothing Then
                        ForeLockYN = True
                        ForeImg = GetImgForArray(ForeImgBdPath)
                        ForeImg0 = ForeImg
                        d1 = New Imaging.FrameDimension(ForeImg0.FrameDimensionsList(0))
                        ForeDhzs = ForeImg0.GetFrameCount(d1)
                        ' The foreground is placed flush with the bottom-right corner. For a
                        ' 950x560 display and a 200x150 picture, fx is 750 and fy is 410.
                        fx = MeGame.DisplayRectangle.Width - ForeImg.Width
                        fy = MeGame.DisplayRectangle.Height - ForeImg.Height
                        fw = ForeImg.Width
                        fh = ForeImg.Height
                        ForeLockYN = False
                    End If
                End If
            Catch ex As Exception
            End Try
            Try
                ' On the foreground branch img stays Nothing, so Dispose throws, and the empty
                ' Catch absorbs it.
                img.Dispose()
            Catch ex As Exception
            End Try
        End If
        SeekImgRun = False
    End Sub
    ''' <summary>
    ''' 抓网页
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SeekImageNew()
        ' Chooses a background from the search-result text in wyym. It collects jpg addresses with
        ' their listed sizes, keeps up to five that are large enough, downloads one at random,
        ' saves it under tempImg, and sets BackImg. SeekImgRun is cleared on every exit.
        SeekImgRun = True
        Dim f1 As Int32     '  计数器
        Dim imgw As Int32, imgh As Int32     '  图片的宽和高的参考值
        Dim imgwt As Int64    '   图片的宽的参考值
        Dim zfc As String     '抓出的代码
        Dim rwz As String     '绝对定位的文字  
        Dim f As Int32
        Dim f3 As Int32
        Dim wb As String
        Dim ms As String
        Dim dcc As Integer, dblm As Integer
        Dim imgList As New ArrayList()
        ' '+', '(' and ')' are removed from Word.cm before it is used.
        wb = Word.cm
        wb = Replace(wb, "+", "")
        wb = Replace(wb, "(", "")
        wb = Replace(wb, ")", "")
        rwz = "sky"    '   默认值一定是”sky“
        If CxFs = "英语" Then
            rwz = wb
        Else
            If Right(CxFs, 2) = "词展" Then
                If AutoYycz = "yw" Then
                    If Cznr = "dc" Then
                        ' Keeps the text before the first line feed and drops the character before
                        ' it as well. For "apple" & vbCrLf & "苹果", InStr returns 7 and Mid keeps
                        ' the 5 characters "apple". This needs a line feed, because position 0
                        ' would give a negative length.
                        dblm = InStr(wb, vbLf)
                        wb = Mid(wb, 1, dblm - 2)
                    Else
                        If Cznr = "jz" Then
                            wb = wb.Replace(vbLf, "")
                        End If
                    End If
                    rwz = wb
                ElseIf AutoYycz <> "zw" Then
                    ' When AutoYycz is neither "yw" nor "zw", the background becomes SjBackImg at
                    ' once and no search result is used.
                    SeekImgRun = False
                    '设置背景图片就为随机背景图片事先存放在STJ数组中的某一张
                    '这样做的目的是为了点击按钮后立刻将背景图片变通
                    BackLockYN = True    '锁住背景图
                    BackImg = SjBackImg
                    BackLockYN = False
                    Exit Sub
                End If
            End If
        End If

        imgwt = 300     '   默认的运算参数值

        ' A candidate must be at least a third of the display in each direction. On a 960x540
        ' display that is 320x180.
        imgw = CInt(MeGame.DisplayRectangle.Width / 3)
        imgh = CInt(MeGame.DisplayRectangle.Height / 3)    '   取得响应的参数值

        f1 = 1      '    默认值为1
        If wyym = Nothing Then
            SeekImgRun = False
            Exit Sub
        End If
        ' The page must contain "图片结果". Text up to 49 characters past the start of that marker is
        ' dropped.
        f = InStr(wyym, "图片结果")
        If f > 0 Then
            wyym = Mid(wyym, f + 50)    '        将搜索结果之前的无关内容全部去掉
        Else
            SeekImgRun = False
            Exit Sub
        End If
        ' Each 'oi:"' marker is replaced by 嘭, so splitting on that one character yields one piece
        ' per result.
        wyym = wyym.Replace("oi:""", "嘭")
        Dim Strs() As String          '        字符串分割后的字符数组
        Dim f6, f7, f8 As Int32
        '     到这儿的目的是为了将各个图片的尺寸都放入数组中，备用，不用再次抓图而循环取尺寸大了的
        Strs = wyym.Split("嘭"c)
        imgList = New ArrayList
        Dim imgWebPath$
        For f3 = 0 To UBound(Strs)
            zfc = Trim(Strs(f3))   '    将Strs数组中的各个元素转移到zfc中，下同
            If Mid(zfc, 1, 7) = "http://" Then     '   防止分割后Strs中含有不是地址的元素混入
                f = InStr(zfc, ".jpg")
                If f > 0 Then
                    '        网址放好后，还要将图片的尺寸也放入到数组中，备用
                    '        *******try get image size*********
                    f = InStr(zfc, "imgurl:""")
                    If f > 0 Then
                        imgWebPath = Mid(zfc, f + 8)
                        f6 = InStr(imgWebPath, ".jpg")
                        If f6 > 0 Then
                            imgWebPath = Mid(imgWebPath, 1, f6 + 3)
                            imgList.Add(imgWebPath)
                            f6 = InStr(zfc, "t2=""")
                            If f6 > 0 Then
                                imgWebPath = Mid(zfc, f6 + 4)
                                ' The size text runs from t2=" to the "·" and is split at "x". For
                                ' 't2="1024 x 768 · 95 kB', this gives "1024 " and " 768 ", which
                                ' Val reads as 1024 and 768.
                                f7 = InStr(imgWebPath, "·")
                                If f7 > 1 Then
                                    imgWebPath = Mid(imgWebPath, 1, f7 - 1)
                                    f8 = InStr(imgWebPath, "x")
                                    ms = Mid(imgWebPath, 1, f8 - 1)
                                    imgList.Add(ms)
                                    ms = Mid(imgWebPath, f8 + 1)
                                    imgList.Add(ms)
                                Else
                                    imgList.Add("0")
                                    imgList.Add("0")
                                End If
                            Else
                                imgList.Add("0")
                                imgList.Add("0")
                            End If
                        Else
                            imgList.Add("0")
                            imgList.Add("0")
                        End If
                    Else
                        imgList.Add("0")
                        imgList.Add("0")
                    End If
                End If
            End If
        Next
        '   从imgList串中找到符合要求的图片序号
        Dim imgByXhs As New ArrayList, listW As Int64, listH As Int64     '    搜出的图片你所对应的序号
        For dcc = 0 To (imgList.Count - 3) Step 3
            listW = Val(imgList(dcc + 1))
            listH = Val(imgList(dcc + 2))
            ' Candidates must be landscape or square, at least the thresholds, and below 1441x901.
            ' With 320x180 thresholds, 1024x768 passes, 600x800 fails for being portrait, and
            ' 1600x900 fails on width.
            If listW >= imgw AndAlso listH >= imgh AndAlso listW >= listH AndAlso listW < 1441 AndAlso listH < 901 Then
                imgByXhs.Add(imgList(dcc))
                If imgByXhs.Count >= 5 Then
                    Exit For
                End If
            End If
        Next
        Dim jgf As Int32 = 0     '  计数器，记录抓图片的次数
        If imgByXhs.Count = 0 Then
            SeekImgRun = False
            Exit Sub
        End If
' Retry point. A random candidate is picked each time, so the same one can repeat. Retries happen
' only after an exception and stop once jgf reaches the candidate count. A picture that is simply
' too small ends the method without a retry.
getimgnew:
        Randomize()
        dcc = Int(Rnd() * imgByXhs.Count)
        BackImgWebPath = imgByXhs(dcc)  '   抓到的网络上的背景图片的地址
        jgf = jgf + 1
        Try
            Dim chs As Net.HttpWebRequest = System.Net.WebRequest.Create(BackImgWebPath)
            chs.Timeout = 5000
            Dim ss As Net.HttpWebResponse = chs.GetResponse
            Dim mss As System.IO.Stream = ss.GetResponseStream
            Dim img0 As Bitmap = New Bitmap(mss)
            chs.Abort()
            ss.Close()
            If img0.Width >= imgw AndAlso img0.Height >= imgh Then
                ' The suffix is the last three characters of the address, so ".jpeg" gives "peg",
                ' which is treated as JPEG below.
                ms = Right(BackImgWebPath, 3)   '    先获取文件后缀，等下用来存图片的
                If ms = "" Then ms = "jpg" '        网页中直接调用的图片形式处理
                If CxFs = "英语" Then
                    Dim cm$
                    cm = Replace(Word.cm, "+", "")
                    BackImgBdPath = DirPath & "tempImg\" & cm & "." & ms
                Else
                    BackImgBdPath = DirPath & "tempImg\" & Word.ID & "." & ms
                End If
                If Not FormGame.ylYN Then
                    If ms.ToLower = "jpg" Or ms.ToLower = "peg" Then
                        img0.Save(BackImgBdPath, System.Drawing.Imaging.ImageFormat.Jpeg)
                    Else
                        ' A gif is fetched again as raw bytes so its frames reach the disk file.
                        ' The decoded img0 would be re-encoded otherwise.
                        If ms.ToLower = "gif" Then
                            Try
                                Dim wbClt As New Net.WebClient
                                wbClt.DownloadFile(BackImgWebPath, BackImgBdPath)
                            Catch ex As Exception
                            End Try
                        ElseIf ms.ToLower = "png" Then
                            img0.Save(BackImgBdPath, System.Drawing.Imaging.ImageFormat.Png)
                        Else
                            img0.Save(BackImgBdPath, System.Drawing.Imaging.ImageFormat.Jpeg)
                        End If
                    End If
                    '设置背景图片
                    Dim frameDimension0 As New Imaging.FrameDimension(img0.FrameDimensionsList(0))
                    ' The frame count is read before scaling, because the scaled Bitmap built on
                    ' the next line has a single frame.
                    f1 = img0.GetFrameCount(frameDimension0)
                    img0 = New Bitmap(img0, MeGame.DisplayRectangle.Width, MeGame.DisplayRectangle.Height)
                    BackLockYN = True    '   锁住背景后
                    BackDhzs = f1          '    动画总帧数赋值
                    BackImg = img0.Clone
                    ' AutoSeekYN chooses fade-in, which also resets trbc, or a fixed background.
                    If AutoSeekYN Then
                        BackMoveWay = BackMoveWayLb.淡入
                        FormGame.trbc = 0
                    Else
                        BackMoveWay = BackMoveWayLb.原地不动
                    End If
                    BackLockYN = False
                Else
                    ' In ylYN mode nothing is saved, and the picture is used unscaled.
                    BackLockYN = True    '   锁住背景
                    BackImg = img0.Clone
                    BackLockYN = False
                End If
                SeekImgRun = False
                img0.Dispose()
                Exit Sub
            End If
        Catch ex As Exception
            If jgf < imgByXhs.Count Then GoTo getimgnew
        End Try
        SeekImgRun = False
    End Sub

    ''' <summary>
    ''' Fetches one search-result picture for Word.cm, shrinks it to at most 260 pixels wide, and
    ''' pastes it at the end of MeNet's RichTextBox1. SeekImgRun is held True while it runs.
    ''' </summary>
    Public Sub SeekSltImg()
        SeekImgRun = True    '        锁住其他抓图线程，不让抓
        Dim f As Int32
        Dim f1 As Int32
        Dim wyDz As String, zfc As String, imgURL As String, wb$
        Dim nrs() As String   '  按分割符号将每一个图片网址分成不同的字符，存入数组备用
        Dim imgList As New ArrayList
        wb = Word.cm
        wb = Replace(wb, "+", "")
        wb = Replace(wb, "(", "")
        wb = Replace(wb, ")", "")
        If CxFs = "英语" Then
            '英语抓网址赋值（默认）
            wyDz = "http://cn.bing.com/images/search?q=" & wb & "&qs=n&form=QBIR&pq=null&sc=0-0&sp=-1&sk="
        Else
            Dim xz() As String
            ' Outside 英语 mode, a word equal to any entry in this list ends the method with no
            ' search. Only exact matches are caught.
            xz = {"干柴烈火", "干柴遇烈火", "开膛破肚", "男欢女爱", "丰乳肥臀", "暧昧之情", "宽衣解带", _
                  "男盗女娼", "肉体", "糜烂", "欲望", "性", "色情", "色", "一丝不挂"}

            For f = 0 To UBound(xz)
                If wb = xz(f) Then
                    SeekImgRun = False
                    Exit Sub
                End If
            Next

            Dim uc$
            ' The word is URL-encoded as UTF-8 and upper-cased, then used both as the query and as
            ' the pq parameter.
            uc = UCase(System.Web.HttpUtility.UrlEncode(wb, System.Text.Encoding.GetEncoding("UTF-8")))
            wyDz = "http://cn.bing.com/images/search?q=" & uc & "&qs=n&form=QBIR&pq=" & uc & "&sc=8-2&sp=-1&sk="
        End If
        zfc = ReadWebCode(wyDz)

        If zfc = Nothing Then
            SeekImgRun = False
            Exit Sub    '     网络不通的处理
        End If
        f = InStr(zfc, "未找到任何有关")
        If f > 0 Then
            SeekImgRun = False
            Exit Sub    '    没找到图的处理
        End If
        '       找到图片地址处理
        f = InStr(zfc, "imgurl")    '    抓网址的第一个特征点
        If f > 0 Then
            ' Parsing starts 100 characters after the first "imgurl", and every later "imgurl"
            ' becomes a split point.
            zfc = Mid(zfc, f + 100)      '  从特征点开始找网址
        End If
        zfc = zfc.Replace("imgurl", "嘭")    '  将"imgurl"替换为一个不大可能的字符，便于分离数据时使用
        nrs = zfc.Split("嘭"c)   '   分离出的所有的网址都放在nrs中，至于哪个可用，还得逐一检测
        imgList = New ArrayList
        For f1 = 1 To UBound(nrs)
            zfc = Trim(nrs(f1))   '    将nrs数组中的各个元素转移到zfc中，下同
            If InStr(zfc, "http://") > 0 Then     '   防止分割后nrs中含有不是地址的元素混入
                f = InStr(zfc, "http://")
                wyDz = Trim(Mid(zfc, f))      '   获取从"http://"开始后面的url串
                f = InStr(wyDz, ".jpg")
                If f > 0 Then
                    wyDz = Mid(wyDz, 1, f + 3)

                    ' 保合适的大小
                    If wyDz.Length < 100 Then imgList.Add(wyDz)
                End If
            End If
            If imgList.Count >= 20 Then
                Exit For
            End If
        Next
        If imgList.Count = 0 Then
            SeekImgRun = False
            Exit Sub
        End If
        Randomize()
        f1 = Int(Rnd() * imgList.Count)
        imgURL = imgList(f1)  '      随机赋值网络图片地址
        Try
            '        从网络上抓图片
            Dim chs As Net.HttpWebRequest = System.Net.WebRequest.Create(imgURL)
            chs.Timeout = 5000
            Dim ss As Net.HttpWebResponse = chs.GetResponse
            Dim mss As System.IO.Stream = ss.GetResponseStream
            PictureTextImg = New Bitmap(mss)   '   网络中图片是什么大小抓到的图片就是什么大小
            '        干掉太小的图片处理
            Dim w As Integer, H As Integer
            w = PictureTextImg.Width
            H = PictureTextImg.Height
            ' Wide pictures are scaled to 260 pixels wide with the same aspect ratio. For example,
            ' 800x600 becomes 260x195. Narrower pictures keep their size.
            If PictureTextImg.Width > 260 Then
                PictureTextImg = New Bitmap(PictureTextImg, 260, CInt(260 * H / w))
            End If
            chs.Abort()
            ss.Close()   '    此三步必须有，否则会有隐患
            If Not FormGame.ylYN Then
                Try
                    ' Invoke runs DrawSltTowbk on the thread that owns MeNet, because it touches
                    ' the clipboard and the RichTextBox.
                    MeNet.Invoke(New PastImg(AddressOf DrawSltTowbk))
                Catch ex As Exception
                End Try
            End If
            SeekImgRun = False      '   将抓图的锁还原成解锁状态，这样抓背景图线程，单词讲解线程就能够抓到
            Exit Sub
        Catch ex As Exception
        End Try
        SeekImgRun = False
    End Sub

    Private Sub DrawSltTowbk()
        ' The caret is moved to the end so that Paste inserts the picture after the existing text.
        ' Pasting goes through the clipboard, which replaces whatever the clipboard held, and True
        ' keeps the data there after the program exits.
        MeNet.RichTextBox1.SelectionStart = MeNet.RichTextBox1.Text.Length
        If Not PictureTextImg Is Nothing Then
            Dim img1 As Bitmap
            img1 = New Bitmap(PictureTextImg)
            Dim iobj As IDataObject
            iobj = New DataObject
            iobj.SetData(img1)
            Clipboard.SetDataObject(iobj, True)
            MeNet.RichTextBox1.Paste()
        End If
    End Sub
    ''' <summary>
    ''' 获取网页中第一个匹配的jpg或png或gif或jpeg地址
    ''' </summary>
    ''' <param name="url"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function getImgUrl(ByVal url As String) As String
        ' Returns the first double-quoted piece of the page that ends in .jpg, jpeg, .gif or .png
        ' (in any case) and does not contain "gp=0". It returns Nothing when the page cannot be
        ' read or no piece matches.
        Dim zfc As String = ReadWebCode(url)
        If zfc Is Nothing Then Return Nothing
        Dim s() As String = zfc.Split(Chr(34))   '  按引号将网页代码分成不同的字符，存入数组备用
        Dim f1 As Int32
        Dim s1$
        Dim f As Int32
        Dim imgList As ArrayList = New ArrayList()
        For f1 = 0 To UBound(s)
            s1 = Trim(s(f1))
            If Right(s1, 4).ToLower = ".jpg" Or Right(s1, 4).ToLower = "jpeg" Then
                f = InStr(s1, "gp=0")
                If f < 1 Then
                    imgList.Add(s1)
                    ' After a hit the index jumps 13 extra pieces. Only imgList(0) is returned, so
                    ' the result is always the first qualifying piece.
                    f1 = f1 + 13
                End If
            ElseIf Right(s1, 4).ToLower = ".gif" Then
                f = InStr(s1, "gp=0")
                If f < 1 Then
                    imgList.Add(s1)
                    f1 = f1 + 13
                End If
            ElseIf Right(s1, 4).ToLower = ".png" Then
                f = InStr(s1, "gp=0")
                If f < 1 Then
                    imgList.Add(s1)
                    f1 = f1 + 13
                End If
            End If
        Next
        Dim listCount As Int32 = imgList.Count
        If listCount > 0 Then
            Return imgList(0)
        Else
            Return Nothing
        End If
    End Function

    '**************************************************************************************
    'Sub Name: Seek10BaiDuImg
    'Description: 抓网页图片
    '**************************************************************************************
    Public Sub Seek10BaiDuImg()
        ' Parses wyym the same way SeekImageNew does, but saves up to ten qualifying pictures as
        ' tempImg\1.jpg through 10.jpg. It works only while FormGame.ylYN is True and stops as
        ' soon as that flag turns False.
        seekBackImg = True
        If Not NetLinkYN Then
            seekBackImg = False
            Exit Sub
        End If
        Dim f As Int32     '  计数器
        Dim imgw As Int32, imgh As Int32     '  图片的宽和高的参考值
        Dim imgwt As Int64    '   图片的宽的参考值
        Dim zfc As String     '抓出的代码
        Dim f1, f2 As Int32
        Dim wb As String
        Dim ms As String
        Dim imgList As New ArrayList()
        wb = ""
        ' Word.cm is read either way. The text lock is taken and released only when it is free.
        If Not TextLockYN Then
            TextLockYN = True
            wb = Word.cm
            TextLockYN = False
        Else
            wb = Word.cm
        End If

        imgwt = 300     '   默认的运算参数值
        imgw = CInt(MeGame.DisplayRectangle.Width / 3)
        imgh = CInt(MeGame.DisplayRectangle.Height / 3)    '   取得响应的参数值
        If wyym = Nothing Then
            SeekImgRun = False
            seekBackImg = False
            Exit Sub
        End If
        f1 = InStr(wyym, "图片结果")
        ' Unlike SeekImageNew, a page without "图片结果" is still parsed as a whole.
        If f1 > 0 Then
            wyym = Mid(wyym, f1 + 50)    '        将搜索结果之前的无关内容全部去掉
        End If
        wyym = wyym.Replace("oi:""", "嘭")
        Dim Strs() As String          '        字符串分割后的字符数组
        Dim f6, f7, f8 As Int32
        '     到这儿的目的是为了将各个图片的尺寸都放入数组中，备用，不用再次抓图而循环取尺寸大了的
        Strs = wyym.Split("嘭"c)
        imgList = New ArrayList
        Dim imgWebPath$
        For f1 = 0 To UBound(Strs)
            zfc = Trim(Strs(f1))   '    将Strs数组中的各个元素转移到zfc中，下同
            If Mid(zfc, 1, 7) = "http://" Then     '   防止分割后Strs中含有不是地址的元素混入
                f = InStr(zfc, ".jpg")
                If f > 0 Then
                    '        网址放好后，还要将图片的尺寸也放入到数组中，备用
                    '        *******try get image size*********
                    f = InStr(zfc, "imgurl:""")
                    If f > 0 Then
                        imgWebPath = Mid(zfc, f + 8)
                        f6 = InStr(imgWebPath, ".jpg")
                        If f6 > 0 Then
                            imgWebPath = Mid(imgWebPath, 1, f6 + 3)
                            imgList.Add(imgWebPath)
                            f6 = InStr(zfc, "t2=""")
                            If f6 > 0 Then
                                imgWebPath = Mid(zfc, f6 + 4)
                                f7 = InStr(imgWebPath, "·")
                                If f7 > 1 Then
                                    imgWebPath = Mid(imgWebPath, 1, f7 - 1)
                                    f8 = InStr(imgWebPath, "x")
                                    ms = Mid(imgWebPath, 1, f8 - 1)
                                    imgList.Add(ms)
                                    ms = Mid(imgWebPath, f8 + 1)
                                    imgList.Add(ms)
                                Else
                                    imgList.Add("0")
                                    imgList.Add("0")
                                End If
                            Else
                                imgList.Add("0")
                                imgList.Add("0")
                            End If
                        Else
                            imgList.Add("0")
                            imgList.Add("0")
                        End If
                    Else
                        imgList.Add("0")
                        imgList.Add("0")
                    End If
                End If
            End If
        Next
        '   此段为直接抓取背景图的十个处理
        Dim ct As Int32, listW As Int32, listH As Int32
        ct = 0
        For f2 = 0 To imgList.Count - 3 Step 3
            If Not FormGame.ylYN Then
                seekBackImg = False
                Exit Sub
            End If
            listW = Val(imgList(f2 + 1))
            listH = Val(imgList(f2 + 2))
            ' Candidates are filtered by their listed sizes with the same bounds as SeekImageNew.
            ' The downloaded picture is then checked again against the real width and height
            ' before it is saved.
            If listW >= imgw AndAlso listH >= imgh AndAlso listW >= listH AndAlso listW < 1441 AndAlso listH < 901 Then
                Try
                    '        从网络上抓图片
                    Dim chs As Net.HttpWebRequest = System.Net.WebRequest.Create(imgList(f2))
                    chs.Timeout = 5000
                    Dim ss As Net.HttpWebResponse = chs.GetResponse
                    Dim mss As System.IO.Stream = ss.GetResponseStream
                    Dim img0 As Bitmap = New Bitmap(mss)
                    chs.Abort()
                    ss.Close()   '    此三步必须有，否则会有隐患
                    If img0.Width >= imgw AndAlso img0.Height >= imgh Then
                        ct += 1
                        ' BackImgBdPath ends up pointing at the last file saved. ct counts saved
                        ' files, and ten ends the method.
                        BackImgBdPath = DirPath & "tempImg\" & ct.ToString & ".jpg"
                        img0.Save(BackImgBdPath, System.Drawing.Imaging.ImageFormat.Jpeg)
                        img0.Dispose()
                    End If
                Catch ex As Exception
                End Try
            End If
            If ct >= 10 Then
                seekBackImg = False
                Exit Sub
            End If
        Next
        seekBackImg = False
    End Sub
    '**************************************************************************************
    'Sub Name: GetSjBjT
    'Description: 获取随机现动背景图
    '**************************************************************************************
    Friend Sub GetSjBjT()
        ' Sets SjBackImg and BackImg from a random myimage jpg. With fewer than four files nothing
        ' changes.
        Dim imgDir As String = DirPath & "myimage\"
        If IO.Directory.Exists(imgDir) Then
            Randomize()
            Dim nipic As ReadOnlyCollection(Of String)
            Dim cpic%, bmPath$
            nipic = My.Computer.FileSystem.GetFiles(imgDir, FileIO.SearchOption.SearchTopLevelOnly, "*.jpg")
            If nipic.Count > 3 Then
                cpic = Rnd() * (nipic.Count - 1)
                bmPath = nipic(cpic)

                Dim tf3 As New IO.FileInfo(bmPath)
                ' A file of 100 bytes or less gets one more random pick, and if that is also too
                ' small the default picture is used.
                If tf3.Length > 100 Then
                    SjBackImg = New Bitmap(bmPath)
                Else
                    cpic = Rnd() * (nipic.Count - 1)
                    bmPath = nipic(cpic)
                    Dim tf4 As New IO.FileInfo(bmPath)
                    If tf4.Length > 100 Then
                        SjBackImg = New Bitmap(bmPath)
                    Else
                        GetDefaultImg()
                    End If
                End If
                BackLockYN = True    '   锁住背景
                BackImg = SjBackImg.Clone
                BackLockYN = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' 下载或从硬盘中加载音乐前景动画
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub DownMusicForeImg()
        ' Loads a foreground animation and the accompanying text. A random gif from jlMj is
        ' downloaded to a free tempImg name, or the fallback picture is used. The image is placed
        ' at the right edge to move leftwards, and Word.zj and Word.size are rebuilt from
        ' GetCzText's text.
        Dim yypg As Int32

        Dim czNr$ = Nothing
        GetCzText(czNr)
        Dim wjsj$ = Nothing    '  存放下载后的地方

        ' Finds the first unused yycz1..yycz1000.gif name. If all 1000 exist, wjsj keeps
        ' yycz1000.gif and that file is overwritten.
        For xy As Int32 = 1 To 1000
            wjsj = DirPath & "tempImg\yycz" & xy.ToString & ".gif"
            If Not File.Exists(wjsj) Then Exit For
        Next

        Dim downOK As Boolean
        If NetLinkYN AndAlso Not FormGame.jlMj Is Nothing Then
            Dim n As Int32 = FormGame.jlMj.Length - 1
            Dim imgUrl$

            ' A download needs more than eleven entries in jlMj. The index Int(Rnd() * n) lies
            ' between 0 and n - 1.
            If n > 10 Then
                If Not seekForeImg Then
                    seekForeImg = True
                    Randomize()
                    imgUrl = FormGame.jlMj(Int(Rnd() * n), 0)
                    Try
                        Dim chs As Net.HttpWebRequest = CType(System.Net.WebRequest.Create(imgUrl), Net.HttpWebRequest)
                        Dim ss As Net.HttpWebResponse = CType(chs.GetResponse(), Net.HttpWebResponse)
                        Dim mss As System.IO.Stream = ss.GetResponseStream
                        '   创建输出文件流
                        Dim fts As New System.IO.FileStream(wjsj, System.IO.FileMode.Create)
                        Dim bytearray(1024) As Byte
                        Dim readLen As Int32
                        readLen = mss.Read(bytearray, 0, bytearray.Length)
                        Do While (readLen > 0)
                            fts.Write(bytearray, 0, readLen)
                            readLen = mss.Read(bytearray, 0, bytearray.Length)
                        Loop
                        fts.Close()      '         关闭输出文件流
                        mss.Close()         '         关闭输入文件流
                        downOK = True
                    Catch ex As Exception
                    End Try
                    seekForeImg = False
                End If
            End If
        End If


        ForeLockYN = True  '     锁住要素文件

        '   此处将ForeImgTxt赋值后，后台线程动画优先级会将图片赋值给ForeImg
        If downOK Then
            If File.Exists(wjsj) Then
                Dim fileinf = New FileInfo(wjsj)
                ' A downloaded file of 500 bytes or less is treated as failed, and the fallback
                ' picture is used.
                If fileinf.Length > 500 Then
                    ForeImg = GetImgForArray(wjsj)
                    ForeImg.MakeTransparent()
                    Try
                        ' A frame count that cannot be read is taken as 1.
                        Dim d0 As New Imaging.FrameDimension(ForeImg.FrameDimensionsList(0))
                        yypg = ForeImg.GetFrameCount(d0)
                    Catch ex As Exception
                        yypg = 1
                    End Try
                Else
                    ForeImg = GetPicImg("讲课男孩.gif")
                    yypg = 1
                End If
            Else
                ForeImg = GetPicImg("讲课男孩.gif")
                yypg = 1
            End If
        Else
            ForeImg = GetPicImg("讲课男孩.gif")
            yypg = 1
        End If
        FormGame.yxjf = 0.0  '  将音符文字飞去的参数归零，否则在测试项时到本程序此参数不灵
        ForeDhzs = yypg     '   设置动画帧数

        ForeMoveWay = BackMoveWayLb.自右向左    '    设置动画移动方式为自右向左

        fx = MeGame.DisplayRectangle.Width    '  设置动画初始时x值为屏幕宽度，这样正好位于屏幕右边
        ' Starting y places the bottom edge of the image on the bottom of the display.
        fy = MeGame.DisplayRectangle.Height - ForeImg.Height  '   设置动画y值为屏幕高度减一个动画高度

        fw = ForeImg.Width '   将前景动画的宽和高赋值
        fh = ForeImg.Height
        CyjlStr = "downok"
        ForeLockYN = False  '    *****解锁*****

        '  音乐词展下载动画
        If czNr <> Nothing Then
            TextLockYN = True
            If AutoYycz = "yw" Then
                ' In "yw" mode the text is used unchanged. In "zw" mode every "；" is followed by a
                ' line break. For example, "甲；乙；丙" becomes "甲；", "乙；" and "丙" on three lines.
                Word.zj = czNr
            ElseIf AutoYycz = "zw" Then
                Dim sz() As String
                sz = czNr.Split("；")
                Word.zj = Nothing
                For f As Int32 = 0 To sz.Length - 1
                    If f < (sz.Length - 1) Then
                        Word.zj &= sz(f) & "；" & vbCrLf
                    Else
                        Word.zj &= sz(f)
                    End If
                Next
            End If
            ' Word.size is measured from the new Word.zj in 宋体 34 bold while the text lock is
            ' held.
            Word.size = GetWordSize(Word.zj, New System.Drawing.Font("宋体", 34, FontStyle.Bold))
            TextLockYN = False
        End If

    End Sub
    ''' <summary>
    ''' 取得网上女孩的动画
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub GetGirl()
        ' Sets a centred, stationary foreground from one of the listed server gifs, cached as
        ' tempImg\xwxs.gif. With no connection, or while SeekImgRun is set, it uses the fallback
        ' picture.
        Dim img As Bitmap = New Bitmap(1, 1)
        Dim gif$, wangzhi$
        If Not SeekImgRun AndAlso NetLinkYN Then

            SeekImgRun = True
            Dim imgw$() = {" http://www.imgsource.example/source/imagezy/QDRSE_女孩-牛仔裤.gif", _
                "http://www.imgsource.example/source/imagezy/QDRSE_女孩-游戏.gif", _
                "http://www.imgsource.example/source/imagezy/QDRSE_女生-逗猫.gif", _
                "http://www.imgsource.example/source/imagezy/QDRSE_女生-兔子-长发.gif", _
                "http://www.imgsource.example/source/imagezy/QDRSE_少年-英俊-孤傲-孤僻.gif", _
                "http://www.imgsource.example/source/imagezy/QDRSE_少女-爱心.gif", _
                "http://www.imgsource.example/source/imagezy/QDRSE_少女-扮鬼脸.gif", _
                "http://www.imgsource.example/source/imagezy/QDRSE_少女-带猫.gif", _
                "http://www.imgsource.example/source/imagezy/QDRSE_少女-戴伞.gif", _
                "http://www.imgsource.example/source/imagezy/QDRSE_少女-端酒瓶.gif", _
                "http://www.imgsource.example/source/imagezy/QDRSE_少女-围巾.gif", _
                 "http://www.imgsource.example/source/imagezy/QDRSE_少女-眨眼.gif", _
                 "http://www.imgsource.example/source/imagezy/QDRSE_少女-长袖善舞.gif"}
            Randomize()
            Dim asy As Int32
            ' Rounding Rnd() * 12 into an Int32 gives 0 to 12, so all 13 entries can be chosen.
            ' Indices 0 and 12 come up about half as often as the others.
            asy = Rnd() * 12
            wangzhi = imgw(asy) '    随机赋值其中一张图片的地址
            gif = DirPath & "tempImg\xwxs.gif"
            '   解决只保存一张女孩背景的问题，一旦捉到第一张后删除它，到第二张时用硬盘中抓
            If File.Exists(gif) Then
                Try      '   删除gif图片
                    File.Delete(gif)
                Catch ex As Exception
                    Try
                        img = Image.FromFile(gif)
                    Catch ex1 As Exception
                    End Try
                End Try
            Else
                Try
                    Dim wwzClient As New Net.WebClient
                    wwzClient.DownloadFile(wangzhi, gif)
                    img = Image.FromFile(gif)
                    wwzClient.Dispose()
                Catch ex As Exception
                    img = GetPicImg("讲课男孩.gif")
                End Try
            End If
            imgw = Nothing
            SeekImgRun = False
        Else
            img = GetPicImg("讲课男孩.gif")
        End If
        ForeLockYN = True  '     锁住要素文件
        ForeImg = img.Clone    '    赋值动画的基本图片属性
        fw = ForeImg.Width
        fh = ForeImg.Height
        Dim d0 As New Imaging.FrameDimension(ForeImg.FrameDimensionsList(0))
        ForeDhzs = ForeImg.GetFrameCount(d0)
        ForeMoveWay = BackMoveWayLb.原地不动    '    设置动画移动方式为原地不动
        ' Centres the image on the point (475, 280). A 200x300 image gets fx 375 and fy 130.
        fx = 475 - (fw / 2)    '   前景动画位于屏幕中央
        fy = 280 - (fh / 2)
        ForeLockYN = False  '    *****解锁*****
        img.Dispose()
        SeekImgRun = False  '     解锁前景图
    End Sub

    ''' <summary>
    ''' 绘制控制矩形
    ''' </summary>
    ''' <param name="wi"></param>
    ''' <param name="hi"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function DrawCtrlRect(ByVal wi As Integer, ByVal hi As Integer) As Bitmap
        ' Draws a black outline with eight 10-pixel red handles at the corners and edge midpoints.
        ' The outline uses wi - 1 and hi - 1 so its right and bottom edges stay inside the bitmap.
        ' For 100x60, the middle handles start at x 45 and y 25.
        Dim imgCtrl As New Bitmap(wi, hi)
        Dim imgctz As Graphics = Graphics.FromImage(imgCtrl)
        Dim r1 As New Rectangle(0, 0, wi - 1, hi - 1)
        imgctz.DrawRectangle(Pens.Black, r1)
        Dim s As Int32 = 10
        Dim gprh As New GraphicsPath()
        Call gprh.AddRectangle(New Rectangle(0, 0, s, s))
        Call gprh.AddRectangle(New Rectangle((wi - s) / 2, 0, s, s))
        Call gprh.AddRectangle(New Rectangle(wi - s, 0, s, s))
        Call gprh.AddRectangle(New Rectangle(0, (hi - s) / 2, s, s))
        Call gprh.AddRectangle(New Rectangle(wi - s, (hi - s) / 2, s, s))
        Call gprh.AddRectangle(New Rectangle(0, hi - s, s, s))
        Call gprh.AddRectangle(New Rectangle((wi - s) / 2, hi - s, s, s))
        Call gprh.AddRectangle(New Rectangle(wi - s, hi - s, s, s))
        imgctz.FillPath(Brushes.Red, gprh)
        imgctz.Dispose()
        gprh.Dispose()
        Return imgCtrl
    End Function

    Friend Function DrawGradualImage(ByVal shrW As Int16, ByVal shrH As Int16, _
                    ByVal clrArray() As Drawing.Color) As Image
        ' Fills an ellipse that spans the whole bitmap, shading from clrArray(0) at the centre to
        ' clrArray(1) at the edge. At least two colours are required. A clone is returned and the
        ' working bitmap is disposed.
        Dim maxShr As New Bitmap(shrW, shrH)
        Dim gtc As Graphics = Graphics.FromImage(maxShr)
        gtc.SmoothingMode = SmoothingMode.HighQuality
        Dim r1 As New Rectangle(0, 0, shrW, shrH)
        Dim pathG As New GraphicsPath

        pathG.AddEllipse(r1)
        Dim gt As New PathGradientBrush(pathG)   '  定义填充路径
        gt.CenterColor = clrArray(0)
        gt.SurroundColors = {clrArray(1)}
        gtc.FillPath(gt, pathG)
        DrawGradualImage = maxShr.Clone   '   clone 一下节省内存
        gtc.Dispose()
        maxShr.Dispose()
        pathG.Dispose()
        gt.Dispose()
    End Function
    ''' <summary>
    ''' 获取旋转雨的相关参数
    ''' </summary>
    ''' <param name="w0"></param>
    ''' <param name="h0"></param>
    ''' <remarks></remarks>
    Friend Sub GetRainArr(ByVal w0 As Single, ByVal h0 As Single)
        ' Builds qj + 1 raindrops, where qj is w0 / 15 rounded. A 960-pixel display gives 64, so
        ' 65 drops. Every element shares one drop image rotated by 5 degrees.
        Dim qj As Int16
        qj = w0 / 15  ' 动态决定雨点的密集度，15是一个经验系数 越大雨变的越疏
        Randomize()
        ReDim PartImgSz(0 To qj)
        PartImgSz(0).img = DrawRain()  ' 绘制雨的功能函数
        ' RotateImage disposes its input, so only the rotated copy survives to be shared below.
        PartImgSz(0).img = RotateImage(PartImgSz(0).img, 5)
        Dim i As Integer
        For i = 0 To UBound(PartImgSz)
            PartImgSz(i).x = Rnd() * w0
            ' y lies between -50 - h0/3 and -50, so the drops enter at staggered times. vy lies
            ' between 20 and 60.
            PartImgSz(i).y = -50 - Rnd() * (h0 / 3)  '让雨的出现有延迟
            PartImgSz(i).vx = 2   '  速度可以指定随机，但是将所有雨的速度都一样为好
            PartImgSz(i).vy = Rnd() * 40 + 20
            PartImgSz(i).dltR = PartImgSz(i).x + 100  '围绕飘动时若 x 往右时的最大值
            PartImgSz(i).dltL = PartImgSz(i).x - 100
            PartImgSz(i).img = PartImgSz(0).img
        Next
    End Sub
    ''' <summary>
    ''' 旋转图片
    ''' </summary>
    ''' <param name="imgSource"></param>
    ''' <param name="RotaAngle"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function RotateImage(ByVal imgSource As Bitmap, _
                                ByVal RotaAngle As Single) As Bitmap
        ' Mod keeps the sign of its left operand, so -30 stays -30 and 370 becomes 10.
        RotaAngle = RotaAngle Mod 360         '     保证为0-360之间小于360
        If imgSource Is Nothing Then     '      图片容错
            Return Nothing
        End If
        Dim sr_w%, sr_h%     '   源图片宽，高
        Dim dw As Int16     '   正方形的一条边
        Dim NewBmr As System.Drawing.Bitmap = Nothing    '   备份出新的正方形的空白画板
        Dim ngc As Graphics   '   新画板的画布
        sr_w = imgSource.Width
        sr_h = imgSource.Height
        '     将原图片拉大成正方形（以最长的那边为边长），主要是为了旋转时不会掉图
        dw = IIf(sr_w > sr_h, sr_w, sr_h)
        NewBmr = New System.Drawing.Bitmap(dw, dw)    '    按运算边长开始绘制空白画板
        ngc = System.Drawing.Graphics.FromImage(NewBmr)
        ngc.TranslateTransform(dw / 2, dw / 2)   '    将画布中心点定位
        ngc.RotateTransform(RotaAngle)      '     按旋转角度旋转画布
        ngc.TranslateTransform(-dw / 2, -dw / 2)         '     解除中心定义
        ngc.DrawImage(imgSource, 0, 0)     '      将图片画在正方形的新画布上；（上面已将画布弄成正方，所以在新画布上图片不会变宽）
        RotateImage = NewBmr.Clone    '       新图片的克隆图片为要存出的旋转图片
        ngc.Dispose()  '  清找内存
        NewBmr.Dispose()
        ' The source bitmap is disposed here, so callers must not use it after this call.
        imgSource.Dispose()
    End Function
    '******************************************************************************************
    Friend Function DrawRain() As Bitmap
        Dim bm As New Bitmap(3, 50)   '   创建空白画板
        Dim rainRect As Rectangle    '  确定椭圆大小的矩形
        Dim rainPath As GraphicsPath  '  作为颜色渐变的路径
        Dim rainBrush As Drawing2D.PathGradientBrush  '  定义油漆桶
        Dim rndNo As Int32    ' 产生的随机数
        Dim rainColor As Color   ' 随机数对应的颜色（为白色和麦色中的一种）
        Dim clrs() As Color
        Dim gf As Graphics = Graphics.FromImage(bm)      '    画布
        rainRect = New Rectangle(0, 0, 4, 50) '      定位椭圆包围盒：长50，宽4
        rainPath = New GraphicsPath        '    定义颜色渐变路径
        rainPath.AddEllipse(rainRect)
        rainBrush = New PathGradientBrush(rainPath)   '    定义油漆桶
        Randomize()
        rndNo = Int(Rnd() * 40)
        ' rndNo is 0 to 39, so rndNo Mod 5 is spread evenly. Remainders 0, 3 and 4 give white and 1 and
        ' 2 give wheat, so about 60% of drops are white and 40% wheat.
        If rndNo Mod 5 = 0 Then
            rainColor = Color.White
        ElseIf rndNo Mod 5 = 1 Then
            rainColor = Color.Wheat
        ElseIf rndNo Mod 5 = 2 Then
            rainColor = Color.Wheat
        Else
            rainColor = Color.White
        End If
        ' The drop fades from alpha 180 at its centre to alpha 10 at its rim.
        rainBrush.CenterColor = Color.FromArgb(180, rainColor)   '   制定油漆桶的颜色
        clrs = {Color.FromArgb(10, rainColor)}    '     颜色数组用于设置外圈颜色
        rainBrush.SurroundColors = clrs     '   设置油漆桶四周的颜色
        gf.FillEllipse(rainBrush, 0, 0, 4, 50)    '  油漆桶开始刷椭圆
        gf.Dispose()  '  清找内存
        rainPath.Dispose()
        rainBrush.Dispose()
        Return bm
    End Function
    ''' <summary>
    ''' 获取烟花的相关参数
    ''' </summary>
    ''' <param name="w0"></param>
    ''' <param name="h0"></param>
    ''' <remarks></remarks>
    Friend Sub GetFireArr(ByVal w0 As Single, ByVal h0 As Single)
        ' Fills only element 0 of a 21-element array. It gets vx 0 and vy 7, dltL is a random
        ' value from 10 to w0 - 10, and dltR is a random value from 10 to h0 - 10.
        Randomize()
        ReDim PartImgSz(20)
        PartImgSz(0).vx = 0
        PartImgSz(0).vy = 7
        PartImgSz(0).dltL = Int(Rnd() * (w0 - 20) + 10)
        PartImgSz(0).dltR = Int(Rnd() * (h0 - 20) + 10)
        ' Int(Rnd() * 4) gives 0 to 3, so one of the four Cases always picks the star image.
        Dim clrNo As Int32 = Int(Rnd() * 4)
        For i As Int32 = 0 To UBound(PartImgSz)
            Select Case clrNo
                Case 0
                    PartImgSz(0).img = My.Resources.红星
                Case 1
                    PartImgSz(0).img = My.Resources.黄星
                Case 2
                    PartImgSz(0).img = My.Resources.绿星
                Case 3
                    PartImgSz(0).img = My.Resources.青星
            End Select
        Next
    End Sub

    Friend Sub GetCjpdFireArr(ByVal w0 As Single, ByVal h0 As Single)
        ' A fixed-position variant: 41 elements, with element 0 set to vx 3, vy 10, dltL 460 and
        ' dltR 260, and a random star colour.
        ReDim PartImgSz(40)
        Randomize()
        PartImgSz(0).vx = 3
        PartImgSz(0).vy = 10
        PartImgSz(0).dltL = 460
        PartImgSz(0).dltR = 260
        Dim clrNo As Int32 = Int(Rnd() * 4)
        For i As Int32 = 0 To UBound(PartImgSz)
            Select Case clrNo
                Case 0
                    PartImgSz(0).img = My.Resources.红星
                Case 1
                    PartImgSz(0).img = My.Resources.黄星
                Case 2
                    PartImgSz(0).img = My.Resources.绿星
                Case 3
                    PartImgSz(0).img = My.Resources.青星
            End Select
        Next
    End Sub
    ''' <summary>
    ''' 获取雪花的相关参数
    ''' </summary>
    ''' <param name="w0"></param>
    ''' <param name="h0"></param>
    ''' <remarks></remarks>
    Friend Sub GetSnowArr(ByVal w0 As Single, ByVal h0 As Single)
        Randomize()
        Dim qj As Int16
        Dim clrs() As Color
        Dim imgUrl$
        Dim ss As Net.WebResponse
        Dim ch As Net.WebRequest
        If Rnd() * 10 >= 0 Then
            ' Density is w0 / 10, so a 960-pixel display gives 97 flakes. Only element 0 receives
            ' an image: a 15x15 gradient from white to faint grey.
            qj = w0 / 10
            ReDim PartImgSz(qj)
            clrs = {Color.White, Color.FromArgb(10, 200, 200, 200)}
            PartImgSz(0).img = DrawGradualImage(15, 15, clrs)
        Else
            qj = w0 / 30
            ReDim PartImgSz(qj)
            Try
                ch = Nothing
                ss = Nothing
                imgUrl = " http://www.imgsource.example/source/imagezy/QJJWT_雪花.gif"
                ch = System.Net.WebRequest.Create(imgUrl)
                ch.Timeout = 3000
                ss = ch.GetResponse
                PartImgSz(0).img = New Bitmap(ss.GetResponseStream)
                ch.Abort()
                ss.Close()
            Catch ex As Exception
                clrs = {Color.White, Color.FromArgb(10, 200, 200, 200)}
                PartImgSz(0).img = DrawGradualImage(15, 15, clrs)
            End Try
        End If
        For i As Int32 = 0 To UBound(PartImgSz)
            PartImgSz(i).x = Rnd() * w0
            PartImgSz(i).y = -40
            ' Math.Sign(Rnd() - 0.3) is +1 about 70% of the time, so most flakes drift right. vx
            ' stays below 2 in size, and vy lies between 2 and 10.
            PartImgSz(i).vx = 2 * Rnd() * Math.Sign(Rnd() - 0.3)
            PartImgSz(i).vy = Rnd() * 8 + 2
            ' dltR and dltL bound each flake's sideways drift to within 50 pixels of its start x.
            PartImgSz(i).dltR = PartImgSz(i).x + Rnd() * 50
            PartImgSz(i).dltL = PartImgSz(i).x - Rnd() * 50
        Next
    End Sub
    ''' <summary>
    ''' 获取横向飞行小球的相关参数
    ''' </summary>
    ''' <param name="w0"></param>
    ''' <param name="h0"></param>
    ''' <remarks></remarks>
    Friend Sub GetHxBallArr(ByVal w0 As Single, ByVal h0 As Single)
        Dim imgs() As Bitmap
        Dim sjs As Int32
        Dim img1 As New Bitmap(2, 2)
        Dim img2 As New Bitmap(2, 2)
        Dim img3 As New Bitmap(2, 2)
        Dim img4 As New Bitmap(2, 2)
        Dim img5 As New Bitmap(2, 2)
        Randomize()
        ' Builds h0 / 15 + 1 balls that enter from the left at x -40, with y from 20 to h0 + 20,
        ' vx from 2 to 22 and no vertical speed.
        Dim qj As Int16 = h0 / 15
        ReDim PartImgSz(qj)
        sjs = Int(Rnd() * 20)
        ' sjs is 0 to 19, so remainder 0 has seven values, remainder 1 has seven and remainder 2
        ' has six. That picks a bright, glowing or white palette for all five ball sizes.
        If sjs Mod 3 = 0 Then
            img1 = DrawGradualImage(3, 3, {Color.Red, Color.White})
            img2 = DrawGradualImage(5, 5, {Color.Green, Color.Yellow})
            img3 = DrawGradualImage(10, 10, {Color.Yellow, Color.OrangeRed})
            img4 = DrawGradualImage(8, 8, {Color.LimeGreen, Color.Orange})
            img5 = DrawGradualImage(5, 5, {Color.Blue, Color.Wheat})
        ElseIf sjs Mod 3 = 1 Then
            img1 = DrawGradualImage(3, 3, {Color.Red, Color.FromArgb(50, 255, 0, 0)})
            img2 = DrawGradualImage(5, 5, {Color.Green, Color.FromArgb(50, 0, 255, 0)})
            img3 = DrawGradualImage(10, 10, {Color.Yellow, Color.FromArgb(80, Color.Yellow)})
            img4 = DrawGradualImage(8, 8, {Color.LimeGreen, Color.FromArgb(50, Color.LimeGreen)})
            img5 = DrawGradualImage(5, 5, {Color.Blue, Color.FromArgb(50, Color.Blue)})
        ElseIf sjs Mod 3 = 2 Then
            img1 = DrawGradualImage(3, 3, {Color.White, Color.FromArgb(10, Color.White)})
            img2 = DrawGradualImage(5, 5, {Color.White, Color.FromArgb(10, Color.White)})
            img3 = DrawGradualImage(10, 10, {Color.White, Color.FromArgb(10, Color.White)})
            img4 = DrawGradualImage(8, 8, {Color.White, Color.FromArgb(10, Color.White)})
            img5 = DrawGradualImage(5, 5, {Color.White, Color.FromArgb(10, Color.White)})
        End If
        imgs = {img1, img2, img3, img4, img5}
        For i As Int32 = 0 To qj
            PartImgSz(i).x = -40
            PartImgSz(i).y = Int(Rnd() * h0 + 20)
            PartImgSz(i).vx = Rnd() * 20 + 2
            PartImgSz(i).vy = 0
            PartImgSz(i).dltR = 0
            PartImgSz(i).dltL = 0
            ' Rnd() * 4 is rounded to 0 to 4, so any of the five images can be picked.
            PartImgSz(i).img = imgs(Rnd() * 4)
        Next
        imgs = Nothing
    End Sub
    ''' <summary>
    ''' 绘制一朵八瓣花
    ''' </summary>
    ''' <param name="shrW"></param>
    ''' <param name="clrArray"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function DrawFlower(ByVal shrW As Int16, ByVal clrArray() As Color) As Image
        ' Builds one petal, copies it at seven more angles, draws all eight together, and adds a
        ' round centre. clrArray needs three colours: the petal centre, the petal edge and inner
        ' centre, and the centre rim.
        Dim clrs1(), clrs2() As Color
        Dim hbImg() As Image
        Dim pgb As PathGradientBrush
        Dim bm As New Bitmap(shrW, shrW)
        Dim gr As Graphics = Graphics.FromImage(bm)
        gr.SmoothingMode = SmoothingMode.HighQuality
        ReDim hbImg(7)
        Dim path1, path2 As GraphicsPath
        Dim flowerImg As Image
        Dim n As Byte
        Dim p1 As New PointF(0, shrW / 2)
        Dim p2 As New PointF(shrW / 12, shrW * 9 / 12)
        Dim p3 As New PointF(shrW / 4, shrW * 7 / 12)
        Dim p4 As New PointF(shrW * 5 / 12, shrW / 2)
        Dim p5 As New PointF(shrW / 4, shrW * 5 / 12)
        Dim p6 As New PointF(shrW / 12, shrW / 4)
        Dim p7 As PointF = p1
        ' Seven points give two cubic Bézier segments (1 + 3 x 2), outlining a petal in the left
        ' half of the square that closes back at p1.
        Dim pts() As PointF = {p1, p2, p3, p4, p5, p6, p7}
        '   画出第一片花瓣
        path1 = New GraphicsPath
        path1.AddBeziers(pts)
        pgb = New PathGradientBrush(path1)
        pgb.CenterColor = clrArray(0)
        pgb.CenterPoint = New Point(shrW \ 12, shrW \ 2)
        clrs1 = {clrArray(1)}
        pgb.SurroundColors = clrs1
        gr.FillPath(pgb, path1)
        hbImg(0) = bm.Clone
        '   旋转得到其余花瓣
        n = 1
        For angle As Int16 = 45 To 315 Step 45
            ' The translate and rotate calls add to the existing transform, so the angles add up:
            ' 45, 135, 270, 450, 675, 945 and 1260 degrees. Reduced, these are 45, 135, 270, 90,
            ' 315, 225 and 180, which are the seven non-zero multiples of 45. Clear ignores the
            ' transform.
            gr.TranslateTransform(shrW / 2, shrW / 2)
            gr.RotateTransform(angle)
            gr.TranslateTransform(-shrW / 2, -shrW / 2)
            gr.Clear(Color.FromArgb(0, 0, 0, 0))
            gr.DrawImage(hbImg(0), 0, 0)
            hbImg(n) = bm.Clone
            n += 1
        Next
        gr.Clear(Color.FromArgb(0, 0, 0, 0))
        ' The transform left over is 180 degrees about the centre. That maps the set of eight
        ' petals and the round centre onto themselves, so the result is unchanged.
        For t As Byte = 0 To 7
            gr.DrawImage(hbImg(t), 0, 0)
        Next
        '   画花蕊
        path2 = New GraphicsPath
        path2.AddEllipse(New Rectangle(shrW * 5 / 12, shrW * 5 / 12, shrW / 6, shrW / 6))
        pgb = New PathGradientBrush(path2)
        pgb.CenterColor = clrArray(1)
        clrs2 = {clrArray(2)}
        pgb.SurroundColors = clrs2
        gr.FillPath(pgb, path2)
        flowerImg = bm.Clone
        gr.Dispose()
        bm.Dispose()
        path1.Dispose()
        path2.Dispose()
        Return flowerImg
    End Function
    ''' <summary>
    ''' 获取飘心的相关参数
    ''' </summary>
    ''' <param name="w0"></param>
    ''' <param name="h0"></param>
    ''' <remarks></remarks>
    Friend Sub GetHeartArr(ByVal w0 As Single, ByVal h0 As Single)
        ' Builds w0 / 40 + 1 hearts that start at the bottom edge and rise. Each gets its own
        ' bitmap of hh * 1.5 by hh, where hh lies between 20 and w0 / 10 + 20. On a 960-pixel
        ' display, hh 40 gives a 60x40 heart.
        Dim hh As Int16 = 80
        Dim clr1, clr2 As Color
        Dim qj As Int16 = w0 / 40
        ReDim PartImgSz(qj)
        Randomize()
        clr1 = Color.Red
        clr2 = Color.FromArgb(50, 255, 0, 0)
        For i As Int32 = 0 To qj
            PartImgSz(i).x = Rnd() * w0
            PartImgSz(i).y = h0
            PartImgSz(i).vx = Rnd() * 2 * Math.Sign(Rnd() - 0.3)
            ' vy is between -1 and -5, so the hearts move upward. vx drifts right about 70% of the
            ' time.
            PartImgSz(i).vy = -(Rnd() * 4 + 1)
            PartImgSz(i).dltR = PartImgSz(i).x + Rnd() * 50
            PartImgSz(i).dltL = PartImgSz(i).x - Rnd() * 50
            hh = Rnd() * w0 / 10 + 20
            PartImgSz(i).img = DrawHeart(hh * 3 / 2, hh, clr1, clr2)
        Next
    End Sub
    ''' <summary>
    ''' 获取上升水泡的相关参数
    ''' </summary>
    ''' <param name="w0"></param>
    ''' <param name="h0"></param>
    ''' <remarks></remarks>
    Friend Sub GetBallArr(ByVal w0 As Single, ByVal h0 As Single)
        ' Builds w0 / 40 + 1 bubbles that start 80 pixels below the bottom edge and rise at 2 to 6
        ' pixels per step.
        Dim clrNo As Int16
        Dim qsz As Int16 = 80
        Dim clrs() As Color
        Dim qj As Int16 = w0 / 40
        ReDim PartImgSz(qj)
        Randomize()
        clrs = {Color.Red, Color.Green, Color.Blue, Color.Aqua, Color.Magenta, Color.Lime, Color.Yellow}
        clrNo = 0
        For i As Int32 = 0 To qj
            PartImgSz(i).x = Rnd() * w0
            PartImgSz(i).y = h0 + 80
            PartImgSz(i).vx = Rnd() * Math.Sign(Rnd() - 0.3)
            PartImgSz(i).vy = -(Rnd() * 4 + 2)
            PartImgSz(i).dltR = PartImgSz(i).x + Rnd() * 50
            PartImgSz(i).dltL = PartImgSz(i).x - Rnd() * 50
            ' CInt rounds Rnd() * 6 to 0..6, which covers all seven colours. The size is 30 to 30
            ' + w0 / 10, so 30 to 126 on a 960-pixel display.
            clrNo = CInt(Rnd() * 6)
            qsz = CInt(Rnd() * w0 / 10) + 30
            PartImgSz(i).img = DrawBobble(qsz, qsz, clrs(clrNo))
        Next
        clrs = Nothing
    End Sub
    '***************************************************************************************
    ''' <summary>
    ''' 返回一个水泡图片
    ''' </summary>
    ''' <param name="w"></param>
    ''' <param name="h"></param>
    ''' <param name="clr"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function DrawBobble(ByVal w As Int16, ByVal h As Int16, ByVal clr As Color) As Bitmap
        Dim bm As New Bitmap(w, h)
        Dim mgc As Graphics = Graphics.FromImage(bm)
        Dim c1, c2, c3, c4 As Color
        c1 = Color.FromArgb(100, 255, 255, 255)
        c2 = Color.FromArgb(100, clr.R, clr.G, clr.B)
        c3 = Color.FromArgb(40, clr.R, clr.G, clr.B)
        c4 = Color.FromArgb(0, 255, 255, 255)
        Dim c() As Color = {c1, c2, c3, c4, c4}   '  定义颜色色彩调和处理
        ' In a PathGradientBrush blend, position 0 is the outline and 1 is the centre. The rim is
        ' translucent white, it turns to the colour within 4% and fades to alpha 40 at 10%, and it
        ' is fully clear from 15% inward, giving a hollow ring.
        Dim p() As Single = {0, 0.04, 0.1, 0.15, 1}    '  进行颜色调和处理时的比值
        Dim cbd As New System.Drawing.Drawing2D.ColorBlend()   '  定义色彩调和处理时的对象
        cbd.Positions = p
        cbd.Colors = c
        Dim gpth As New GraphicsPath()
        Dim rec As Rectangle = New Rectangle(0, 0, w, h)
        gpth.AddEllipse(rec)     '      添加一个外包围盒
        Dim pgb As New PathGradientBrush(gpth)
        pgb.InterpolationColors = cbd     '  赋值带有色彩调和的颜色
        mgc.CompositingQuality = CompositingQuality.HighQuality
        mgc.SmoothingMode = SmoothingMode.AntiAlias
        mgc.FillPath(pgb, gpth)

        ' 处理高光圈
        Dim gpth2 As New GraphicsPath(), prc As Rectangle
        Dim cc1, cc2 As Color, pts() As Single
        ' The highlight ellipse starts at (w/4, -10) with size w/8 by w/4. For w 80 that is (20,
        ' -10, 10, 20). It is filled after the canvas is rotated 40 degrees about the origin.
        prc = New Rectangle(w / 4, -10, w / 8, w / 4)
        gpth2.AddEllipse(prc)
        pgb = New PathGradientBrush(gpth2)
        cc1 = Color.FromArgb(255, 255, 255, 255)
        cc2 = Color.FromArgb(0, 255, 255, 255)
        c = {cc2, cc1, cc1, cc1}
        pts = {0, 0.3, 0.5, 1}
        cbd = New ColorBlend()
        cbd.Positions = pts
        cbd.Colors = c
        pgb = New PathGradientBrush(gpth2)
        pgb.InterpolationColors = cbd
        mgc.RotateTransform(40)
        mgc.FillPath(pgb, gpth2)

        mgc.Dispose()  '  干掉画家，防占内存
        pgb.Dispose()
        gpth.Dispose()
        gpth2.Dispose()
        Return bm
    End Function
    ''' <summary>
    ''' 返回一个心形图片
    ''' </summary>
    ''' <param name="w"></param>
    ''' <param name="h"></param>
    ''' <param name="clr1"></param>
    ''' <param name="clr2"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function DrawHeart(ByVal w As Int16, ByVal h As Int16, ByVal clr1 As Color, ByVal clr2 As Color) As Bitmap
        Dim pgb As PathGradientBrush
        Dim clrs() As Color
        Dim bm As New Bitmap(w, h)
        Dim gr As Graphics = Graphics.FromImage(bm)
        gr.SmoothingMode = SmoothingMode.AntiAlias
        Dim hPath As GraphicsPath
        Dim p1 As New PointF(w / 2, h / 5)
        Dim p10, p11, p12, p13 As PointF
        Dim p2 As New PointF(w * 3 / 8, h / 10)
        Dim p3 As New PointF(w / 4, 0)
        Dim p4 As New PointF(w / 8, h / 5)
        Dim p5 As New PointF(0, h / 3)
        Dim p6 As New PointF(w / 4, h * 4 / 5)
        Dim p7 As New PointF(w / 2, h)
        Dim p8 As New PointF(w * 3 / 4, h * 4 / 5)
        Dim p9 As New PointF(w, h / 3)
        p10 = New PointF(w * 7 / 8, h / 5)
        p11 = New PointF(w * 3 / 4, 0)
        p12 = New PointF(w * 5 / 8, h / 10)
        p13 = p1
        hPath = New GraphicsPath
        ' Thirteen points give four cubic Bézier segments (1 + 3 x 4). The outline runs from the
        ' top notch p1 over the left lobe to the bottom tip p7, then over the right lobe back to
        ' p1.
        Dim pts() As PointF = {p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13}
        hPath.AddBeziers(pts)
        pgb = New PathGradientBrush(hPath)
        pgb.CenterColor = clr1
        clrs = {clr2}
        pgb.SurroundColors = clrs
        gr.FillPath(pgb, hPath)
        gr.Dispose()
        hPath.Dispose()
        pgb.Dispose()
        Return bm
    End Function
    ''' <summary>
    ''' 绘制立体文字
    ''' </summary>
    ''' <param name="strWord"></param>
    ''' <param name="wzFont"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Draw3Wwz(ByVal strWord$, ByVal wzFont As Font) As Bitmap
        ' Converts the text to a path, then fills shifted copies in deepening red before a white
        ' face. The bitmap is 50 pixels wider than the measured text to leave room for the offset.
        strWord = CmFh(strWord)
        ' 创建图形和字体
        Dim imgSize As SizeF = GetWordSize(strWord, wzFont)
        Dim Bm As New Bitmap(CInt(imgSize.Width + 50), CInt(imgSize.Height))
        Dim G As Graphics = Graphics.FromImage(Bm)
        G.SmoothingMode = SmoothingMode.AntiAlias
        Dim sb As SolidBrush = Nothing
        G.SmoothingMode = SmoothingMode.AntiAlias
        G.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias ' 设置文字光滑，很重要
        ' 创建路径，将文字添加到路径中
        Dim myPath As New GraphicsPath
        Dim strFormat As New StringFormat
        Dim f2Family As New FontFamily(wzFont.Name)
        myPath.AddString(strWord, f2Family, wzFont.Style, wzFont.Size, New Point(0, 0), strFormat)
        ' 将路径存储到数组中
        Dim pointArr() As PointF = myPath.PathPoints
        Dim typeArr() As Byte = myPath.PathTypes
        Dim nmyPath As GraphicsPath = Nothing
        Dim sz As Single, shift As Single
        Dim clr As Color
        ' Only a 1024x768 screen uses the smaller depth of 0.1. Every other size uses 0.14.
        If SCREEN_W = 1024 AndAlso SCREEN_H = 768 Then
            sz = 0.1
        Else
            sz = 0.14
        End If
        ' Points are shifted in place, so the offsets add up. After k steps the path has moved
        ' 0.001 * k(k+1)/2 pixels, which is about 5 pixels at depth 0.1 and about 10 at 0.14.
        For shift = 0 To sz Step 0.001
            '   遍历path中的各个点，对其按照w的值进行偏移
            For i As Int32 = 0 To myPath.PointCount - 1
                pointArr(i).Y = pointArr(i).Y + shift
                pointArr(i).X = pointArr(i).X + shift
            Next
            '   创建新的path
            nmyPath = New GraphicsPath(pointArr, typeArr)
            ' Red rises with shift, from 105 up to 205 at depth 0.1 or 245 at depth 0.14. The
            ' last, most shifted path is then filled white.
            clr = Color.FromArgb(255, 105 + shift * 1000, 0, 0)
            sb = New SolidBrush(clr)
            G.FillPath(sb, nmyPath) ' 填充路径
        Next
        G.FillPath(Brushes.White, nmyPath)
        G.Dispose()
        nmyPath.Dispose()
        f2Family.Dispose()
        strFormat.Dispose()
        myPath.Dispose()
        sb.Dispose()
        Return Bm
    End Function
    Friend Sub drawWzInZm()
        ' Draws a two-line notice on the device context obtained for handle 0 and releases it at
        ' once. Any error is swallowed.
        Try
            Dim hdc As IntPtr = API.GetDC(0)         '    在屏幕上根据窗口句柄获取设备入口
            Dim g As Graphics
            g = Graphics.FromHdc(hdc)
            Dim bsh As New HatchBrush(HatchStyle.Percent30, Color.Red, Color.Black)
            Dim ts0 As SizeF = GetWordSize("正在检测网络", New System.Drawing.Font("宋体", 30))
            ' x centres the first line's width on the screen. y starts one line height above the
            ' middle, so the two lines straddle the centre.
            g.DrawString("正在检测网络" & vbCrLf & "请稍等...", New Drawing.Font("宋体", 30), bsh, SCREEN_W / 2 - ts0.Width / 2, SCREEN_H / 2 - ts0.Height)
            g.Dispose()
            API.ReleaseDC(0, hdc)
            bsh.Dispose()
        Catch ex As Exception
        End Try
    End Sub
    Friend Sub GetQpczWP()
        ' Takes the explanation text from GetCzText, sets Word.cm under the text lock, starts
        ' fetching a background according to BackImgType, and stores the formatted text in
        ' Word.cy. The image threads run separately, so Word.cy can be set before any picture
        ' arrives.
        Dim czNr$ = ""
        GetCzText(czNr)
        ' Word.size is measured from the raw text plus two extra characters, in 黑体 at 60 pixels.
        Word.size = GetWordSize(czNr & "加加", New Font("黑体", 60, FontStyle.Regular, GraphicsUnit.Pixel))
        TextLockYN = True
        If AutoYycz = "zw" Then
            If Cznr = "dc" Then    '   单词朗读只获取第一个词性和解释
                Word.cm = czNr
            Else
                If InStr(czNr, "，") > 1 Then
                    ' In "zw" mode, when a "，" appears after the first character, Word.cm is the
                    ' text before it. A comma at position 1 keeps the whole text.
                    Word.cm = Mid(czNr, 1, InStr(czNr, "，") - 1)
                Else
                    Word.cm = czNr
                End If
            End If
        ElseIf AutoYycz = "yw" Then
            If Cznr = "dc" Then    '   单词朗读只获取第一个词性和解释
                Word.cm = czNr
            Else
                ' Appending vbCr guarantees a match. "dog" & vbCr & "cat" gives "dog", and plain
                ' "dog" stays "dog".
                Word.cm = Mid(czNr, 1, InStr(czNr & vbCr, vbCr) - 1)  '第一行（无行则全部）
            End If
        End If
        BackImgWebPath = Nothing
        Dim sltBmWeb As String, fdz As Int32, bmxx$, bmxx0$   '   取所选择文字
        Dim wyDz$
        Dim bdzfc As String, zfc1 As Int32     '  按标点符号分割的字符串分组，和每一组的根本字符
        Dim tgwzjg As System.Threading.Thread, getImg As System.Threading.Thread
        Select Case BackImgType
            Case BackImgSelectType.百度图片
                If Not SeekImgRun AndAlso NetLinkYN Then

                    sltBmWeb = UCase(System.Web.HttpUtility.UrlEncode(Word.cm, System.Text.Encoding.GetEncoding("UTF-8")))
                    wyDz = "http://www.google.com.hk/search?hl=zh-CN&newwindow=1&safe=strict&tbo=d&biw=1440&bih=711&site=imghp&tbm=isch&sa=1&q=" & sltBmWeb
                    wyDz = "http://cn.bing.com/images/search?q=" & sltBmWeb & "&qs=n&form=QBIR&pq=%E9%A3%8E%E6%83%85&sc=8-2&sp=-1&sk="
                    ' Navigates MeImg's browser even when no ImgBrows form is open. Only the
                    ' second wyDz assignment is used.
                    MeImg.WebBrowser1.Navigate(wyDz)
                    wyym = Nothing
                End If
            Case BackImgSelectType.本站图片
                bmxx = Word.cm
                ' BinarySearch needs ImgGjcList sorted ascending. A negative result means the word
                ' is absent, and nothing is fetched. ImgPathList must be in the same order,
                ' because the found index is used there.
                fdz = ImgGjcList.BinarySearch(bmxx)
                If fdz >= 0 Then
                    bmxx0 = ImgPathList(fdz)
                    bdzfc = bmxx0
                    bmxx0 = Nothing
                    zfc1 = bdzfc.Split(",").Length  '   逗号分割的段数
                    If zfc1 = 1 Then  '    只有一个图片网址的处理
                        bmxx0 = bdzfc
                    Else   '     有至少两个图片网址的，则随机获取一个
                        Randomize()
                        Dim xhf As Int32  '     随机到的序号
                        ' Rounding gives an index from 0 to count - 1. The first and last
                        ' addresses come up about half as often as the others.
                        xhf = Rnd() * (zfc1 - 1)
                        bmxx0 = bdzfc.Split(",")(xhf)
                    End If
                    bmxx0 = Replace(bmxx0, vbLf, "")   '  替换掉回车符
                    ' Only an address with "B" as its 37th character sets the web and local paths.
                    ' GetImgForUrl still starts for any non-empty address and uses whatever paths
                    ' are already set.
                    If Mid(bmxx0, 37, 1) = "B" Then
                        BackImgWebPath = bmxx0
                        ' Right(bmxx0, 4) keeps the dot and extension, so "…/x.jpg" becomes
                        ' "<ID>.jpg".
                        BackImgBdPath = DirPath & "tempImg\" & Word.ID & Right(bmxx0, 4)    ' 必须存成jpg图
                    End If
                    If bmxx0 <> Nothing Then
                        If Not SeekImgRun AndAlso NetLinkYN Then
                            getImg = New Threading.Thread(AddressOf GetImgForUrl)
                            getImg.Start()
                        End If
                    End If
                End If
            Case BackImgSelectType.软件收藏
                tgwzjg = New Threading.Thread(AddressOf GetSjBackimgForMl)
                tgwzjg.Start()
            Case BackImgSelectType.照片图片目录
                tgwzjg = New Threading.Thread(AddressOf GetSjBackimgForMl)
                tgwzjg.Start()
        End Select
        ' 图片逻辑处理完，现整理单词解释
        If AutoYycz = "zw" Then       '   这只是为了处理从自动获取单词时的切换词义的功能（先是整理中文）
            If Cznr = "jz" Then   '   此函数是用来切换词展的分行问题的，只有中文才需要
                Dim hzs%   '     解释的序号
                Dim bds$()   '     按标点符号分隔的解释数组
                ' In the "zw" and "jz" case, each "；" is followed by a line break before the text
                ' becomes Word.cy.
                bds = czNr.Split("；")    '按中文标点符号分隔成多个词义，去掉中间的标点符号
                czNr = Nothing
                For hzs = 0 To bds.Length - 1
                    If hzs < bds.Length - 1 Then
                        czNr &= bds(hzs) & "；" & vbCrLf
                    Else
                        czNr &= bds(hzs)
                    End If
                Next
            End If
        End If
        '*************************
        Word.cy = czNr

        TextLockYN = False


    End Sub
    ''' <summary>
    ''' Picks a random row from hyzj and decodes its first column with DcJmJmZf into Word.cy.
    ''' Word.cm, the chosen word, is the banner; Word.py is set to the banner style. If a needed
    ''' picture file is missing, Word.cm is set to Nothing and the method returns early.
    ''' </summary>
    Friend Sub GetDlczWP()
        Dim dbPath$
        Dim sql$
        sql = "select * from hyzj "
        dbPath = DirPath & "data\hyzj.mdb"
        Dim biao$ = "hyzj"
        Dim ok As Boolean = DataSeek(dbPath, biao, sql)

        Dim cs As String = "no"    ' 是否进行数据库测试
        Word.py = "喜庆"

        Dim maxNo As Int16
        Dim rowNo As Int16
        If ok Then
            maxNo = MdbTable.Rows.Count
            Randomize()
            ' The row index lies between 0 and the row count minus 1. An empty table would make
            ' Rows.Item(0) throw.
            rowNo = Int(Rnd() * maxNo)
            MdbRow = MdbTable.Rows.Item(rowNo)
            Word.cy = MdbRow(0)
            ' The first column is passed through DcJmJmZf before it is stored in Word.cy.
            Word.cy = DcJmJmZf(Word.cy, "2", YSMM)
            MdbTable.Dispose()
            MdbRow.Delete()
        End If
        ' Word.size is measured from the existing Word.cm plus two characters, in 黑体 at 30 pixels.
        ' It sizes the banner below.
        Word.size = GetWordSize(Word.cm & "加j", New Font("黑体", 30, FontStyle.Regular, GraphicsUnit.Pixel))
        If cs = "no" Then
            Dim fdz As Int32, bmxx$, bmxx0$   '   取所选择文字
            Dim bdzfc As String, zfc1 As Int32     '  按标点符号分割的字符串分组，和每一组的根本字符
            Dim getImg As System.Threading.Thread
            ' The picture lookup and the thread start follow the same rules as the 本站图片 case of
            ' GetQpczWP.
            bmxx = Word.cm
            fdz = ImgGjcList.BinarySearch(bmxx)
            If fdz >= 0 Then
                bmxx0 = ImgPathList(fdz)
                bdzfc = bmxx0
                bmxx0 = Nothing
                zfc1 = bdzfc.Split(",").Length  '   逗号分割的段数
                If zfc1 = 1 Then  '    只有一个图片网址的处理
                    bmxx0 = bdzfc
                Else   '     有至少两个图片网址的，则随机获取一个
                    Randomize()
                    Dim xhf As Int32  '     随机到的序号
                    xhf = Rnd() * (zfc1 - 1)
                    bmxx0 = bdzfc.Split(",")(xhf)
                End If
                bmxx0 = Replace(bmxx0, vbLf, "")   '  替换掉回车符
                If Mid(bmxx0, 37, 1) = "B" Then
                    BackImgWebPath = bmxx0
                    BackImgBdPath = DirPath & "tempImg\" & Word.ID & Right(bmxx0, 4)    ' 必须存成jpg图
                    If bmxx0 <> Nothing Then
                        If Not SeekImgRun AndAlso NetLinkYN Then
                            getImg = New Threading.Thread(AddressOf GetImgForUrl)
                            getImg.Start()
                        End If
                    End If
                End If
            End If
        Else   '   用于测试时的处理，及抓取测试图片
            BackImgWebPath = cs
            BackImgBdPath = Application.StartupPath & "\tempImg\" & Mid(cs, InStrRev(cs, "/") + 1)
            Dim getImg As New Threading.Thread(AddressOf GetImgForUrl)
            getImg.Start()
        End If
        ' Without the base picture, Word.cm is cleared and nothing else is drawn.
        Dim zjtxs$ = DirPath & "pic\dmdw3.jpg"
        If Not File.Exists(zjtxs) Then
            Word.cm = Nothing   '  在判断背景图片时，判断Word.cm为nothing不进行二行图片赋值
            Exit Sub
        End If
        SjBackImg = GetImgForArray(zjtxs)
        BackImg = SjBackImg.Clone  '背景层画对联底图
        Dim sjzi() As String
        Dim czNr$ = Nothing
        ' Each "；" in Word.cy starts a new line in czNr. The part count also decides whether a
        ' vertical banner is drawn.
        sjzi = Word.cy.Split("；")
        For f As Int32 = 0 To sjzi.Length - 1
            If f < (sjzi.Length - 1) Then
                czNr &= sjzi(f) & "；" & vbCrLf
            Else
                czNr &= sjzi(f)
            End If
        Next

        TextLockYN = True  ' 将词解释锁住后先给词解释赋值
        '       前景图片设置
        Dim twz1 As Int32, twz2 As Int32     ' 因为文字内容总是两行的所以每行文字都有独立的图片，以宽度对齐
        Dim myImg1_a As Bitmap, dwPath As String, myImg1_a_temp As Bitmap
        Dim wzBrush As SolidBrush
        wzBrush = Nothing
        dwPath = Nothing
        ' Word.py chooses the texture and text colour. Any other value leaves dwPath as Nothing,
        ' the File.Exists test fails, and the method exits.
        If Word.py = "喜庆" Then
            dwPath = DirPath & "\pic\喜庆横联底纹1.jpg"
            wzBrush = New SolidBrush(Color.Yellow)
        ElseIf Word.py = "中性" Then
            dwPath = DirPath & "\pic\中性横联底纹1.jpg"
            wzBrush = New SolidBrush(Color.Black)
        End If
        If Not File.Exists(dwPath) Then
            Word.cm = Nothing
            Exit Sub
        End If
        ' The banner is the text size plus 100 by 50, with the texture stretched over it. For text
        ' measuring 300x40, the banner is 400x90 and the text starts at x 60, y 25.
        twz1 = Int(Word.size.Width) + 100
        twz2 = Int(Word.size.Height) + 50
        myImg1_a = New Bitmap(twz1, twz2)
        myImg1_a_temp = GetImgForArray(dwPath)    '    取第一行单词显示框
        Dim grp As Graphics = Graphics.FromImage(myImg1_a)
        grp.DrawImage(myImg1_a_temp, 0, 0, twz1, twz2)
        grp.DrawString(Word.cm, New Font("黑体", 30), wzBrush, 10 + (myImg1_a.Width - Word.size.Width) / 2, 25)
        ' ForeCtrl keeps a copy of the banner. Its height sets fy below.
        ForeCtrl = myImg1_a.Clone   ' 主要用于控制前景停留的位置

        If sjzi.Length = 2 Then   ' 判断是否为一行字,这部分是二行字的判断

            If Word.py = "喜庆" Then
                dwPath = DirPath & "\pic\喜庆纵联底纹1.jpg"
            ElseIf Word.py = "中性" Then
                dwPath = DirPath & "\pic\中性纵联底纹1.jpg"
            End If
            If Not File.Exists(dwPath) Then
                Word.cm = Nothing
                Exit Sub
            End If
            ' The column count follows the length of the first part: 1 to 18 characters give one
            ' column, and 19 to 36 give two. Any other length, 0 included, gives three. A
            ' 20-character part makes fw two character widths plus 10.
            Dim hzSize As System.Drawing.SizeF = grp.MeasureString("中", New Font("黑体", 25))
            Dim hz2 As Int32 = Len(sjzi(0))    '   暂时定为取第一段中文的长度
            fh = hzSize.Height * 18    '  定义此前景要素的高度
            If hz2 > 0 AndAlso hz2 <= 18 Then
                fw = hzSize.Width + 10
            ElseIf hz2 > 16 AndAlso hz2 <= 36 Then
                fw = hzSize.Width * 2 + 10
            Else
                fw = hzSize.Width * 3 + 10
            End If
            myImg1_a_temp = GetImgForArray(dwPath)    '  以上为重判定前景宽高 
            twz1 = CInt(fw) - 5  '    为了宽高美观
            ' The panel is as tall as the screen minus half the background height. Its top is
            ' placed so that the banner's height fits below it.
            twz2 = SCREEN_H - CInt(SjBackImg.Height / 2)
            ForeImg = New Bitmap(twz1, twz2)
            grp = Graphics.FromImage(ForeImg) '   定义前景的逻辑位置
            grp.DrawImage(myImg1_a_temp, 0, 0, twz1, twz2)
            fy = SjBackImg.Height - ForeCtrl.Height
            fx = 50  '   设置水印文字竖排时x，y的初始坐标
            ForeDhzs = 1 : ForeLockYN = False  '前景层画纵联
        Else
            ' Texts that do not have exactly two parts are drawn in white on a 600x400 translucent
            ' blue panel.
            myImg1_a = New Bitmap(600, 400)
            grp = Graphics.FromImage(myImg1_a)
            wzBrush = New SolidBrush(Color.FromArgb(80, 0, 0, 255))
            grp.FillRectangle(wzBrush, New Rectangle(0, 0, 600, 400))
            grp.DrawString(czNr, New Font("黑体", 25), Brushes.White, 10, 10)
        End If
        Word.cy = czNr
        TextLockYN = False
    End Sub

    ''' <summary>
    ''' Matches DrawSltTowbk's signature so SeekSltImg can hand it to MeNet.Invoke.
    ''' </summary>
    Private Delegate Sub PastImg()

End Module
