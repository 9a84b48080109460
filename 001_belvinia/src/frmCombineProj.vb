Namespace belvinia
''' <summary>
''' Dialog for combining projects (frmWrite.lmCombineProj_Click): ListBox1 holds the selected
''' projects in the order they are joined, the buttons move the selected one up or down, and
''' CheckBox1 asks to delete the source projects after the merge. OK returns DialogResult.OK.
''' </summary>
Friend Class frmCombineProj

    Private Sub MoveItem(ByVal d As Integer)
        Dim i As Integer = ListBox1.SelectedIndex
        If i < 0 OrElse i + d < 0 OrElse i + d > ListBox1.Items.Count - 1 Then Exit Sub
        Dim it As Object = ListBox1.Items(i)
        ListBox1.Items.RemoveAt(i)
        ListBox1.Items.Insert(i + d, it)
        ListBox1.SelectedIndex = i + d
    End Sub

    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        MoveItem(-1)
    End Sub

    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        MoveItem(1)
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        btnUp.Enabled = ListBox1.SelectedIndex > 0
        btnDown.Enabled = ListBox1.SelectedIndex >= 0 AndAlso ListBox1.SelectedIndex < ListBox1.Items.Count - 1
    End Sub

    Private Sub frmCombineProj_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Joining needs at least two projects.
        btnOK.Enabled = ListBox1.Items.Count > 1
        If ListBox1.Items.Count > 0 Then ListBox1.SelectedIndex = 0
    End Sub

End Class
End Namespace
