Option Strict Off

''' <summary>
''' 用户注册、英语单词分解、上传、关于（按 Text 区分，见 FormMain 问题）
''' </summary>
Public Class FormMain
    Inherits System.Windows.Forms.Form
End Class
