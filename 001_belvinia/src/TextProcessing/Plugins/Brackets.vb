' Marks round and square bracketed spans with speech styles on a single-line draft. Each regex
' match gives two style tokens: one turning the style on at the opening bracket's index and one
' turning it off at the closing bracket's index.
Imports System.Text.RegularExpressions

Namespace belvinia.TextProcessing.Plugins

    Friend Class Brackets
        Inherits DraftProcessorBase

        ''' <summary>
        ''' The lazy inner class accepts only word characters, whitespace and . ? , ; : -, and needs
        ''' at least one of them. So an empty pair is skipped, and with nested brackets only the
        ''' innermost pair matches.
        ''' </summary>
        Private Shared ReadOnly rgBrackets As New Regex("(\()(?:[\w\s\.\?,;:\-]+?)(\))")
        Private Shared ReadOnly rgSBrackets As New Regex("(\[)(?:[\w\s\.\?,;:\-]+?)(\])")

        Sub New()
            ProcessingFlags = Plugins.ProcessingFlags.SingleLine
        End Sub

        Public Overrides Sub Process(Processing As Draft)
            For Each m As Match In rgBrackets.Matches(Processing.Text)
                Processing.Add(New Token.Style With {.rd = kbTextToSpeech.SpeechStyleID.Brackets, .Active = True, .Index = m.Groups(1).Index})
                Processing.Add(New Token.Style With {.rd = kbTextToSpeech.SpeechStyleID.Brackets, .Active = False, .Index = m.Groups(2).Index})
            Next
            For Each m As Match In rgSBrackets.Matches(Processing.Text)
                Processing.Add(New Token.Style With {.rd = kbTextToSpeech.SpeechStyleID.SBrackets, .Active = True, .Index = m.Groups(1).Index})
                Processing.Add(New Token.Style With {.rd = kbTextToSpeech.SpeechStyleID.SBrackets, .Active = False, .Index = m.Groups(2).Index})
            Next
        End Sub

    End Class

End Namespace
