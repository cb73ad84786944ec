Option Strict Off

''' <summary>
''' 飞花、飞叶粒子（见多媒体问题）
''' </summary>
Public Class DownPartImg
    Public w0, h0 As Single
    Public flowerWay As Integer

    Public Sub GetFlowerArr()
    End Sub

    Public Sub GetLeafArr()
    End Sub
End Class
