' A test form that speaks the text box through the mixer. The first engine comes from the
' settings, the second is a fixed .NET voice, and progress is shown in the window title.
Namespace belvinia
Friend Class testMIX

    Private WithEvents ttsm As New kbTTSmixer
    Private WO As kbWaveOut.WaveOutStream

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Runs that begin with Latin letters and continue up to the next Cyrillic letter are
        ' enclosed with SplitChar on both sides.
        Dim s As String = kbStringFunctions.RegexEnclose("[A-Za-z]+[^А-Яа-яЁё]*", TextBox1.Text, kbTTSmixer.SplitChar, kbTTSmixer.SplitChar)
        ttsm.Speak(s, False)

    End Sub

    Private Sub testMIX_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim p1 As String

        If kbs.Settings.TTSAPI = kbs.kbTTSAPI.DotNet Then
            p1 = ".NET:"
        Else
            p1 = "SAPI5:"
        End If

        p1 = p1 + kbs.Settings.TTSengine
        p1 = p1 + "|"
        p1 = p1 + ".NET:" & "Microsoft Anna"

        ttsm.SetVoice(p1)

        ' This must follow SetVoice, because tts1 only exists after SetVoice creates it.
        WO = New kbWaveOut.WaveOutStream(0, ttsm.tts1.Format)
        ttsm.OutStream = WO
    End Sub

    Private Sub ttsm_Progress(ByVal e As belvinia.kbTextToSpeech.kbTTSProgressInfo) Handles ttsm.Progress
        Me.Text = e.Position & " / " & e.Length & "  [" & e.AudioLength.ToString & "]"
    End Sub
End Class
End Namespace
