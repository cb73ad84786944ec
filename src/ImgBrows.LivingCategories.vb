' Menu click handlers that each turn one menu item into a pair of five-letter codes and pass the
' pair to GetPicPage. Every handler reads the current text of two shared menu items, mnuBjQj
' (checked against "背景") and mnuDtJt (checked against "动态"), so the result depends on the state of
' those two items at the moment of the click. Each code is a two-letter prefix chosen by those two
' texts followed by a three-letter suffix fixed by the handler. In the "背景" case only the first
' code is filled and the second is Nothing, except in mnuXwzs_Click. Otherwise both codes are
' filled and differ only in their first letter.
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core

Partial Public Class ImgBrows
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Suffix "ZSC". The two menu texts choose the prefix. With mnuBjQj showing "背景" and mnuDtJt
    ''' showing "动态" the call is GetPicPage("BDZSC", Nothing). With neither text matching, the call
    ''' is GetPicPage("OJZSC", "QJZSC").
    ''' </summary>
    Private Sub mnuZwsc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZwsc.Click
        Dim bj_Code As String
        Dim qj_Code As String
        ' This is an exact string equality test. Any other text on mnuBjQj, including an empty
        ' one, takes the Else branch and yields two codes, so changing that item's caption changes
        ' which branch runs.
        If mnuBjQj.Text = "背景" Then
            ' Inside the "背景" branch only the second letter of the code varies: D when mnuDtJt
            ' reads exactly "动态", and J for any other text.
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDZSC"
            Else
                bj_Code = "BJZSC"
            End If
            ' In this mode the second argument is passed as Nothing, so GetPicPage receives only
            ' one real code.
            qj_Code = Nothing
        Else
            ' In the Else branch both codes share the second letter and the suffix. They differ
            ' only in the first letter: O for the first code and Q for the second.
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODZSC"
                qj_Code = "QDZSC"
            Else
                bj_Code = "OJZSC"
                qj_Code = "QJZSC"
            End If
        End If
        ' This is the handler's only call. The branches decide nothing but the two arguments, so a
        ' new case only needs to assign both variables before reaching this line.
        GetPicPage(bj_Code, qj_Code)
    End Sub
    ''' <summary>
    ''' Suffix "ZZW". "背景" with "动态" gives ("BDZZW", Nothing). "背景" with any other mnuDtJt text
    ''' gives ("BJZZW", Nothing).
    ''' </summary>
    Private Sub mnuZwzw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZwzw.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDZZW"
            Else
                bj_Code = "BJZZW"
            End If
            ' The second code is cleared in both "背景" sub-cases, so mnuDtJt affects only the first
            ' code here.
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODZZW"
                qj_Code = "QDZZW"
            Else
                bj_Code = "OJZZW"
                qj_Code = "QJZZW"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub
    ''' <summary>
    ''' Suffix "DCS", the first of the handlers whose third code letter is D. For example, non-"背景"
    ''' text with "动态" gives ("ODDCS", "QDDCS").
    ''' </summary>
    Private Sub mnuDwcs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDwcs.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDDCS"
            Else
                bj_Code = "BJDCS"
            End If
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODDCS"
                qj_Code = "QDDCS"
            Else
                bj_Code = "OJDCS"
                qj_Code = "QJDCS"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub
    ''' <summary>
    ''' Suffix "DKC". With both menu texts unmatched, the call is GetPicPage("OJDKC", "QJDKC").
    ''' </summary>
    Private Sub mnuDwkc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDwkc.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDDKC"
            Else
                bj_Code = "BJDKC"
            End If
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODDKC"
                qj_Code = "QDDKC"
            Else
                bj_Code = "OJDKC"
                qj_Code = "QJDKC"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub
    ''' <summary>
    ''' Suffix "DQN". The decision layout is copied into every handler and only the three trailing
    ''' letters differ, so any change to the prefix rules has to be repeated in each handler.
    ''' </summary>
    Private Sub mnuDwqn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDwqn.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDDQN"
            Else
                bj_Code = "BJDQN"
            End If
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODDQN"
                qj_Code = "QDDQN"
            Else
                bj_Code = "OJDQN"
                qj_Code = "QJDQN"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub
    ''' <summary>
    ''' Suffix "DPX". With "背景" and "动态" the result is "BDDPX" with no second code.
    ''' </summary>
    Private Sub mnuDwpx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDwpx.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDDPX"
            Else
                bj_Code = "BJDPX"
            End If
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODDPX"
                qj_Code = "QDDPX"
            Else
                bj_Code = "OJDPX"
                qj_Code = "QJDPX"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub
    ''' <summary>
    ''' Suffix "DSC". This differs from the "ZSC" handler only in the third letter, so the two menu
    ''' items lead to distinct pairs such as "BJDSC" versus "BJZSC".
    ''' </summary>
    Private Sub mnuDwsc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDwsc.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDDSC"
            Else
                bj_Code = "BJDSC"
            End If
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODDSC"
                qj_Code = "QDDSC"
            Else
                bj_Code = "OJDSC"
                qj_Code = "QJDSC"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub
    ''' <summary>
    ''' Suffix "DRS". Non-"背景" text with non-"动态" text produces ("OJDRS", "QJDRS").
    ''' </summary>
    Private Sub mnuDwrs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDwrs.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDDRS"
            Else
                bj_Code = "BJDRS"
            End If
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODDRS"
                qj_Code = "QDDRS"
            Else
                bj_Code = "OJDRS"
                qj_Code = "QJDRS"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub
    ''' <summary>
    ''' Suffix "DQG". The R-group handler further down uses "RQG", so the last two letters alone do
    ''' not identify a handler; the third letter separates them.
    ''' </summary>
    Private Sub mnuDwqg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDwqg.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDDQG"
            Else
                bj_Code = "BJDQG"
            End If
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODDQG"
                qj_Code = "QDDQG"
            Else
                bj_Code = "OJDQG"
                qj_Code = "QJDQG"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub
    ''' <summary>
    ''' First of the handlers whose third code letter is R, with suffix "RWR". "背景" with "动态" gives
    ''' ("BDRWR", Nothing).
    ''' </summary>
    Private Sub mnuRwwr_Click(sender As System.Object, e As System.EventArgs) Handles mnuRwwr.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDRWR"
            Else
                bj_Code = "BJRWR"
            End If
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODRWR"
                qj_Code = "QDRWR"
            Else
                bj_Code = "OJRWR"
                qj_Code = "QJRWR"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub
    ''' <summary>
    ''' Suffix "RMX". Non-"背景" text with "动态" gives ("ODRMX", "QDRMX").
    ''' </summary>
    Private Sub mnuRwmx_Click(sender As System.Object, e As System.EventArgs) Handles mnuRwmx.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDRMX"
            Else
                bj_Code = "BJRMX"
            End If
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODRMX"
                qj_Code = "QDRMX"
            Else
                bj_Code = "OJRMX"
                qj_Code = "QJRMX"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub
    ''' <summary>
    ''' Suffix "RZG". "背景" with non-"动态" text gives ("BJRZG", Nothing).
    ''' </summary>
    Private Sub mnuRwzg_Click(sender As System.Object, e As System.EventArgs) Handles mnuRwzg.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDRZG"
            Else
                bj_Code = "BJRZG"
            End If
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODRZG"
                qj_Code = "QDRZG"
            Else
                bj_Code = "OJRZG"
                qj_Code = "QJRZG"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub
    ''' <summary>
    ''' Suffix "RLR". With both texts unmatched, the pair is ("OJRLR", "QJRLR").
    ''' </summary>
    Private Sub mnuRwlr_Click(sender As System.Object, e As System.EventArgs) Handles mnuRwlr.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDRLR"
            Else
                bj_Code = "BJRLR"
            End If
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODRLR"
                qj_Code = "QDRLR"
            Else
                bj_Code = "OJRLR"
                qj_Code = "QJRLR"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub
    ''' <summary>
    ''' Suffix "RSE". "背景" with any text other than "动态" passes "BJRSE" alone.
    ''' </summary>
    Private Sub mnuRwse_Click(sender As System.Object, e As System.EventArgs) Handles mnuRwse.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDRSE"
            Else
                bj_Code = "BJRSE"
            End If
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODRSE"
                qj_Code = "QDRSE"
            Else
                bj_Code = "OJRSE"
                qj_Code = "QJRSE"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub
    ''' <summary>
    ''' Suffix "RZI". This handler and the next two differ only in their last letter (I, O, R), so
    ''' copying one of them into another needs care with every literal.
    ''' </summary>
    Private Sub mnuRwzi_Click(sender As System.Object, e As System.EventArgs) Handles mnuRwzi.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDRZI"
            Else
                bj_Code = "BJRZI"
            End If
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODRZI"
                qj_Code = "QDRZI"
            Else
                bj_Code = "OJRZI"
                qj_Code = "QJRZI"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub
    ''' <summary>
    ''' Suffix "RZO". Non-"背景" text with "动态" gives ("ODRZO", "QDRZO").
    ''' </summary>
    Private Sub mnuRwzo_Click(sender As System.Object, e As System.EventArgs) Handles mnuRwzo.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDRZO"
            Else
                bj_Code = "BJRZO"
            End If
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODRZO"
                qj_Code = "QDRZO"
            Else
                bj_Code = "OJRZO"
                qj_Code = "QJRZO"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub
    ''' <summary>
    ''' Suffix "RZR". "背景" with "动态" gives ("BDRZR", Nothing).
    ''' </summary>
    Private Sub mnuRwzr_Click(sender As System.Object, e As System.EventArgs) Handles mnuRwzr.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDRZR"
            Else
                bj_Code = "BJRZR"
            End If
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODRZR"
                qj_Code = "QDRZR"
            Else
                bj_Code = "OJRZR"
                qj_Code = "QJRZR"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub
    ''' <summary>
    ''' Suffix "RQG". It matches "DQG" above in its last two letters, but the R in third place keeps
    ''' the codes apart, e.g. "OJRQG" versus "OJDQG".
    ''' </summary>
    Private Sub mnuRwqg_Click(sender As System.Object, e As System.EventArgs) Handles mnuRwqg.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDRQG"
            Else
                bj_Code = "BJRQG"
            End If
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODRQG"
                qj_Code = "QDRQG"
            Else
                bj_Code = "OJRQG"
                qj_Code = "QJRQG"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub
    ''' <summary>
    ''' Suffix "RXR". With both texts unmatched, the pair is ("OJRXR", "QJRXR").
    ''' </summary>
    Private Sub mnuRwxr_Click(sender As System.Object, e As System.EventArgs) Handles mnuRwxr.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDRXR"
            Else
                bj_Code = "BJRXR"
            End If
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODRXR"
                qj_Code = "QDRXR"
            Else
                bj_Code = "OJRXR"
                qj_Code = "QJRXR"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub
    ''' <summary>
    ''' First of the handlers whose third code letter is X, with suffix "XXL". "背景" with "动态" gives
    ''' ("BDXXL", Nothing).
    ''' </summary>
    Private Sub mnuXwxl_Click(sender As System.Object, e As System.EventArgs) Handles mnuXwxl.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDXXL"
            Else
                bj_Code = "BJXXL"
            End If
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODXXL"
                qj_Code = "QDXXL"
            Else
                bj_Code = "OJXXL"
                qj_Code = "QJXXL"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub
    ''' <summary>
    ''' Suffix "XHY", although the handler name ends in "yy". The codes come only from these
    ''' literals, so nothing should be derived from the menu item's name.
    ''' </summary>
    Private Sub mnuXwyy_Click(sender As System.Object, e As System.EventArgs) Handles mnuXwyy.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDXHY"
            Else
                bj_Code = "BJXHY"
            End If
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODXHY"
                qj_Code = "QDXHY"
            Else
                bj_Code = "OJXHY"
                qj_Code = "QJXHY"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub
    ''' <summary>
    ''' Suffix "XYS" for mnuXwcy. Non-"背景" text with "动态" gives ("ODXYS", "QDXYS").
    ''' </summary>
    Private Sub mnuXwcy_Click(sender As System.Object, e As System.EventArgs) Handles mnuXwcy.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDXYS"
            Else
                bj_Code = "BJXYS"
            End If
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODXYS"
                qj_Code = "QDXYS"
            Else
                bj_Code = "OJXYS"
                qj_Code = "QJXYS"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub

    ''' <summary>
    ''' Suffix "XXX". "背景" with non-"动态" text gives ("BJXXX", Nothing).
    ''' </summary>
    Private Sub mnuXwxx_Click(sender As System.Object, e As System.EventArgs) Handles mnuXwxx.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDXXX"
            Else
                bj_Code = "BJXXX"
            End If
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODXXX"
                qj_Code = "QDXXX"
            Else
                bj_Code = "OJXXX"
                qj_Code = "QJXXX"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub
    ''' <summary>
    ''' Suffix "XCT". With both texts unmatched, the pair is ("OJXCT", "QJXCT").
    ''' </summary>
    Private Sub mnuXwct_Click(sender As System.Object, e As System.EventArgs) Handles mnuXwct.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDXCT"
            Else
                bj_Code = "BJXCT"
            End If
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODXCT"
                qj_Code = "QDXCT"
            Else
                bj_Code = "OJXCT"
                qj_Code = "QJXCT"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub
    ''' <summary>
    ''' Suffix "XZD". This is the only handler whose "背景" branch also fills the second code, so "背景"
    ''' with "动态" calls GetPicPage("BDXZD", "OJXZD") rather than passing Nothing.
    ''' </summary>
    Private Sub mnuXwzs_Click(sender As System.Object, e As System.EventArgs) Handles mnuXwzs.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDXZD"
                ' The second code is "OJXZD" in both "背景" sub-cases, so here too mnuDtJt changes
                ' only the first code.
                qj_Code = "OJXZD"
            Else
                bj_Code = "BJXZD"
                qj_Code = "OJXZD"
            End If
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODXZD"
                qj_Code = "QDXZD"
            Else
                ' The same "OJXZD" string that the "背景" branch passes as the second code is passed
                ' here as the first code, paired with "QJXZD".
                bj_Code = "OJXZD"
                qj_Code = "QJXZD"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub
    ''' <summary>
    ''' Suffix "XJY". Non-"背景" text with "动态" gives ("ODXJY", "QDXJY").
    ''' </summary>
    Private Sub mnuXwjy_Click(sender As System.Object, e As System.EventArgs) Handles mnuXwjy.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDXJY"
            Else
                bj_Code = "BJXJY"
            End If
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODXJY"
                qj_Code = "QDXJY"
            Else
                bj_Code = "OJXJY"
                qj_Code = "QJXJY"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub
    ''' <summary>
    ''' Suffix "XJC" for mnuXwjz, so the suffix again does not follow the handler name. "背景" with
    ''' "动态" gives "BDXJC" alone.
    ''' </summary>
    Private Sub mnuXwjz_Click(sender As System.Object, e As System.EventArgs) Handles mnuXwjz.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDXJC"
            Else
                bj_Code = "BJXJC"
            End If
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODXJC"
                qj_Code = "QDXJC"
            Else
                bj_Code = "OJXJC"
                qj_Code = "QJXJC"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub
    ''' <summary>
    ''' Suffix "XJL" for mnuXwjw. With both texts unmatched, the pair is ("OJXJL", "QJXJL").
    ''' </summary>
    Private Sub mnuXwjw_Click(sender As System.Object, e As System.EventArgs) Handles mnuXwjw.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDXJL"
            Else
                bj_Code = "BJXJL"
            End If
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODXJL"
                qj_Code = "QDXJL"
            Else
                bj_Code = "OJXJL"
                qj_Code = "QJXJL"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub
    ''' <summary>
    ''' Suffix "XSC". "ZSC", "DSC" and "XSC" share their last two letters, and only the third letter
    ''' separates the three handlers' codes.
    ''' </summary>
    Private Sub mnuXwsc_Click(sender As System.Object, e As System.EventArgs) Handles mnuXwsc.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDXSC"
            Else
                bj_Code = "BJXSC"
            End If
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODXSC"
                qj_Code = "QDXSC"
            Else
                bj_Code = "OJXSC"
                qj_Code = "QJXSC"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub
    ''' <summary>
    ''' Suffix "XSM". "背景" with non-"动态" text gives ("BJXSM", Nothing).
    ''' </summary>
    Private Sub mnuXwsm_Click(sender As System.Object, e As System.EventArgs) Handles mnuXwsm.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDXSM"
            Else
                bj_Code = "BJXSM"
            End If
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODXSM"
                qj_Code = "QDXSM"
            Else
                bj_Code = "OJXSM"
                qj_Code = "QJXSM"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub
    ''' <summary>
    ''' Suffix "XWY". Non-"背景" text with "动态" gives ("ODXWY", "QDXWY").
    ''' </summary>
    Private Sub mnuXwwy_Click(sender As System.Object, e As System.EventArgs) Handles mnuXwwy.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDXWY"
            Else
                bj_Code = "BJXWY"
            End If
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODXWY"
                qj_Code = "QDXWY"
            Else
                bj_Code = "OJXWY"
                qj_Code = "QJXWY"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub
    ''' <summary>
    ''' Suffix "XTY". With both texts unmatched, the pair is ("OJXTY", "QJXTY").
    ''' </summary>
    Private Sub mnuXwty_Click(sender As System.Object, e As System.EventArgs) Handles mnuXwty.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDXTY"
            Else
                bj_Code = "BJXTY"
            End If
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODXTY"
                qj_Code = "QDXTY"
            Else
                bj_Code = "OJXTY"
                qj_Code = "QJXTY"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub
    ''' <summary>
    ''' Suffix "XYW". It is distinct from the "XYS" used by mnuXwcy, so those two handlers must not
    ''' share literals.
    ''' </summary>
    Private Sub mnuXwyw_Click(sender As System.Object, e As System.EventArgs) Handles mnuXwyw.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDXYW"
            Else
                bj_Code = "BJXYW"
            End If
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODXYW"
                qj_Code = "QDXYW"
            Else
                bj_Code = "OJXYW"
                qj_Code = "QJXYW"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub
    ''' <summary>
    ''' Suffix "XZF". "背景" with "动态" gives ("BDXZF", Nothing).
    ''' </summary>
    Private Sub mnuXwzf_Click(sender As System.Object, e As System.EventArgs) Handles mnuXwzf.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDXZF"
            Else
                bj_Code = "BJXZF"
            End If
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODXZF"
                qj_Code = "QDXZF"
            Else
                bj_Code = "OJXZF"
                qj_Code = "QJXZF"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub
    ''' <summary>
    ''' Suffix "XST". "背景" with any other mnuDtJt text passes "BJXST" alone.
    ''' </summary>
    Private Sub mnuXwst_Click(sender As System.Object, e As System.EventArgs) Handles mnuXwst.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDXST"
            Else
                bj_Code = "BJXST"
            End If
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODXST"
                qj_Code = "QDXST"
            Else
                bj_Code = "OJXST"
                qj_Code = "QJXST"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub
    ''' <summary>
    ''' Suffix "XZC". Non-"背景" text with non-"动态" text gives ("OJXZC", "QJXZC").
    ''' </summary>
    Private Sub mnuXwzc_Click(sender As System.Object, e As System.EventArgs) Handles mnuXwzc.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDXZC"
            Else
                bj_Code = "BJXZC"
            End If
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODXZC"
                qj_Code = "QDXZC"
            Else
                bj_Code = "OJXZC"
                qj_Code = "QJXZC"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub
    ''' <summary>
    ''' Suffix "XBF". Non-"背景" text with "动态" gives ("ODXBF", "QDXBF").
    ''' </summary>
    Private Sub mnuXwbf_Click(sender As System.Object, e As System.EventArgs) Handles mnuXwbf.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDXBF"
            Else
                bj_Code = "BJXBF"
            End If
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODXBF"
                qj_Code = "QDXBF"
            Else
                bj_Code = "OJXBF"
                qj_Code = "QJXBF"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub
    ''' <summary>
    ''' Suffix "XSH". With both texts matching, the call is GetPicPage("BDXSH", Nothing).
    ''' </summary>
    Private Sub mnuXwsh_Click(sender As System.Object, e As System.EventArgs) Handles mnuXwsh.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDXSH"
            Else
                bj_Code = "BJXSH"
            End If
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODXSH"
                qj_Code = "QDXSH"
            Else
                bj_Code = "OJXSH"
                qj_Code = "QJXSH"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub
    ''' <summary>
    ''' First of the handlers whose third code letter is Q, with suffix "QAL". In the non-"背景" case
    ''' the second code has Q both as its prefix letter and as its group letter, e.g. "QJQAL".
    ''' </summary>
    Private Sub mnuQdal_Click(sender As System.Object, e As System.EventArgs) Handles mnuQdal.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDQAL"
            Else
                bj_Code = "BJQAL"
            End If
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODQAL"
                qj_Code = "QDQAL"
            Else
                bj_Code = "OJQAL"
                qj_Code = "QJQAL"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub
    ''' <summary>
    ''' Suffix "QAX". "背景" with non-"动态" text gives ("BJQAX", Nothing).
    ''' </summary>
    Private Sub mnuQdax_Click(sender As System.Object, e As System.EventArgs) Handles mnuQdax.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDQAX"
            Else
                bj_Code = "BJQAX"
            End If
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODQAX"
                qj_Code = "QDQAX"
            Else
                bj_Code = "OJQAX"
                qj_Code = "QJQAX"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub
    ''' <summary>
    ''' Suffix "QBS". Non-"背景" text with "动态" gives ("ODQBS", "QDQBS").
    ''' </summary>
    Private Sub mnuQdbs_Click(sender As System.Object, e As System.EventArgs) Handles mnuQdbs.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDQBS"
            Else
                bj_Code = "BJQBS"
            End If
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODQBS"
                qj_Code = "QDQBS"
            Else
                bj_Code = "OJQBS"
                qj_Code = "QJQBS"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub
    ''' <summary>
    ''' Suffix "QFN", the last handler here. With both texts unmatched, the call is
    ''' GetPicPage("OJQFN", "QJQFN").
    ''' </summary>
    Private Sub mnuQdfn_Click(sender As System.Object, e As System.EventArgs) Handles mnuQdfn.Click
        Dim bj_Code As String
        Dim qj_Code As String
        If mnuBjQj.Text = "背景" Then
            If mnuDtJt.Text = "动态" Then
                bj_Code = "BDQFN"
            Else
                bj_Code = "BJQFN"
            End If
            qj_Code = Nothing
        Else
            If mnuDtJt.Text = "动态" Then
                bj_Code = "ODQFN"
                qj_Code = "QDQFN"
            Else
                bj_Code = "OJQFN"
                qj_Code = "QJQFN"
            End If
        End If
        GetPicPage(bj_Code, qj_Code)
    End Sub

End Class
