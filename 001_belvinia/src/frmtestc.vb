' Empty form class whose load and closing handlers do nothing; SpeechStyleControl31_Load has no
' Handles clause, so this file never attaches it.
Namespace belvinia
Class frmtestc
    Private Sub SpeechStyleControl31_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub frmtestc_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    Private Sub frmtestc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
End Namespace
