Namespace belvinia
''' <summary>
''' Error report shown for unhandled exceptions and failed initialisation. The user either goes on
''' (btnContinue) or ends the program (btnExit); the caller reads ExitApp after ShowErr returns.
''' </summary>
Friend Class frmMyError

    ''' <summary>True when the user chose to exit. Read by the caller after ShowErr returns.</summary>
    Friend ExitApp As Boolean = False

    Friend Sub ShowErr(ByVal ex As Exception, ByVal src As String)
        ShowErr(ex.ToString, src, Now)
    End Sub

    ''' <summary>
    ''' Shows the report modally. Closing the window without a button counts as continue, unless
    ''' continuing is disabled.
    ''' </summary>
    Friend Sub ShowErr(ByVal text As String, ByVal src As String, ByVal time As Date)
        ExitApp = False
        lSource.Text = src & "   " & time.ToString
        TextBox1.Text = text & vbCrLf & vbCrLf & "BelviNia v" & VersionString & vbCrLf & Environment.OSVersion.ToString
        TextBox1.Select(0, 0)
        ShowDialog()
        ' With continuing disabled, any way of closing the report ends the program.
        If Not btnContinue.Enabled Then ExitApp = True
    End Sub

    Private Sub btnContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        ExitApp = False
        Close()
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        ExitApp = True
        Close()
    End Sub

    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        Try
            Clipboard.SetText(lSource.Text & vbCrLf & TextBox1.Text)
        Catch ex As Exception
        End Try
    End Sub

End Class
End Namespace
