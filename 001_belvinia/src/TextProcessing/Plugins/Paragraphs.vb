' Adds a new-line token at the index of each CRLF pair, so a lone CR or LF gives no token; no
' flags are set, so the Multiline default is kept.
Imports System.Text.RegularExpressions

Namespace belvinia.TextProcessing.Plugins
    Public Class Paragraphs
        Inherits DraftProcessorBase

        Public Overrides Sub Process(Draft As Draft)
            For Each m As Match In Regex.Matches(Draft.Text, "\r\n")
                Draft.Add(New Token.NewLine With {.Index = m.Index})
            Next
        End Sub

    End Class
End Namespace
