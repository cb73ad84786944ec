' Declares the controls and class-wide state of a Windows Forms window built from menu items, a
' tree view, a data grid, a rich text box, a web browser and panels with splitters, and handles
' its construction and disposal. The constructor builds the controls through InitializeComponent
' and then publishes this form's WebBrowser1 through the Shared field myWeb0, so other code can
' reach that browser without a form reference. Shared fields belong to the class rather than to
' one form, so every FormNet instance sees the same arrays and flags. Dispose releases the
' component container before the base form cleans up.
Imports System
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports System.Security
Imports System.Security.Permissions
Imports System.Web

Imports SpeechLib

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormNet
    Inherits System.Windows.Forms.Form

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses wire event handlers to these controls, and assigning a
    ''' different control to one of these fields moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents mnuReg As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSz As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSyxg As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuYswj As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuJmwj As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuYswjj As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTqwjm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUpFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPz As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCqbj As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDele As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents mnuYjxtpz As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 从百度词典上取东西ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 临时用ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFj As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuScbPj As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Panel_up As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Panel_left As System.Windows.Forms.Panel
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents PanelRight As System.Windows.Forms.Panel
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents mnuPj As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 查同ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 从网页上自动取拼音ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' This is the instance the constructor copies into FormNet.myWeb0.
    ''' </summary>
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Unlike its neighbours, this is a combo box hosted in the menu strip, so it carries text and
    ''' a selection rather than acting only as a clickable item.
    ''' </summary>
    Friend WithEvents mnuTCBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents mnuGxjg As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSgSt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWljs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCydg As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFyc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuJyc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents mnuSeek As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPlay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents speakValum As System.Windows.Forms.DomainUpDown
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter

    '定义全局变量的部分
    Private strKey, tableName, strData, strSql As String
    Public Shared sjbjDirectory As String  ' 近义字的目录
    ''' <summary>
    ''' Stays Nothing until a FormNet has been constructed. If more than one form is created, it
    ''' refers to the browser of the most recently constructed one.
    ''' </summary>
    Public Shared myWeb0 As WebBrowser
    ''' <summary>
    ''' A Shared Boolean starts as False until some code sets it.
    ''' </summary>
    Public Shared blnStart As Boolean
    '定义，树路径
    Public Shared treePath() As String
    '定义，应用前后鼻音
    Public Shared yyqzcm() As String, yyqzcy() As String
    ''' <summary>
    ''' These arrays are declared without a size and stay Nothing until assigned, so reading Length
    ''' or indexing them first throws NullReferenceException.
    ''' </summary>
    Public Shared yycgcm() As String, yycgcy() As String
    Public Shared yyhzcm() As String, yyhzcy() As String
    '定义语音
    '语音转换是否完成
    Public Shared autoChinaOk As Boolean

    Public Sub New()
        InitializeComponent()
        ' This must follow InitializeComponent, because WebBrowser1 is Nothing until the designer
        ' code creates it.
        myWeb0 = WebBrowser1
    End Sub

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form dispose even if releasing the container throws.
        Try
            ' Managed components are released only on explicit disposal. During finalization they
            ' may already be collected, and the container can be Nothing if no component was added
            ' to it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
