' Marks straight double-quoted spans and guillemet-quoted spans within a line, switching the Quote
' style on and off at the quote characters.
Option Strict On
Option Explicit On
Option Infer Off
Imports belvinia.TextProcessingExperimental
Imports System.Text.RegularExpressions
Namespace belvinia.TextProcessingExperimental.Plugins
Public Class QuotationMarks
    Inherits TextProcessingPluginBase

    ''' <summary>
    ''' Between the quotes, only letters, digits, whitespace and . ? , ; : - may appear, matched
    ''' lazily, so "a" and "b" gives two spans rather than one spanning both.
    ''' </summary>
    Private Shared ReadOnly rgQuotes2 As New Regex("("")(?:[\w\s\d\.\?,;:\-]+?)("")")
    Private Shared ReadOnly rgQuotes3 As New Regex("(«)(?:[\w\s\d\.\?,;:\-]+?)(»)")

    Public Overrides ReadOnly Property ProcessingFlags As ProcessingFlags
        Get
            Return ProcessingFlags.SingleLine
        End Get
    End Property

    Public Overrides Sub Process(ByVal Processing As Draft)

        For Each m As Match In rgQuotes2.Matches(Processing.Text)
            Processing.AddStyle(m.Groups(1).Index, kbTTS.SpeechStyleType.Quote, True)
            Processing.AddStyle(m.Groups(2).Index, kbTTS.SpeechStyleType.Quote, False)
        Next

        For Each m As Match In rgQuotes3.Matches(Processing.Text)
            Processing.AddStyle(m.Groups(1).Index, kbTTS.SpeechStyleType.Quote, True)
            Processing.AddStyle(m.Groups(2).Index, kbTTS.SpeechStyleType.Quote, False)
        Next

    End Sub
End Class
End Namespace
