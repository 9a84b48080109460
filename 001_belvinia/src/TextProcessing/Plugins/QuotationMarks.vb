' Wraps spans in straight double quotes or in guillemets in a Quote style. An on style goes at the
' opening mark's index and an off style at the closing mark's index.
Imports belvinia.kbTextToSpeech
Imports System.Text.RegularExpressions

Namespace belvinia.TextProcessing.Plugins

    Friend Class QuotationMarks
        Inherits DraftProcessorBase

        ''' <summary>
        ''' Lazy matching pairs an opening quote with the nearest following quote, and the inner
        ''' class allows only word characters, whitespace and a few marks.
        ''' </summary>
        Private Shared ReadOnly rgQuotes2 As New Regex("("")(?:[\w\s\d\.\?,;:\-]+?)("")")
        Private Shared ReadOnly rgQuotes3 As New Regex("(«)(?:[\w\s\d\.\?,;:\-]+?)(»)")

        Public Sub New()
            ProcessingFlags = Plugins.ProcessingFlags.SingleLine
        End Sub

        Public Overrides Sub Process(Processing As Draft)
            For Each m As Match In rgQuotes2.Matches(Processing.Text)
                Processing.AddStyle(m.Groups(1).Index, SpeechStyleID.Quote, True)
                Processing.AddStyle(m.Groups(2).Index, SpeechStyleID.Quote, False)
            Next
            For Each m As Match In rgQuotes3.Matches(Processing.Text)
                Processing.AddStyle(m.Groups(1).Index, SpeechStyleID.Quote, True)
                Processing.AddStyle(m.Groups(2).Index, SpeechStyleID.Quote, False)
            Next
        End Sub

    End Class

End Namespace
