Namespace belvinia
''' <summary>
''' Editor of the dictionary editor's filter presets, one regular expression per line
''' (Settings.DicEd.FilterPresets). Result is True only when the user confirmed with OK.
''' </summary>
Friend Class frmInputFilterPresets

    Friend Result As Boolean = False

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Result = True
        Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Result = False
        Close()
    End Sub

End Class
End Namespace
