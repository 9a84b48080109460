' A dialog for bilingual speech options that centers itself on its owner and enables the second
' engine and pattern inputs only while the bilingual box is checked.
Namespace belvinia
Friend Class frmBilang
    ''' <summary>
    ''' OK stays False unless the OK button closed the form, so closing any other way reads as a
    ''' cancel.
    ''' </summary>
    Friend OK As Boolean = False

    Private Sub frmBilang_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Owner IsNot Nothing Then
            ' For example, owner Left 100 and Width 800 with dialog Width 400 gives 100 + 400 -
            ' 200 = 300.
            Left = CInt(Owner.Left + Owner.Width / 2 - Width / 2)
            Top = CInt(Owner.Top + Owner.Height / 2 - Height / 2)
        End If

        ' Clamping keeps the dialog on screen when the owner sits near the top or left edge.
        If Top < 0 Then Top = 0
        If Left < 0 Then Left = 0
    End Sub

    Private Sub cBiLang_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cBiLang.CheckedChanged
        cTTSEngine2.Enabled = cBiLang.Checked
        tBiLangPattern.Enabled = cBiLang.Checked
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        OK = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Fills the pattern box from the default settings, not the current ones.
        tBiLangPattern.Text = SettingsContainer.DefaultSettings.TTS.BiLang.Pattern
    End Sub
End Class
End Namespace
