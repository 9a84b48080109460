Namespace belvinia
''' <summary>
''' Encoder failure report from kbTTSWriter.TaskErr: the message (TextBox1), the encoder program
''' (TextBox2) and its arguments (TextBox3). Writing has already been stopped when it opens.
''' </summary>
Friend Class frmEncErr

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Close()
    End Sub

    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        Try
            Clipboard.SetText(TextBox2.Text & " " & TextBox3.Text & vbCrLf & vbCrLf & TextBox1.Text)
        Catch ex As Exception
        End Try
    End Sub

End Class
End Namespace
