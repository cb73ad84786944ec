' Menu handlers for a picture-browsing form. Each scene-category menu item turns its category into
' one or two five-letter codes and passes them to GetPicPage. A combo box chooses which particle
' effect is prepared for the MeGame area. The codes depend on the current captions of mnuBjQj and
' mnuDtJt, so those two menu texts serve as mode state that every click reads. The particle
' handler reads blnImgBrowsStart and writes PartName and PartLockYN for other code to see. Two
' small handlers hide the form and call SavePzwj.
Imports System.Math
Imports System.Web


Partial Public Class ImgBrows
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Template for every category handler below. Each code is a mode letter (B, O or Q), a style
    ''' letter (D or J) and a three-letter category tail. For example, with mnuBjQj showing "背景" and
    ''' mnuDtJt showing "动态", the call is GetPicPage("BDQJK", Nothing). With any other mnuBjQj
    ''' caption and a non-"动态" mnuDtJt caption, it is GetPicPage("OJQJK", "QJQJK").
    ''' </summary>
    Private Sub mnuQdjk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQdjk.Click
        ' Neither variable gets an initial value, but every branch below assigns both before the
        ' call, so GetPicPage never receives an unassigned pair.
        Dim bj_Code, qj_Code As String
        ' This is an exact comparison with the menu's current caption. Any other text, including
        ' an empty caption or one that differs only in spacing, takes the two-code branch.
        If mnuBjQj.Text = "背景" Then
            ' In single-code mode the first letter is always B. The second letter is D only when
            ' mnuDtJt reads exactly "动态", and J for anything else.
            If mnuDtJt.Text = "动态" Then bj_Code = "BDQJK" Else bj_Code = "BJQJK"
            ' Nothing is passed on purpose, so GetPicPage can tell the single-code case from the
            ' paired case.
            qj_Code = Nothing
        Else
            ' In paired mode the two codes share the style letter and the tail and differ only in
            ' the first letter, O for the first argument and Q for the second.
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODQJK"
                qj_Code = "QDQJK"
            Else
                bj_Code = "OJQJK"
                qj_Code = "QJQJK"
            End If
        End If
        ' All four mode combinations end here. A new category needs only its own tail; the
        ' branching must match this shape so the pair stays aligned.
        GetPicPage(bj_Code, qj_Code)
    End Sub

    ''' <summary>
    ''' Same selection as mnuQdjk_Click with the tail QLM. In "背景" mode with a non-"动态" style, the
    ''' result is GetPicPage("BJQLM", Nothing).
    ''' </summary>
    Private Sub mnuQdlm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQdlm.Click
        Dim bj_Code, qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then bj_Code = "BDQLM" Else bj_Code = "BJQLM"
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODQLM"
                qj_Code = "QDQLM"
            Else
                bj_Code = "OJQLM"
                qj_Code = "QJQLM"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub

    ''' <summary>
    ''' Tail QSK. Paired mode with "动态" gives ("ODQSK", "QDQSK").
    ''' </summary>
    Private Sub mnuQdsk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQdsk.Click
        Dim bj_Code, qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then bj_Code = "BDQSK" Else bj_Code = "BJQSK"
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODQSK"
                qj_Code = "QDQSK"
            Else
                bj_Code = "OJQSK"
                qj_Code = "QJQSK"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub

    ''' <summary>
    ''' Tail QXL, built the same way. Only the last two letters differ from the neighbouring Qd
    ''' handlers.
    ''' </summary>
    Private Sub mnuQdxl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQdxl.Click
        Dim bj_Code, qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then bj_Code = "BDQXL" Else bj_Code = "BJQXL"
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODQXL"
                qj_Code = "QDQXL"
            Else
                bj_Code = "OJQXL"
                qj_Code = "QJQXL"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub

    ''' <summary>
    ''' Tail QYC. In the non-"背景", non-"动态" case, the call is GetPicPage("OJQYC", "QJQYC").
    ''' </summary>
    Private Sub mnuQdyc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQdyc.Click
        Dim bj_Code, qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then bj_Code = "BDQYC" Else bj_Code = "BJQYC"
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODQYC"
                qj_Code = "QDQYC"
            Else
                bj_Code = "OJQYC"
                qj_Code = "QJQYC"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub

    ''' <summary>
    ''' Tail QJJ. The style letter J and the tail's J are separate letters, so "BJQJJ" is style J
    ''' plus tail QJJ.
    ''' </summary>
    Private Sub mnuQdjj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQdjj.Click
        Dim bj_Code, qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then bj_Code = "BDQJJ" Else bj_Code = "BJQJJ"
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODQJJ"
                qj_Code = "QDQJJ"
            Else
                bj_Code = "OJQJJ"
                qj_Code = "QJQJJ"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub

    ''' <summary>
    ''' Tail QWX, same four-way branching.
    ''' </summary>
    Private Sub mnuQdwx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQdwx.Click
        Dim bj_Code, qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then bj_Code = "BDQWX" Else bj_Code = "BJQWX"
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODQWX"
                qj_Code = "QDQWX"
            Else
                bj_Code = "OJQWX"
                qj_Code = "QJQWX"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub

    ''' <summary>
    ''' Tail QGD. For the Qd-menu handlers, the tail is Q followed by the last two letters of the
    ''' menu name.
    ''' </summary>
    Private Sub mnuQdgd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQdgd.Click
        Dim bj_Code, qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then bj_Code = "BDQGD" Else bj_Code = "BJQGD"
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODQGD"
                qj_Code = "QDQGD"
            Else
                bj_Code = "OJQGD"
                qj_Code = "QJQGD"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub

    ''' <summary>
    ''' Tail QQP. The style letter sits between the mode letter and the tail, so "BDQQP" reads as B,
    ''' D, QQP.
    ''' </summary>
    Private Sub mnuQdqp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQdqp.Click
        Dim bj_Code, qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then bj_Code = "BDQQP" Else bj_Code = "BJQQP"
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODQQP"
                qj_Code = "QDQQP"
            Else
                bj_Code = "OJQQP"
                qj_Code = "QJQQP"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub

    ''' <summary>
    ''' Tail QJP, with the same mode and style letters as the other handlers.
    ''' </summary>
    Private Sub mnuQdjp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQdjp.Click
        Dim bj_Code, qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then bj_Code = "BDQJP" Else bj_Code = "BJQJP"
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODQJP"
                qj_Code = "QDQJP"
            Else
                bj_Code = "OJQJP"
                qj_Code = "QJQJP"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub

    ''' <summary>
    ''' Tail QNN. This is the last of the Q-tail group.
    ''' </summary>
    Private Sub mnuQdnn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQdnn.Click
        Dim bj_Code, qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then bj_Code = "BDQNN" Else bj_Code = "BJQNN"
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODQNN"
                qj_Code = "QDQNN"
            Else
                bj_Code = "OJQNN"
                qj_Code = "QJQNN"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub

    ''' <summary>
    ''' The Jg menus use tails starting with J. Here the tail is JTK, so "背景" mode with "动态" sends
    ''' ("BDJTK", Nothing).
    ''' </summary>
    Private Sub mnuJgtk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuJgtk.Click
        Dim bj_Code, qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then bj_Code = "BDJTK" Else bj_Code = "BJJTK"
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODJTK"
                qj_Code = "QDJTK"
            Else
                bj_Code = "OJJTK"
                qj_Code = "QJJTK"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub

    ''' <summary>
    ''' Tail JYY. Paired non-"动态" mode gives ("OJJYY", "QJJYY").
    ''' </summary>
    Private Sub mnuJgyy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuJgyy.Click
        Dim bj_Code, qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then bj_Code = "BDJYY" Else bj_Code = "BJJYY"
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODJYY"
                qj_Code = "QDJYY"
            Else
                bj_Code = "OJJYY"
                qj_Code = "QJJYY"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub

    ''' <summary>
    ''' Tail JSL, same branching.
    ''' </summary>
    Private Sub mnuJgsl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuJgsl.Click
        Dim bj_Code, qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then bj_Code = "BDJSL" Else bj_Code = "BJJSL"
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODJSL"
                qj_Code = "QDJSL"
            Else
                bj_Code = "OJJSL"
                qj_Code = "QJJSL"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub

    ''' <summary>
    ''' Tail JHH. In single-code mode with "动态", the code is "BDJHH".
    ''' </summary>
    Private Sub mnuJghh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuJghh.Click
        Dim bj_Code, qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then bj_Code = "BDJHH" Else bj_Code = "BJJHH"
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODJHH"
                qj_Code = "QDJHH"
            Else
                bj_Code = "OJJHH"
                qj_Code = "QJJHH"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub

    ''' <summary>
    ''' Tail JJH. The style letter J comes before the tail JJH, giving strings such as "OJJJH" with
    ''' three J's in a row.
    ''' </summary>
    Private Sub mnuJgjh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuJgjh.Click
        Dim bj_Code, qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then bj_Code = "BDJJH" Else bj_Code = "BJJJH"
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODJJH"
                qj_Code = "QDJJH"
            Else
                bj_Code = "OJJJH"
                qj_Code = "QJJJH"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub

    ''' <summary>
    ''' The procedure name starts with mnj rather than mnu. The Handles clause, not the name, ties
    ''' it to mnuJgcx.Click, so renaming the procedure does not change which menu item fires it.
    ''' Tail JCX.
    ''' </summary>
    Private Sub mnjJgcx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuJgcx.Click
        Dim bj_Code, qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then bj_Code = "BDJCX" Else bj_Code = "BJJCX"
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODJCX"
                qj_Code = "QDJCX"
            Else
                bj_Code = "OJJCX"
                qj_Code = "QJJCX"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub

    ''' <summary>
    ''' Tail JDD, same branching.
    ''' </summary>
    Private Sub mnuJgdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuJgdd.Click
        Dim bj_Code, qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then bj_Code = "BDJDD" Else bj_Code = "BJJDD"
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODJDD"
                qj_Code = "QDJDD"
            Else
                bj_Code = "OJJDD"
                qj_Code = "QJJDD"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub

    ''' <summary>
    ''' Tail JDG. This differs from mnuJgdd_Click only in the last letter, so swapping the two tails
    ''' would send each menu to the other's pictures.
    ''' </summary>
    Private Sub mnuJgdg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuJgdg.Click
        Dim bj_Code, qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then bj_Code = "BDJDG" Else bj_Code = "BJJDG"
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODJDG"
                qj_Code = "QDJDG"
            Else
                bj_Code = "OJJDG"
                qj_Code = "QJJDG"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub

    ''' <summary>
    ''' Tail JQX. This is the last of the J-tail group.
    ''' </summary>
    Private Sub mnuJgqx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuJgqx.Click
        Dim bj_Code, qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then bj_Code = "BDJQX" Else bj_Code = "BJJQX"
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODJQX"
                qj_Code = "QDJQX"
            Else
                bj_Code = "OJJQX"
                qj_Code = "QJJQX"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub

    ''' <summary>
    ''' The Wj menus use tails starting with W, but these tails do not always copy the menu name.
    ''' Here mnuWjbg sends tail WBQ, so a code cannot be rebuilt from the menu name.
    ''' </summary>
    Private Sub mnuWjbg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWjbg.Click
        Dim bj_Code, qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then bj_Code = "BDWBQ" Else bj_Code = "BJWBQ"
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODWBQ"
                qj_Code = "QDWBQ"
            Else
                bj_Code = "OJWBQ"
                qj_Code = "QJWBQ"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub

    ''' <summary>
    ''' mnuWjcy sends tail WCJ, not letters taken from "cy". In paired "动态" mode the call is
    ''' GetPicPage("ODWCJ", "QDWCJ").
    ''' </summary>
    Private Sub mnuWjcy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWjcy.Click
        Dim bj_Code, qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then bj_Code = "BDWCJ" Else bj_Code = "BJWCJ"
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODWCJ"
                qj_Code = "QDWCJ"
            Else
                bj_Code = "OJWCJ"
                qj_Code = "QJWCJ"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub

    ''' <summary>
    ''' Tail WSW, which does follow the menu name.
    ''' </summary>
    Private Sub mnuWjsw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWjsw.Click
        Dim bj_Code, qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then bj_Code = "BDWSW" Else bj_Code = "BJWSW"
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODWSW"
                qj_Code = "QDWSW"
            Else
                bj_Code = "OJWSW"
                qj_Code = "QJWSW"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub

    ''' <summary>
    ''' Tail WDQ, same four-way branching.
    ''' </summary>
    Private Sub mnuWjdq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWjdq.Click
        Dim bj_Code, qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then bj_Code = "BDWDQ" Else bj_Code = "BJWDQ"
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODWDQ"
                qj_Code = "QDWDQ"
            Else
                bj_Code = "OJWDQ"
                qj_Code = "QJWDQ"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub

    ''' <summary>
    ''' mnuWjfz sends tail WFS. Only the first two tail letters match the menu name.
    ''' </summary>
    Private Sub mnuWjfz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWjfz.Click
        Dim bj_Code, qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then bj_Code = "BDWFS" Else bj_Code = "BJWFS"
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODWFS"
                qj_Code = "QDWFS"
            Else
                bj_Code = "OJWFS"
                qj_Code = "QJWFS"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub

    ''' <summary>
    ''' mnuWjrh sends tail WXD, which shares no letters with "rh" after the W.
    ''' </summary>
    Private Sub mnuWjrh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWjrh.Click
        Dim bj_Code, qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then bj_Code = "BDWXD" Else bj_Code = "BJWXD"
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODWXD"
                qj_Code = "QDWXD"
            Else
                bj_Code = "OJWXD"
                qj_Code = "QJWXD"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub

    ''' <summary>
    ''' mnuWjwj sends tail WGJ. In "背景" mode with a non-"动态" style, the call is ("BJWGJ", Nothing).
    ''' </summary>
    Private Sub mnuWjwj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWjwj.Click
        Dim bj_Code, qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then bj_Code = "BDWGJ" Else bj_Code = "BJWGJ"
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODWGJ"
                qj_Code = "QDWGJ"
            Else
                bj_Code = "OJWGJ"
                qj_Code = "QJWGJ"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub

    ''' <summary>
    ''' mnuWjjz sends tail WJS.
    ''' </summary>
    Private Sub mnuWjjz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWjjz.Click
        Dim bj_Code, qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then bj_Code = "BDWJS" Else bj_Code = "BJWJS"
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODWJS"
                qj_Code = "QDWJS"
            Else
                bj_Code = "OJWJS"
                qj_Code = "QJWJS"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub

    ''' <summary>
    ''' Tail WJJ. This is close to WJS and WJT above, so check the last letter when editing any of
    ''' these three.
    ''' </summary>
    Private Sub mnuWjjj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWjjj.Click
        Dim bj_Code, qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then bj_Code = "BDWJJ" Else bj_Code = "BJWJJ"
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODWJJ"
                qj_Code = "QDWJJ"
            Else
                bj_Code = "OJWJJ"
                qj_Code = "QJWJJ"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub

    ''' <summary>
    ''' Tail WJT, same branching.
    ''' </summary>
    Private Sub mnuWjjt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWjjt.Click
        Dim bj_Code, qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then bj_Code = "BDWJT" Else bj_Code = "BJWJT"
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODWJT"
                qj_Code = "QDWJT"
            Else
                bj_Code = "OJWJT"
                qj_Code = "QJWJT"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub

    ''' <summary>
    ''' mnuWjwy sends tail WWJ.
    ''' </summary>
    Private Sub mnuWjwy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWjwy.Click
        Dim bj_Code, qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then bj_Code = "BDWWJ" Else bj_Code = "BJWWJ"
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODWWJ"
                qj_Code = "QDWWJ"
            Else
                bj_Code = "OJWWJ"
                qj_Code = "QJWWJ"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub

    ''' <summary>
    ''' mnuWjtw sends tail WTY.
    ''' </summary>
    Private Sub mnuWjtw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWjtw.Click
        Dim bj_Code, qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then bj_Code = "BDWTY" Else bj_Code = "BJWTY"
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODWTY"
                qj_Code = "QDWTY"
            Else
                bj_Code = "OJWTY"
                qj_Code = "QJWTY"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub

    ''' <summary>
    ''' Tail WQC. This is the last of the W-tail group.
    ''' </summary>
    Private Sub mnuWjqc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWjqc.Click
        Dim bj_Code, qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then bj_Code = "BDWQC" Else bj_Code = "BJWQC"
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODWQC"
                qj_Code = "QDWQC"
            Else
                bj_Code = "OJWQC"
                qj_Code = "QJWQC"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub

    ''' <summary>
    ''' The Ta menus use tails starting with T. Tail TBZ gives ("OJTBZ", "QJTBZ") in paired non-"动态"
    ''' mode.
    ''' </summary>
    Private Sub mnuTabz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTabz.Click
        Dim bj_Code, qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then bj_Code = "BDTBZ" Else bj_Code = "BJTBZ"
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODTBZ"
                qj_Code = "QDTBZ"
            Else
                bj_Code = "OJTBZ"
                qj_Code = "QJTBZ"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub

    ''' <summary>
    ''' Tail TFH, same branching.
    ''' </summary>
    Private Sub mnuTafh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTafh.Click
        Dim bj_Code, qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then bj_Code = "BDTFH" Else bj_Code = "BJTFH"
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODTFH"
                qj_Code = "QDTFH"
            Else
                bj_Code = "OJTFH"
                qj_Code = "QJTFH"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub

    ''' <summary>
    ''' mnuTacz sends tail THW, not letters from "cz".
    ''' </summary>
    Private Sub mnuTacz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTacz.Click
        Dim bj_Code, qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then bj_Code = "BDTHW" Else bj_Code = "BJTHW"
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODTHW"
                qj_Code = "QDTHW"
            Else
                bj_Code = "OJTHW"
                qj_Code = "QJTHW"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub

    ''' <summary>
    ''' Tail TBK. It shares its first two letters with TBZ from mnuTabz_Click.
    ''' </summary>
    Private Sub mnuTabk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTabk.Click
        Dim bj_Code, qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then bj_Code = "BDTBK" Else bj_Code = "BJTBK"
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODTBK"
                qj_Code = "QDTBK"
            Else
                bj_Code = "OJTBK"
                qj_Code = "QJTBK"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub

    ''' <summary>
    ''' Tail TXT, the last category handler. Like every other one, it makes a single GetPicPage call
    ''' per click.
    ''' </summary>
    Private Sub mnuTaxt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTaxt.Click
        Dim bj_Code, qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then bj_Code = "BDTXT" Else bj_Code = "BJTXT"
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODTXT"
                qj_Code = "QDTXT"
            Else
                bj_Code = "OJTXT"
                qj_Code = "QJTXT"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub

    ''' <summary>
    ''' Hide only makes the form invisible. The form instance and its fields, including the mode
    ''' captions and particle state, remain and are seen again if the same instance is shown.
    ''' </summary>
    Private Sub mnuClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClose.Click
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Delegates straight to SavePzwj with no checks or state changes here.
    ''' </summary>
    Private Sub mnuPzgx_Click(sender As Object, e As EventArgs) Handles mnuPzgx.Click
        SavePzwj()
    End Sub
    ''' <summary>
    ''' Rebuilds the particle data whenever the combo text changes. Each recognised caption sets
    ''' PartName and calls that effect's builder with the current MeGame display size.
    ''' </summary>
    Private Sub mnuComb2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuComb2.TextChanged
        ' Any change before blnImgBrowsStart becomes True is ignored completely. PartName and
        ' PartLockYN stay as they were, and no builder runs.
        If blnImgBrowsStart = False Then Exit Sub
        ' The lock is set before any builder runs and stays set through the rebuild. It is cleared
        ' only at the end, and only for a recognised effect.
        PartLockYN = True
        Dim w, h As Single
        ' The size is read once here and passed to the chosen builder. The arrays reflect the
        ' display rectangle at the moment of the change, not any later resize.
        w = MeGame.DisplayRectangle.Width : h = MeGame.DisplayRectangle.Height
        ' Exact caption matching means an empty string or any unlisted text falls to Case Else.
        Select Case mnuComb2.Text
            Case "飞花"
                PartName = PartWay.flower
                ' A fresh DownPartImg is created for each selection. Its size fields must be set
                ' before the builder call, because GetFlowerArr is called on the same instance
                ' straight after. This code keeps no reference to the instance.
                With New DownPartImg
                    .h0 = h : .w0 = w
                    ' flowerWay is set to 0 before building. The leaf case below uses the same
                    ' class without setting any such field.
                    .flowerWay = 0 : .GetFlowerArr()
                End With
            Case "下雪"
                PartName = PartWay.snow
                ' Snow and the cases after it use builders that take the width and height as
                ' arguments, instead of fields on a DownPartImg.
                GetSnowArr(w, h)
            Case "下雨"
                PartName = PartWay.rain
                GetRainArr(w, h)
            Case "飞叶"
                PartName = PartWay.leaf
                ' This uses a new instance again, set up the same way as the flower case but
                ' without flowerWay.
                With New DownPartImg
                    .h0 = h : .w0 = w
                    .GetLeafArr()
                End With
            Case "飞心"
                PartName = PartWay.lover
                ' Hearts, balls, fire and circles all follow the snow pattern of a PartWay value
                ' plus a builder called with w and h.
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
            ' The fallback sets PartName to the 粒子 member and builds nothing.
            Case Else
                PartName = PartWay.粒子
        End Select
        ' Examples: choosing "下雪" runs GetSnowArr and then clears the lock. An unrecognised text
        ' leaves PartName at 粒子 and PartLockYN True until a listed effect is chosen.
        If PartName <> PartWay.粒子 Then PartLockYN = False
    End Sub

End Class
