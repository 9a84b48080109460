Namespace belvinia
Friend Class frmArchive
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Setting DialogResult before closing lets the caller of ShowDialog read OK.
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub ListView1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDoubleClick

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel is set explicitly before closing, so the caller sees the same result as when the
        ' dialog is dismissed.
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmArchive_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If (Me.Owner IsNot Nothing) Then
            ' Centers the dialog on its owner, e.g. owner Left 100 and Width 400 with a dialog
            ' Width 600 gives 100 + 200 - 300 = 0.
            Me.Left = CInt(Me.Owner.Left + Me.Owner.Width / 2 - Me.Width / 2)
            Me.Top = CInt(Me.Owner.Top + Me.Owner.Height / 2 - Me.Height / 2)
        End If
        ' A dialog larger than its owner can get a negative position, so only the top and left
        ' edges are clamped to zero.
        If (Me.Top < 0) Then
            Me.Top = 0
        End If
        If (Me.Left < 0) Then
            Me.Left = 0
        End If
    End Sub

    Private Sub frmArchive_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        For Each it As ListViewItem In ListView1.Items
            it.Checked = True
        Next
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        For Each it As ListViewItem In ListView1.Items
            it.Checked = False
        Next
    End Sub

    Private Sub bUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bUp.Click
        Dim ind As Integer = ListView1.SelectedIndices(0)
        Dim itm As ListViewItem = ListView1.SelectedItems(0)
        ListView1.Items.Remove(itm)
        ListView1.Items.Insert(ind - 1, itm)
        ' Selecting the item again keeps it the target of the next move.
        itm.Selected = True
    End Sub

    Private Sub bDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bDown.Click
        Dim ind As Integer = ListView1.SelectedIndices(0)
        Dim itm As ListViewItem = ListView1.SelectedItems(0)
        ListView1.Items.Remove(itm)
        ListView1.Items.Insert(ind + 1, itm)
        itm.Selected = True
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        bUp.Enabled = ListView1.SelectedIndices.Count > 0 AndAlso ListView1.SelectedIndices(0) > 0
        bDown.Enabled = ListView1.SelectedIndices.Count > 0 AndAlso ListView1.SelectedIndices(0) < ListView1.Items.Count - 1
    End Sub
End Class
End Namespace
