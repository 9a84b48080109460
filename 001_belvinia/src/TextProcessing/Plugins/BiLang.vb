' Marks every non-empty match of the configured bilingual pattern in a draft as Foreign-styled
' text, opening the style at the match start and closing it right after the match end.
Namespace belvinia.TextProcessing.Plugins
    Friend Class BiLang
        Inherits DraftProcessorBase

        Sub New()
            ProcessingFlags = TextProcessing.Plugins.ProcessingFlags.Multiline
        End Sub

        Public Overrides Sub Process(Processing As Draft)
            System.Diagnostics.Debug.WriteLine(Processing.Text)

            For Each m As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(Processing.Text, SettingsContainer.Settings.TTS.BiLang.Pattern)
                System.Diagnostics.Debug.WriteLine(m.Value)
                ' Empty matches are skipped, since they would open and close the style at the same
                ' position.
                If m.Length > 0 Then
                    Processing.AddStyle(m.Index, kbTextToSpeech.SpeechStyleID.Foreign, True)
                    Processing.AddStyle(m.Index + m.Length, kbTextToSpeech.SpeechStyleID.Foreign, False)
                End If
            Next

        End Sub

    End Class
End Namespace
