' Partial Windows Forms window whose constructor builds the controls through InitializeComponent,
' with menu items, a text box, two buttons and a combo box declared as fields; Dispose releases
' the component container before the base form.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D

Imports System.Security.Permissions
Imports System.Collections.ArrayList

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ImgBrows
    Inherits System.Windows.Forms.Form

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers attach to these controls through Handles clauses.
    ''' </summary>
    Friend WithEvents mnuSqj As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWz As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuJs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuYhxx As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ButtonQx As System.Windows.Forms.Button
    Friend WithEvents ButtonWc As System.Windows.Forms.Button
    Friend WithEvents mnuQjzbj As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuScdt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuYh As System.Windows.Forms.ToolStripComboBox

    Dim ystUrl As String()
    ''' <summary>
    ''' Shared, so one value is seen by every ImgBrows instance and can be read without one.
    ''' </summary>
    Public Shared curSeekUrl As String
    ''' <summary>
    ''' The field initializer runs before the constructor body, so the list already exists, empty,
    ''' when InitializeComponent runs.
    ''' </summary>
    Private picfilelist As New ArrayList()
    Private blnImgBrowsStart As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Only an explicit dispose releases the container, and the Nothing check covers a form
            ' that never created one.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sitting in Finally, the base dispose still runs if releasing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
