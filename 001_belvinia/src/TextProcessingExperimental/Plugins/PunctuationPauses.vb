' Adds a Punctuation token right after each punctuation mark, working over the whole multi-line
' text.
Option Strict On
Option Explicit On
Option Infer Off
Imports belvinia.TextProcessingExperimental
Imports System.Text.RegularExpressions
Namespace belvinia.TextProcessingExperimental.Plugins
Public Class PunctuationPauses
    Inherits TextProcessingPluginBase

    ''' <summary>
    ''' "..." is tried before ".", so three dots give one token, normalised to "…", rather than
    ''' three.
    ''' </summary>
    Private Shared ReadOnly rgPunctuation As New Regex("…|\.\.\.|\.|!|\?|,|;|:")

    Public Overrides ReadOnly Property ProcessingFlags As ProcessingFlags
        Get
            Return ProcessingFlags.Multiline
        End Get
    End Property

    Public Overrides Sub Process(ByVal Processing As Draft)
        Dim pnc As String
        For Each m As Match In rgPunctuation.Matches(Processing.Text)
            If m.Value = "..." Then
                pnc = "…"
            Else
                pnc = m.Value
            End If
            ' The Index falls after the mark: in "Hi, you" the comma token is at 3.
            Processing.Add(New Token.Punctuation With {.PunctuationMark = pnc, .Index = m.Index + m.Length})
        Next
    End Sub
End Class
End Namespace
