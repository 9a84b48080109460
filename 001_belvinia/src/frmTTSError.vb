Namespace belvinia
''' <summary>
''' Report of a speech engine failure (kbTextToSpeech.Initialize.ShowErr). The user goes on
''' without the voice or ends the program; the caller reads ExitApp after ShowErr returns.
''' </summary>
Friend Class frmTTSError

    ''' <summary>True when the user chose to exit.</summary>
    Friend ExitApp As Boolean = False

    Friend Sub ShowErr(ByVal text As String, ByVal context As String, ByVal time As Date)
        ExitApp = False
        lContext.Text = context & "   " & time.ToString
        TextBox1.Text = text
        TextBox1.Select(0, 0)
        ShowDialog()
    End Sub

    Private Sub btnContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        ExitApp = False
        Close()
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        ExitApp = True
        Close()
    End Sub

End Class
End Namespace
