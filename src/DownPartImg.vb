Option Strict Off

Imports System.Drawing.Drawing2D

''' <summary>
''' 飞花、飞叶粒子：按 w0、h0 生成花（ModImg.DrawFlower）或叶的图片与位置、速度、摆动范围，
''' 重建期间锁住粒子层（作线程时亦可用）
''' </summary>
Public Class DownPartImg
    ''' <summary>
    ''' GetPartArr reads these as the area to scatter particles over, so they must be set before
    ''' GetFlowerArr or GetLeafArr is called.
    ''' </summary>
    Public w0, h0 As Single
    Public flowerWay As Integer

    Public Sub GetFlowerArr()
        ' Particle i takes colour set i Mod 3, so the three sets repeat in turn. For example,
        ' particle 4 uses the second set.
        Dim clrs()() As Color = {New Color() {Color.White, Color.HotPink, Color.Gold}, New Color() {Color.LightYellow, Color.OrangeRed, Color.Yellow}, New Color() {Color.White, Color.MediumOrchid, Color.Gold}}
        ' Each flower is Int(Rnd() * 20) + 24, which is 24 to 43 pixels.
        GetPartArr(PartWay.flower, Function(i) DrawFlower(Int(Rnd() * 20) + 24, clrs(i Mod 3)))
    End Sub

    Public Sub GetLeafArr()
        Dim clrs() As Color = {Color.Orange, Color.Goldenrod, Color.OliveDrab, Color.Firebrick, Color.YellowGreen}
        GetPartArr(PartWay.leaf, Function(i) DrawLeaf(Int(Rnd() * 20) + 24, clrs(i Mod 5)))
    End Sub

    '每 40 点宽一片，散在窗口各处飘落，左右摆动 50 以内
    Private Sub GetPartArr(ByVal lb As PartWay, ByVal tp As Func(Of Integer, Image))
        ' The flag stays True for the whole rebuild and is cleared only after the new array and
        ' name have been stored.
        PartLockYN = True
        Randomize()
        ' The upper bound is CInt(w0 / 40), so there is one particle more than that. For example,
        ' w0 = 800 gives 21 particles.
        Dim sz(CInt(w0 / 40)) As PartImg
        For i As Integer = 0 To UBound(sz)
            sz(i).img = tp(i)
            sz(i).x = Rnd() * w0
            ' y runs from -40 to h0 - 40, so some particles start above the top edge.
            sz(i).y = Rnd() * h0 - 40
            ' The horizontal speed is 0.5 to 1.5 in magnitude, and its direction is random.
            sz(i).vx = (Rnd() + 0.5) * Math.Sign(Rnd() - 0.5)
            ' Falling speed is 1 to 4.
            sz(i).vy = Rnd() * 3 + 1
            ' The sway limits lie up to 50 right and left of the starting x.
            sz(i).dltR = sz(i).x + Rnd() * 50
            sz(i).dltL = sz(i).x - Rnd() * 50
        Next
        PartImgSz = sz
        PartName = lb
        PartImgDown = True
        PartLockYN = False
    End Sub

    '一片叶：两段贝塞尔围成，中间叶脉，随机转个角度
    Private Function DrawLeaf(ByVal lw As Integer, ByVal clr As Color) As Image
        ' The leaf is half as tall as it is wide. For example, lw = 30 gives 30x15.
        Dim bm As New Bitmap(lw, lw \ 2)
        Using g As Graphics = Graphics.FromImage(bm), lj As New GraphicsPath, br As New SolidBrush(clr)
            g.SmoothingMode = SmoothingMode.AntiAlias
            ' Both curves join the mid-height points at each end, one bowing up to y = 0 and the
            ' other back down to lw \ 2, which closes the leaf outline.
            lj.AddBezier(0, lw \ 4, lw \ 3, 0, lw * 2 \ 3, 0, lw - 1, lw \ 4)
            lj.AddBezier(lw - 1, lw \ 4, lw * 2 \ 3, lw \ 2, lw \ 3, lw \ 2, 0, lw \ 4)
            g.FillPath(br, lj)
            g.DrawLine(Pens.SaddleBrown, 0, lw \ 4, lw - 1, lw \ 4)
        End Using
        Return RotateImage(bm, Rnd() * 360)
    End Function
End Class
