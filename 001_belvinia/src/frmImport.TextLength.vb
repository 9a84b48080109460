Namespace belvinia
Partial Friend Class frmImport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the size of the text and the expected length of the audiobook in tLen. The length
    ''' comes from the characters spoken per second in the books written so far
    ''' (Settings.TTS.AverageCharsPerSecond). Runs on a worker task (txtUpdTimer_Tick), so the
    ''' label is set on the form's thread.
    ''' </summary>
    Private Sub Proj2Secs(ByVal t As String)
        Dim cps As Double = Settings.TTS.AverageCharsPerSecond
        Dim len As TimeSpan = TimeSpan.MaxValue
        If cps > 0 Then len = TimeSpan.FromSeconds(t.Length / cps)
        Dim s As String = t.Length.ToString("N0") & " / ~" & TimeFormat(len)
        If IsHandleCreated Then BeginInvoke(New MethodInvoker(Sub() tLen.Text = s))
    End Sub

End Class
End Namespace
