Imports System.Math
Imports System.Web


Partial Public Class ImgBrows
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the picture-page codes from the two combo texts plus this item's three letters. Only
    ''' the exact text "背景" counts as background and only "动态" counts as animated. Any other text,
    ''' including empty, takes the foreground or static branch. Background codes start with B, and
    ''' foreground passes an O code and a Q code. The second letter is D when animated and J
    ''' otherwise. In every handler the last three letters come from the strings written in it, not
    ''' from the handler name.
    ''' </summary>
    Private Sub mnuQdjk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQdjk.Click
        Dim ImgPathBefore, ImgPathAfter As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then ImgPathBefore = "BDQJK" Else ImgPathBefore = "BJQJK"
            ' Background selections pass Nothing as the second code. Only foreground selections
            ' pass two codes.
            ImgPathAfter = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                ImgPathBefore = "ODQJK"
                ImgPathAfter = "QDQJK"
            Else
                ImgPathBefore = "OJQJK"
                ImgPathAfter = "QJQJK"
            End If
        End If
        ' For this item, background animated gives "BDQJK" with Nothing. Foreground static gives
        ' "OJQJK" and "QJQJK".
        GetPicPage(ImgPathBefore, ImgPathAfter)
    End Sub

    ''' <summary>
    ''' Same rule as mnuQdjk_Click, with QLM as the last three letters.
    ''' </summary>
    Private Sub mnuQdlm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQdlm.Click
        Dim ImgPathBefore, ImgPathAfter As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then ImgPathBefore = "BDQLM" Else ImgPathBefore = "BJQLM"
            ImgPathAfter = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                ImgPathBefore = "ODQLM"
                ImgPathAfter = "QDQLM"
            Else
                ImgPathBefore = "OJQLM"
                ImgPathAfter = "QJQLM"
            End If
        End If
        GetPicPage(ImgPathBefore, ImgPathAfter)
    End Sub

    ''' <summary>
    ''' Same rule as mnuQdjk_Click, with QSK as the last three letters.
    ''' </summary>
    Private Sub mnuQdsk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQdsk.Click
        Dim ImgPathBefore, ImgPathAfter As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then ImgPathBefore = "BDQSK" Else ImgPathBefore = "BJQSK"
            ImgPathAfter = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                ImgPathBefore = "ODQSK"
                ImgPathAfter = "QDQSK"
            Else
                ImgPathBefore = "OJQSK"
                ImgPathAfter = "QJQSK"
            End If
        End If
        GetPicPage(ImgPathBefore, ImgPathAfter)
    End Sub

    ''' <summary>
    ''' Same rule as mnuQdjk_Click, with QXL as the last three letters.
    ''' </summary>
    Private Sub mnuQdxl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQdxl.Click
        Dim ImgPathBefore, ImgPathAfter As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then ImgPathBefore = "BDQXL" Else ImgPathBefore = "BJQXL"
            ImgPathAfter = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                ImgPathBefore = "ODQXL"
                ImgPathAfter = "QDQXL"
            Else
                ImgPathBefore = "OJQXL"
                ImgPathAfter = "QJQXL"
            End If
        End If
        GetPicPage(ImgPathBefore, ImgPathAfter)
    End Sub

    ''' <summary>
    ''' Same rule as mnuQdjk_Click, with QYC as the last three letters.
    ''' </summary>
    Private Sub mnuQdyc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQdyc.Click
        Dim ImgPathBefore, ImgPathAfter As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then ImgPathBefore = "BDQYC" Else ImgPathBefore = "BJQYC"
            ImgPathAfter = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                ImgPathBefore = "ODQYC"
                ImgPathAfter = "QDQYC"
            Else
                ImgPathBefore = "OJQYC"
                ImgPathAfter = "QJQYC"
            End If
        End If
        GetPicPage(ImgPathBefore, ImgPathAfter)
    End Sub

    ''' <summary>
    ''' Same rule as mnuQdjk_Click, with QJJ as the last three letters.
    ''' </summary>
    Private Sub mnuQdjj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQdjj.Click
        Dim ImgPathBefore, ImgPathAfter As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then ImgPathBefore = "BDQJJ" Else ImgPathBefore = "BJQJJ"
            ImgPathAfter = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                ImgPathBefore = "ODQJJ"
                ImgPathAfter = "QDQJJ"
            Else
                ImgPathBefore = "OJQJJ"
                ImgPathAfter = "QJQJJ"
            End If
        End If
        GetPicPage(ImgPathBefore, ImgPathAfter)
    End Sub

    ''' <summary>
    ''' Same rule as mnuQdjk_Click, with QWX as the last three letters.
    ''' </summary>
    Private Sub mnuQdwx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQdwx.Click
        Dim ImgPathBefore, ImgPathAfter As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then ImgPathBefore = "BDQWX" Else ImgPathBefore = "BJQWX"
            ImgPathAfter = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                ImgPathBefore = "ODQWX"
                ImgPathAfter = "QDQWX"
            Else
                ImgPathBefore = "OJQWX"
                ImgPathAfter = "QJQWX"
            End If
        End If
        GetPicPage(ImgPathBefore, ImgPathAfter)
    End Sub

    ''' <summary>
    ''' Same rule as mnuQdjk_Click, with QGD as the last three letters.
    ''' </summary>
    Private Sub mnuQdgd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQdgd.Click
        Dim ImgPathBefore, ImgPathAfter As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then ImgPathBefore = "BDQGD" Else ImgPathBefore = "BJQGD"
            ImgPathAfter = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                ImgPathBefore = "ODQGD"
                ImgPathAfter = "QDQGD"
            Else
                ImgPathBefore = "OJQGD"
                ImgPathAfter = "QJQGD"
            End If
        End If
        GetPicPage(ImgPathBefore, ImgPathAfter)
    End Sub

    ''' <summary>
    ''' Same rule as mnuQdjk_Click, with QQP as the last three letters.
    ''' </summary>
    Private Sub mnuQdqp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQdqp.Click
        Dim ImgPathBefore, ImgPathAfter As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then ImgPathBefore = "BDQQP" Else ImgPathBefore = "BJQQP"
            ImgPathAfter = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                ImgPathBefore = "ODQQP"
                ImgPathAfter = "QDQQP"
            Else
                ImgPathBefore = "OJQQP"
                ImgPathAfter = "QJQQP"
            End If
        End If
        GetPicPage(ImgPathBefore, ImgPathAfter)
    End Sub

    ''' <summary>
    ''' Same rule as mnuQdjk_Click, with QJP as the last three letters.
    ''' </summary>
    Private Sub mnuQdjp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQdjp.Click
        Dim ImgPathBefore, ImgPathAfter As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then ImgPathBefore = "BDQJP" Else ImgPathBefore = "BJQJP"
            ImgPathAfter = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                ImgPathBefore = "ODQJP"
                ImgPathAfter = "QDQJP"
            Else
                ImgPathBefore = "OJQJP"
                ImgPathAfter = "QJQJP"
            End If
        End If
        GetPicPage(ImgPathBefore, ImgPathAfter)
    End Sub

    ''' <summary>
    ''' Same rule as mnuQdjk_Click, with QNN as the last three letters.
    ''' </summary>
    Private Sub mnuQdnn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQdnn.Click
        Dim ImgPathBefore, ImgPathAfter As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then ImgPathBefore = "BDQNN" Else ImgPathBefore = "BJQNN"
            ImgPathAfter = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                ImgPathBefore = "ODQNN"
                ImgPathAfter = "QDQNN"
            Else
                ImgPathBefore = "OJQNN"
                ImgPathAfter = "QJQNN"
            End If
        End If
        GetPicPage(ImgPathBefore, ImgPathAfter)
    End Sub

    ''' <summary>
    ''' Same rule as mnuQdjk_Click, with JTK as the last three letters.
    ''' </summary>
    Private Sub mnuJgtk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuJgtk.Click
        Dim ImgPathBefore, ImgPathAfter As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then ImgPathBefore = "BDJTK" Else ImgPathBefore = "BJJTK"
            ImgPathAfter = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                ImgPathBefore = "ODJTK"
                ImgPathAfter = "QDJTK"
            Else
                ImgPathBefore = "OJJTK"
                ImgPathAfter = "QJJTK"
            End If
        End If
        GetPicPage(ImgPathBefore, ImgPathAfter)
    End Sub

    ''' <summary>
    ''' Same rule as mnuQdjk_Click, with JYY as the last three letters.
    ''' </summary>
    Private Sub mnuJgyy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuJgyy.Click
        Dim ImgPathBefore, ImgPathAfter As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then ImgPathBefore = "BDJYY" Else ImgPathBefore = "BJJYY"
            ImgPathAfter = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                ImgPathBefore = "ODJYY"
                ImgPathAfter = "QDJYY"
            Else
                ImgPathBefore = "OJJYY"
                ImgPathAfter = "QJJYY"
            End If
        End If
        GetPicPage(ImgPathBefore, ImgPathAfter)
    End Sub

    ''' <summary>
    ''' Same rule as mnuQdjk_Click, with JSL as the last three letters.
    ''' </summary>
    Private Sub mnuJgsl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuJgsl.Click
        Dim ImgPathBefore, ImgPathAfter As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then ImgPathBefore = "BDJSL" Else ImgPathBefore = "BJJSL"
            ImgPathAfter = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                ImgPathBefore = "ODJSL"
                ImgPathAfter = "QDJSL"
            Else
                ImgPathBefore = "OJJSL"
                ImgPathAfter = "QJJSL"
            End If
        End If
        GetPicPage(ImgPathBefore, ImgPathAfter)
    End Sub

    ''' <summary>
    ''' Same rule as mnuQdjk_Click, with JHH as the last three letters.
    ''' </summary>
    Private Sub mnuJghh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuJghh.Click
        Dim ImgPathBefore, ImgPathAfter As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then ImgPathBefore = "BDJHH" Else ImgPathBefore = "BJJHH"
            ImgPathAfter = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                ImgPathBefore = "ODJHH"
                ImgPathAfter = "QDJHH"
            Else
                ImgPathBefore = "OJJHH"
                ImgPathAfter = "QJJHH"
            End If
        End If
        GetPicPage(ImgPathBefore, ImgPathAfter)
    End Sub

    ''' <summary>
    ''' Same rule as mnuQdjk_Click, with JJH as the last three letters.
    ''' </summary>
    Private Sub mnuJgjh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuJgjh.Click
        Dim ImgPathBefore, ImgPathAfter As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then ImgPathBefore = "BDJJH" Else ImgPathBefore = "BJJJH"
            ImgPathAfter = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                ImgPathBefore = "ODJJH"
                ImgPathAfter = "QDJJH"
            Else
                ImgPathBefore = "OJJJH"
                ImgPathAfter = "QJJJH"
            End If
        End If
        GetPicPage(ImgPathBefore, ImgPathAfter)
    End Sub

    ''' <summary>
    ''' Same rule as mnuQdjk_Click, with JCX as the last three letters.
    ''' </summary>
    Private Sub mnjJgcx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnjJgcx.Click
        Dim ImgPathBefore, ImgPathAfter As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then ImgPathBefore = "BDJCX" Else ImgPathBefore = "BJJCX"
            ImgPathAfter = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                ImgPathBefore = "ODJCX"
                ImgPathAfter = "QDJCX"
            Else
                ImgPathBefore = "OJJCX"
                ImgPathAfter = "QJJCX"
            End If
        End If
        GetPicPage(ImgPathBefore, ImgPathAfter)
    End Sub

    ''' <summary>
    ''' Same rule as mnuQdjk_Click, with JDD as the last three letters.
    ''' </summary>
    Private Sub mnuJgdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuJgdd.Click
        Dim ImgPathBefore, ImgPathAfter As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then ImgPathBefore = "BDJDD" Else ImgPathBefore = "BJJDD"
            ImgPathAfter = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                ImgPathBefore = "ODJDD"
                ImgPathAfter = "QDJDD"
            Else
                ImgPathBefore = "OJJDD"
                ImgPathAfter = "QJJDD"
            End If
        End If
        GetPicPage(ImgPathBefore, ImgPathAfter)
    End Sub

    ''' <summary>
    ''' Same rule as mnuQdjk_Click, with JDG as the last three letters.
    ''' </summary>
    Private Sub mnuJgdg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuJgdg.Click
        Dim ImgPathBefore, ImgPathAfter As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then ImgPathBefore = "BDJDG" Else ImgPathBefore = "BJJDG"
            ImgPathAfter = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                ImgPathBefore = "ODJDG"
                ImgPathAfter = "QDJDG"
            Else
                ImgPathBefore = "OJJDG"
                ImgPathAfter = "QJJDG"
            End If
        End If
        GetPicPage(ImgPathBefore, ImgPathAfter)
    End Sub

    ''' <summary>
    ''' Same rule as mnuQdjk_Click, with JQX as the last three letters.
    ''' </summary>
    Private Sub mnuJgqx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuJgqx.Click
        Dim ImgPathBefore, ImgPathAfter As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then ImgPathBefore = "BDJQX" Else ImgPathBefore = "BJJQX"
            ImgPathAfter = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                ImgPathBefore = "ODJQX"
                ImgPathAfter = "QDJQX"
            Else
                ImgPathBefore = "OJJQX"
                ImgPathAfter = "QJJQX"
            End If
        End If
        GetPicPage(ImgPathBefore, ImgPathAfter)
    End Sub

    ''' <summary>
    ''' Same rule as mnuQdjk_Click, with WBQ as the last three letters. Renaming the handler does
    ''' not change the page opened.
    ''' </summary>
    Private Sub mnuWjbg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWjbg.Click
        Dim ImgPathBefore, ImgPathAfter As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then ImgPathBefore = "BDWBQ" Else ImgPathBefore = "BJWBQ"
            ImgPathAfter = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                ImgPathBefore = "ODWBQ"
                ImgPathAfter = "QDWBQ"
            Else
                ImgPathBefore = "OJWBQ"
                ImgPathAfter = "QJWBQ"
            End If
        End If
        GetPicPage(ImgPathBefore, ImgPathAfter)
    End Sub

    ''' <summary>
    ''' Same rule as mnuQdjk_Click, with WCJ as the last three letters.
    ''' </summary>
    Private Sub mnuWjcy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWjcy.Click
        Dim ImgPathBefore, ImgPathAfter As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then ImgPathBefore = "BDWCJ" Else ImgPathBefore = "BJWCJ"
            ImgPathAfter = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                ImgPathBefore = "ODWCJ"
                ImgPathAfter = "QDWCJ"
            Else
                ImgPathBefore = "OJWCJ"
                ImgPathAfter = "QJWCJ"
            End If
        End If
        GetPicPage(ImgPathBefore, ImgPathAfter)
    End Sub

    ''' <summary>
    ''' Same rule as mnuQdjk_Click, with WSW as the last three letters.
    ''' </summary>
    Private Sub mnuWjsw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWjsw.Click
        Dim ImgPathBefore, ImgPathAfter As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then ImgPathBefore = "BDWSW" Else ImgPathBefore = "BJWSW"
            ImgPathAfter = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                ImgPathBefore = "ODWSW"
                ImgPathAfter = "QDWSW"
            Else
                ImgPathBefore = "OJWSW"
                ImgPathAfter = "QJWSW"
            End If
        End If
        GetPicPage(ImgPathBefore, ImgPathAfter)
    End Sub

    ''' <summary>
    ''' Same rule as mnuQdjk_Click, with WDQ as the last three letters.
    ''' </summary>
    Private Sub mnuWjdq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWjdq.Click
        Dim ImgPathBefore, ImgPathAfter As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then ImgPathBefore = "BDWDQ" Else ImgPathBefore = "BJWDQ"
            ImgPathAfter = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                ImgPathBefore = "ODWDQ"
                ImgPathAfter = "QDWDQ"
            Else
                ImgPathBefore = "OJWDQ"
                ImgPathAfter = "QJWDQ"
            End If
        End If
        GetPicPage(ImgPathBefore, ImgPathAfter)
    End Sub

    ''' <summary>
    ''' Same rule as mnuQdjk_Click, with WFS as the last three letters.
    ''' </summary>
    Private Sub mnuWjfz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWjfz.Click
        Dim ImgPathBefore, ImgPathAfter As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then ImgPathBefore = "BDWFS" Else ImgPathBefore = "BJWFS"
            ImgPathAfter = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                ImgPathBefore = "ODWFS"
                ImgPathAfter = "QDWFS"
            Else
                ImgPathBefore = "OJWFS"
                ImgPathAfter = "QJWFS"
            End If
        End If
        GetPicPage(ImgPathBefore, ImgPathAfter)
    End Sub

    ''' <summary>
    ''' Same rule as mnuQdjk_Click, with WXD as the last three letters.
    ''' </summary>
    Private Sub mnuWjrh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWjrh.Click
        Dim ImgPathBefore, ImgPathAfter As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then ImgPathBefore = "BDWXD" Else ImgPathBefore = "BJWXD"
            ImgPathAfter = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                ImgPathBefore = "ODWXD"
                ImgPathAfter = "QDWXD"
            Else
                ImgPathBefore = "OJWXD"
                ImgPathAfter = "QJWXD"
            End If
        End If
        GetPicPage(ImgPathBefore, ImgPathAfter)
    End Sub

    ''' <summary>
    ''' Same rule as mnuQdjk_Click, with WGJ as the last three letters.
    ''' </summary>
    Private Sub mnuWjwj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWjwj.Click
        Dim ImgPathBefore, ImgPathAfter As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then ImgPathBefore = "BDWGJ" Else ImgPathBefore = "BJWGJ"
            ImgPathAfter = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                ImgPathBefore = "ODWGJ"
                ImgPathAfter = "QDWGJ"
            Else
                ImgPathBefore = "OJWGJ"
                ImgPathAfter = "QJWGJ"
            End If
        End If
        GetPicPage(ImgPathBefore, ImgPathAfter)
    End Sub

    ''' <summary>
    ''' Same rule as mnuQdjk_Click, with WJS as the last three letters.
    ''' </summary>
    Private Sub mnuWjjz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWjjz.Click
        Dim ImgPathBefore, ImgPathAfter As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then ImgPathBefore = "BDWJS" Else ImgPathBefore = "BJWJS"
            ImgPathAfter = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                ImgPathBefore = "ODWJS"
                ImgPathAfter = "QDWJS"
            Else
                ImgPathBefore = "OJWJS"
                ImgPathAfter = "QJWJS"
            End If
        End If
        GetPicPage(ImgPathBefore, ImgPathAfter)
    End Sub

    ''' <summary>
    ''' Same rule as mnuQdjk_Click, with WJJ as the last three letters.
    ''' </summary>
    Private Sub mnuWjjj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWjjj.Click
        Dim ImgPathBefore, ImgPathAfter As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then ImgPathBefore = "BDWJJ" Else ImgPathBefore = "BJWJJ"
            ImgPathAfter = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                ImgPathBefore = "ODWJJ"
                ImgPathAfter = "QDWJJ"
            Else
                ImgPathBefore = "OJWJJ"
                ImgPathAfter = "QJWJJ"
            End If
        End If
        GetPicPage(ImgPathBefore, ImgPathAfter)
    End Sub

    ''' <summary>
    ''' Same rule as mnuQdjk_Click, with WJT as the last three letters.
    ''' </summary>
    Private Sub mnuWjjt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWjjt.Click
        Dim ImgPathBefore, ImgPathAfter As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then ImgPathBefore = "BDWJT" Else ImgPathBefore = "BJWJT"
            ImgPathAfter = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                ImgPathBefore = "ODWJT"
                ImgPathAfter = "QDWJT"
            Else
                ImgPathBefore = "OJWJT"
                ImgPathAfter = "QJWJT"
            End If
        End If
        GetPicPage(ImgPathBefore, ImgPathAfter)
    End Sub

    ''' <summary>
    ''' Same rule as mnuQdjk_Click, with WWJ as the last three letters.
    ''' </summary>
    Private Sub mnuWjwy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWjwy.Click
        Dim ImgPathBefore, ImgPathAfter As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then ImgPathBefore = "BDWWJ" Else ImgPathBefore = "BJWWJ"
            ImgPathAfter = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                ImgPathBefore = "ODWWJ"
                ImgPathAfter = "QDWWJ"
            Else
                ImgPathBefore = "OJWWJ"
                ImgPathAfter = "QJWWJ"
            End If
        End If
        GetPicPage(ImgPathBefore, ImgPathAfter)
    End Sub

    ''' <summary>
    ''' Same rule as mnuQdjk_Click, with WTY as the last three letters.
    ''' </summary>
    Private Sub mnuWjtw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWjtw.Click
        Dim ImgPathBefore, ImgPathAfter As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then ImgPathBefore = "BDWTY" Else ImgPathBefore = "BJWTY"
            ImgPathAfter = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                ImgPathBefore = "ODWTY"
                ImgPathAfter = "QDWTY"
            Else
                ImgPathBefore = "OJWTY"
                ImgPathAfter = "QJWTY"
            End If
        End If
        GetPicPage(ImgPathBefore, ImgPathAfter)
    End Sub

    ''' <summary>
    ''' Same rule as mnuQdjk_Click, with WQC as the last three letters.
    ''' </summary>
    Private Sub mnuWjqc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWjqc.Click
        Dim ImgPathBefore, ImgPathAfter As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then ImgPathBefore = "BDWQC" Else ImgPathBefore = "BJWQC"
            ImgPathAfter = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                ImgPathBefore = "ODWQC"
                ImgPathAfter = "QDWQC"
            Else
                ImgPathBefore = "OJWQC"
                ImgPathAfter = "QJWQC"
            End If
        End If
        GetPicPage(ImgPathBefore, ImgPathAfter)
    End Sub

    ''' <summary>
    ''' Same rule as mnuQdjk_Click, with TBZ as the last three letters.
    ''' </summary>
    Private Sub mnuTabz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTabz.Click
        Dim ImgPathBefore, ImgPathAfter As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then ImgPathBefore = "BDTBZ" Else ImgPathBefore = "BJTBZ"
            ImgPathAfter = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                ImgPathBefore = "ODTBZ"
                ImgPathAfter = "QDTBZ"
            Else
                ImgPathBefore = "OJTBZ"
                ImgPathAfter = "QJTBZ"
            End If
        End If
        GetPicPage(ImgPathBefore, ImgPathAfter)
    End Sub

    ''' <summary>
    ''' Same rule as mnuQdjk_Click, with TFH as the last three letters.
    ''' </summary>
    Private Sub mnuTafh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTafh.Click
        Dim ImgPathBefore, ImgPathAfter As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then ImgPathBefore = "BDTFH" Else ImgPathBefore = "BJTFH"
            ImgPathAfter = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                ImgPathBefore = "ODTFH"
                ImgPathAfter = "QDTFH"
            Else
                ImgPathBefore = "OJTFH"
                ImgPathAfter = "QJTFH"
            End If
        End If
        GetPicPage(ImgPathBefore, ImgPathAfter)
    End Sub

    ''' <summary>
    ''' Same rule as mnuQdjk_Click, with THW as the last three letters.
    ''' </summary>
    Private Sub mnuTacz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTacz.Click
        Dim ImgPathBefore, ImgPathAfter As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then ImgPathBefore = "BDTHW" Else ImgPathBefore = "BJTHW"
            ImgPathAfter = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                ImgPathBefore = "ODTHW"
                ImgPathAfter = "QDTHW"
            Else
                ImgPathBefore = "OJTHW"
                ImgPathAfter = "QJTHW"
            End If
        End If
        GetPicPage(ImgPathBefore, ImgPathAfter)
    End Sub

    ''' <summary>
    ''' Same rule as mnuQdjk_Click, with TBK as the last three letters.
    ''' </summary>
    Private Sub mnuTabk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTabk.Click
        Dim ImgPathBefore, ImgPathAfter As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then ImgPathBefore = "BDTBK" Else ImgPathBefore = "BJTBK"
            ImgPathAfter = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                ImgPathBefore = "ODTBK"
                ImgPathAfter = "QDTBK"
            Else
                ImgPathBefore = "OJTBK"
                ImgPathAfter = "QJTBK"
            End If
        End If
        GetPicPage(ImgPathBefore, ImgPathAfter)
    End Sub

    ''' <summary>
    ''' Same rule as mnuQdjk_Click, with TXT as the last three letters.
    ''' </summary>
    Private Sub mnuTaxt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTaxt.Click
        Dim ImgPathBefore, ImgPathAfter As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then ImgPathBefore = "BDTXT" Else ImgPathBefore = "BJTXT"
            ImgPathAfter = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                ImgPathBefore = "ODTXT"
                ImgPathAfter = "QDTXT"
            Else
                ImgPathBefore = "OJTXT"
                ImgPathAfter = "QJTXT"
            End If
        End If
        GetPicPage(ImgPathBefore, ImgPathAfter)
    End Sub

    ''' <summary>
    ''' Hide leaves the form undisposed, so the combo selections are still in place when it is shown
    ''' again.
    ''' </summary>
    Private Sub mnuClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClose.Click
        Me.Hide()
    End Sub

    Private Sub mnuPzgx_Click(sender As Object, e As EventArgs) Handles mnuPzgx.Click
        SavePzwj()
    End Sub
    ''' <summary>
    ''' Rebuilds the falling-particle arrays for the effect named in mnuComb2. PartLockYN goes True
    ''' before any array is rebuilt and is cleared only at the end, and only when the text named a
    ''' listed effect. Text that matches no case leaves PartName at PartWay.粒子 with the lock still
    ''' True.
    ''' </summary>
    Private Sub mnuComb2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuComb2.TextChanged
        ' A Boolean field starts False, so until blnImgBrowsStart is set elsewhere, text changes
        ' leave PartName, PartLockYN and the arrays untouched.
        If blnImgBrowsStart = False Then Exit Sub
        PartLockYN = True
        Dim w, h As Single
        ' The size is read once, so every effect is built for the same display area as it was at
        ' the moment of the change. For example, an 800 by 600 area gives w = 800.0 and h = 600.0.
        w = MeGame.DisplayRectangle.Width : h = MeGame.DisplayRectangle.Height
        Select Case mnuComb2.Text
            Case "飞花"
                PartName = PartWay.flower
                ' Flower and leaf take the size through h0 and w0 on a new DownPartImg rather than
                ' as arguments. Both are assigned before the Get call in the same With block.
                With New DownPartImg
                    .h0 = h : .w0 = w
                    ' flowerWay is set to 0 before GetFlowerArr runs. The leaf case sets no
                    ' flowerWay.
                    .flowerWay = 0 : .GetFlowerArr()
                End With
            Case "下雪"
                PartName = PartWay.snow
                GetSnowArr(w, h)
            Case "下雨"
                PartName = PartWay.rain
                GetRainArr(w, h)
            Case "飞叶"
                PartName = PartWay.leaf
                With New DownPartImg
                    .h0 = h : .w0 = w
                    .GetLeafArr()
                End With
            Case "飞心"
                PartName = PartWay.lover
                GetHeartArr(w, h)
            Case "气泡"
                PartName = PartWay.ball
                GetBallArr(w, h)
            Case "焰花"
                PartName = PartWay.fire
                GetFireArr(w, h)
            Case "飞球"
                PartName = PartWay.circle
                GetHxBallArr(w, h)
            ' Empty text, or any text not listed above such as a typed entry, ends up here.
            Case Else
                PartName = PartWay.粒子
        End Select
        ' Only the listed effects release the lock. This is the last step, so the lock covers the
        ' whole rebuild.
        If PartName <> PartWay.粒子 Then PartLockYN = False
    End Sub

End Class
