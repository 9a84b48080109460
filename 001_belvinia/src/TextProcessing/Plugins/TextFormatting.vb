' Turns inline HTML-like tags and *word* markup into style on/off tokens and clears the markup
' characters. Each matched tag is mapped to an Emphasis, Strong, Underline, Strike or Note style
' at the tag's index, and then the whole tag is cleared. For asterisk markup, the two asterisks
' are cleared one character each and Emphasis is placed around the word.
Imports System.Text.RegularExpressions

Namespace belvinia.TextProcessing.Plugins

    Friend Class TextFormatting
        Inherits DraftProcessorBase

        ''' <summary>
        ''' Matches only lowercase tags without attributes; &lt;em&gt; and &lt;i&gt; both map to
        ''' Emphasis.
        ''' </summary>
        Private Shared ReadOnly rgFormat As New Regex("<em>|</em>|<b>|</b>|<u>|</u>|<note>|</note>|<s>|</s>|<i>|</i>")
        ''' <summary>
        ''' Needs one or more word characters between the asterisks, so a space inside, as in *two
        ''' words*, prevents a match.
        ''' </summary>
        Private Shared ReadOnly rgFormat2 As New Regex("\*\w+\*")

        Sub New()
            ProcessingFlags = Plugins.ProcessingFlags.SingleLine
        End Sub

        Public Overrides Sub Process(Processing As Draft)
            For Each m As Match In rgFormat.Matches(Processing.Text)
                Dim s As String
                s = m.Value
                If s = "<em>" OrElse s = "<i>" Then
                    Processing.AddStyle(m.Index, kbTextToSpeech.SpeechStyleID.Emphasis, True)
                ElseIf s = "</em>" OrElse s = "</i>" Then
                    Processing.AddStyle(m.Index, kbTextToSpeech.SpeechStyleID.Emphasis, False)
                ElseIf s = "<b>" Then
                    Processing.AddStyle(m.Index, kbTextToSpeech.SpeechStyleID.Strong, True)
                ElseIf s = "</b>" Then
                    Processing.AddStyle(m.Index, kbTextToSpeech.SpeechStyleID.Strong, False)
                ElseIf s = "<u>" Then
                    Processing.AddStyle(m.Index, kbTextToSpeech.SpeechStyleID.Underline, True)
                ElseIf s = "</u>" Then
                    Processing.AddStyle(m.Index, kbTextToSpeech.SpeechStyleID.Underline, False)
                ElseIf s = "<s>" Then
                    Processing.AddStyle(m.Index, kbTextToSpeech.SpeechStyleID.Strike, True)
                ElseIf s = "</s>" Then
                    Processing.AddStyle(m.Index, kbTextToSpeech.SpeechStyleID.Strike, False)
                ElseIf s = "<note>" Then
                    Processing.AddStyle(m.Index, kbTextToSpeech.SpeechStyleID.Note, True)
                ElseIf s = "</note>" Then
                    Processing.AddStyle(m.Index, kbTextToSpeech.SpeechStyleID.Note, False)
                End If
                ' Every matched tag is cleared over its full length at its own index, whichever
                ' branch above ran.
                Processing.Add(New Token.Clear With {.Count = m.Length, .Index = m.Index})
            Next
            For Each m As Match In rgFormat2.Matches(Processing.Text)
                Processing.Add(New Token.Clear With {.Count = 1, .Index = m.Index})
                ' For *word* at index 10 (length 6), indexes 10 and 15 are cleared and Emphasis
                ' runs from 10 to 15.
                Processing.Add(New Token.Clear With {.Count = 1, .Index = m.Index + m.Length - 1})
                Processing.AddStyle(m.Index, kbTextToSpeech.SpeechStyleID.Emphasis, True)
                Processing.AddStyle(m.Index + m.Length - 1, kbTextToSpeech.SpeechStyleID.Emphasis, False)
            Next
        End Sub
    End Class
End Namespace
