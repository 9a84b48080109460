' Adds a punctuation token just after each punctuation mark, so any pause it causes falls after
' the mark.
Imports System.Text.RegularExpressions

Namespace belvinia.TextProcessing.Plugins

    Friend Class PunctuationPauses
        Inherits DraftProcessorBase
        ''' <summary>
        ''' Alternatives are tried in order, so three dots match as one mark before the single dot
        ''' can match; four dots give "..." and then ".".
        ''' </summary>
        Private Shared ReadOnly rgPunctuation As New Regex("…|\.\.\.|\.|!|\?|,|;|:")

        Public Overrides Sub Process(Processing As Draft)
            For Each m As Match In rgPunctuation.Matches(Processing.Text)
                Dim s As String
                ' Three dots are reported as the ellipsis character, so both spellings produce the
                ' same token.
                If m.Value = "..." Then
                    s = "…"
                Else
                    s = m.Value
                End If
                Processing.Add(New Token.Punctuation With {.PunctuationMark = s, .Index = m.Index + m.Length})
            Next
        End Sub

    End Class

End Namespace
