Namespace belvinia
''' <summary>
''' Message shown when writing has finished (after-write action "show a message"). The chosen
''' button comes back as a kbCompleteResult, which KBW_JobComplete acts on.
''' </summary>
Friend Class frmComplete

    Private Result As kbCompleteResult = kbCompleteResult.Nope

    Friend Function ShowCompleteDialog(ByVal owner As IWin32Window) As kbCompleteResult
        Result = kbCompleteResult.Nope
        ShowDialog(owner)
        Return Result
    End Function

    Private Sub btnOpenFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenFolder.Click
        Result = kbCompleteResult.OpenFolder
        Close()
    End Sub

    Private Sub btnOpenLastFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenLastFolder.Click
        Result = kbCompleteResult.OpenLastFolder
        Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Result = kbCompleteResult.Nope
        Close()
    End Sub

End Class
End Namespace
