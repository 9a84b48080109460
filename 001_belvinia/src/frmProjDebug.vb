' Shows a project's block text in tb1 and mirrors dic's processing of tb1's visible text in tb2.
Namespace belvinia
Public Class frmProjDebug

    Private dic As New DicProcessor

    Friend Sub ShowProj(p As kbProject)
        tb1.Text = p.Blocks.Text
    End Sub

    Private Sub DicTb_Load(sender As Object, e As EventArgs) Handles tb1.Load
        dic.AllowNumeric = True
        dic.AllowRoman = True

        dic.LoadMDic("", "", "")
    End Sub

    Private Sub DicTb_VisibleRangeChangedDelayed(sender As Object, e As EventArgs) Handles tb1.VisibleRangeChangedDelayed
        ' Adding 1 turns tb1's index of its first visible line into tb2's starting line number.
        tb2.LineNumberStartValue = CUInt(tb1.VisibleRange.Start.iLine + 1)
        tb2.Text = dic.Process(tb1.VisibleRange.Text)
    End Sub

End Class
End Namespace
