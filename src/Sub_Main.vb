Option Strict Off

Imports System.IO
Imports System.Threading

''' <summary>
''' 程序入口及全局变量
''' </summary>
Module Sub_Main
    '窗体
    Public MeNet As FormNet
    Public MeGame As FormGame
    Public MeImg As ImgBrows
    ''' <summary>
    ''' Cshh does not create this form, unlike MeNet, MeGame and MeImg, so it stays Nothing until
    ''' something assigns it.
    ''' </summary>
    Public MePj As FormPj
    Public MyPlayer As WMPLib.WindowsMediaPlayer   '播放器

    '程序状态
    Public DirPath As String      '程序目录，以"\"结尾
    Public YSMM As String = "清词丽句" '加解密密码
    Public CxFs As String         '查询方式（树状视图根节点名或娱乐、词展子模式）
    ''' <summary>
    ''' Cshh loads it from the 是否多媒体 entry of data\config.xml, and the settings form writes ZJS or
    ''' WB to both this field and that entry.
    ''' </summary>
    Public DmtmsYN As String      '显示模式 DMT 多媒体，WB 迷你式，ZJS 最简式
    Public AutoYycz As String     '词展模式 zw yw no
    Public Cznr As String         '词展内容 dc jz yy scb
    Public Jqm As String          '机器码
    ''' <summary>
    ''' It is filled through Val, so a missing or non-numeric version text gives 0.
    ''' </summary>
    Public BdBbh As Double        '本地版本号
    Public NetBbh As Double       '网络版本号
    Public SCREEN_W, SCREEN_H As Integer
    Public curePage As Integer    '记录号当前页
    Public Recodnum As Integer    '词库记录数
    Public MjpdNo As Integer      '媒体播放状态号
    Public fy0 As Integer         '五词魔方共用字位置
    Public DhGb As IntPtr         '动画光标

    '开关
    Public NetLinkYN, RegYN, czYN, pjMs, SeekImgRun, PartImgDown, yyPy As Boolean
    Public AutoSaveYN, AutoPartYN, AutoMusicYN, AutoSeekYN As Boolean
    '绘图线程锁（为真时绘图线程不读该层）
    Public BackLockYN, ForeLockYN, TextLockYN, PartLockYN, ZjLockYN As Boolean

    '词目
    Public Structure Cmxx
        Public ID As Integer
        Public cm, py, cy, zj, userName As String
        Public size As SizeF
        Public cyheight As Integer
    End Structure
    ''' <summary>
    ''' The current entry is shared between forms: callers set Word.cm and the other fields first,
    ''' then open a form or draw, and the forms read the values from here.
    ''' </summary>
    Public Word As Cmxx
    Public WordInfor(,) As String  '查询结果
    Public MdbTable As DataTable
    Public MdbRow As DataRow
    ''' <summary>
    ''' Entries are held in encoded form, built as DcJmJmZf(text, 1, YSMM), so YSMM has to match the
    ''' password the stored data was encoded with.
    ''' </summary>
    Public Szcy() As String        '四字成语（库中存储形式）
    Public SzcySz() As String      '成语首字
    Public Bcfsz As New Collection '既作首字又作尾字的字
    Public CyjlStr As String       '成语接龙文字
    Public FormTitle As String     '英语单词分解说明
    Public Hxdm As String

    '图片
    Public BackImg, BackImg0, SjBackImg, ForeImg, ForeImg0, ForeCtrl, PictureTextImg As Bitmap
    Public BackImgWebPath, BackImgBdPath, ForeImgWebPath, ForeImgBdPath As String
    Public BackDhzs, ForeDhzs As Integer     '帧数
    Public fx, fy, fw, fh As Single          '前景位置
    Public wyym As String                    '网页代码
    Public SjBackImgLb As New List(Of String) '本站背景图名
    Public ImgPathList As New ArrayList      '图片地址（与关键词对应）
    Public ImgGjcList As New ArrayList       '图片关键词
    Public ImgTpList As New ArrayList        '图片列表行

    '粒子
    Public Structure PartImg
        Public img As Image
        Public x, y, vx, vy, dltL, dltR As Single
        Public txt As String
    End Structure
    ''' <summary>
    ''' The particle builders (ModImg's Get…Arr functions and DownPartImg) rebuild this array, and
    ''' each call of FormGame.MoveLz moves it one step.
    ''' </summary>
    Public PartImgSz() As PartImg
    Public PartName As PartWay

    ''' <summary>
    ''' This picks the transition that DrawDmt plays; the tests require every value to finish within
    ''' 31 frames, with FormGame.trbc at 1.0.
    ''' </summary>
    Public BackMoveWay, ForeMoveWay As BackMoveWayLb
    Public BackImgType As BackImgSelectType
    Public Cjfw As CjfwLb

    Public Enum BackImgSelectType
        照片图片目录
        软件收藏
        本站图片
        百度图片
    End Enum
    Public Enum BackMoveWayLb
        原地不动
        自左向右
        自右向左
        自上向下
        自下向上
        圆形展开
        方形展开
        左右展开
        上下展开
        上下翻转
        左右对接
        站立
        开门
        淡入
        缓入
        缓降
    End Enum
    Public Enum PartWay
        粒子
        flower
        snow
        rain
        leaf
        lover
        ball
        fire
        circle
    End Enum
    Public Enum CjfwLb
        基本词句
        一般词句
        全部词句
    End Enum
    '输入框面板高度
    Public Enum panelHd
        midH = 200
        maxH = 360
    End Enum

    ''' <summary>
    ''' Windows Forms and the media player COM object need a single-threaded apartment on the main
    ''' thread.
    ''' </summary>
    <STAThread()> _
    Sub Main()
        ' This must run before Cshh creates any form, or those controls keep the classic look.
        Application.EnableVisualStyles()
        Cshh()
        ' This shows MeNet and pumps messages until MeNet closes; this call does not show MeGame
        ' or MeImg.
        Application.Run(MeNet)
    End Sub

    ''' <summary>初始化程序状态，建立各窗体（主窗体未显示）</summary>
    Friend Sub Cshh()
        ' This is a process-wide switch that lets threads other than the creator use controls
        ' without an InvalidOperationException; the *LockYN flags are what keep the drawing
        ' threads off a layer.
        Control.CheckForIllegalCrossThreadCalls = False
        ' The path ends with a backslash so later paths are plain concatenations, such as DirPath
        ' & "data\config.xml".
        DirPath = Path.GetDirectoryName(GetType(Sub_Main).Assembly.Location) & "\"
        ' CreateDirectory does nothing when the folder already exists, so repeated starts need no
        ' existence check.
        Directory.CreateDirectory(DirPath & "image")   '媒体配置与下载图片目录
        Directory.CreateDirectory(DirPath & "tempImg")
        SCREEN_W = Screen.PrimaryScreen.Bounds.Width
        SCREEN_H = Screen.PrimaryScreen.Bounds.Height
        Dim cfg As String = DirPath & "data\config.xml"
        DmtmsYN = ReadXml(cfg, "是否多媒体", "title")
        BdBbh = Val(ReadXml(cfg, "版本号", "title"))
        ' The network is probed once here, and the result is kept in NetLinkYN.
        NetLinkYN = NetLinked()
        RegYN = False
        DhGb = Cursors.WaitCursor.Handle
        MyPlayer = New WMPLib.WindowsMediaPlayer
        ' The handler is wired before any form exists, so state changes from the first URL
        ' assignment already reach it.
        AddHandler MyPlayer.PlayStateChange, AddressOf FormNet.PlayStateChange
        ' All the globals above are set before any form is constructed, so the constructors can
        ' already read DirPath, DmtmsYN and the screen size.
        MeNet = New FormNet
        MeGame = New FormGame
        MeImg = New ImgBrows
    End Sub
End Module
