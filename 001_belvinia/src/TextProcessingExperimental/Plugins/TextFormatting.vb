' Maps each inline formatting tag (em, b, u, s, note) to an opening or closing style at the tag's
' position, then clears the tag text so it is not treated as content.
Option Strict On
Option Explicit On
Option Infer Off
Imports belvinia.TextProcessingExperimental
Imports System.Text.RegularExpressions
Namespace belvinia.TextProcessingExperimental.Plugins
Public Class TextFormatting
    Inherits TextProcessingPluginBase

    ''' <summary>
    ''' Tags match literally, with no attributes or case variants, so "&lt;EM&gt;" or "&lt;em
    ''' class=x&gt;" is left in the text.
    ''' </summary>
    Private Shared ReadOnly rgFormat As New Regex("<em>|</em>|<b>|</b>|<u>|</u>|<note>|</note>|<s>|</s>")

    Public Overrides ReadOnly Property ProcessingFlags As ProcessingFlags
        Get
            Return ProcessingFlags.SingleLine
        End Get
    End Property


    Public Overrides Sub Process(ByVal Processing As Draft)
        For Each m As Match In rgFormat.Matches(Processing.Text)
            ' Every alternative in the regex has a case here, so each match adds exactly one style
            ' token.
            Select Case m.Value
                Case "<em>"
                    Processing.AddStyle(m.Index, kbTTS.SpeechStyleType.Emphasis, True)
                Case "</em>"
                    Processing.AddStyle(m.Index, kbTTS.SpeechStyleType.Emphasis, False)
                Case "<b>"
                    Processing.AddStyle(m.Index, kbTTS.SpeechStyleType.Strong, True)
                Case "</b>"
                    Processing.AddStyle(m.Index, kbTTS.SpeechStyleType.Strong, False)
                Case "<u>"
                    Processing.AddStyle(m.Index, kbTTS.SpeechStyleType.Underline, True)
                Case "</u>"
                    Processing.AddStyle(m.Index, kbTTS.SpeechStyleType.Underline, False)
                Case "<s>"
                    Processing.AddStyle(m.Index, kbTTS.SpeechStyleType.Strike, True)
                Case "</s>"
                    Processing.AddStyle(m.Index, kbTTS.SpeechStyleType.Strike, False)
                Case "<note>"
                    Processing.AddStyle(m.Index, kbTTS.SpeechStyleType.Note, True)
                Case "</note>"
                    Processing.AddStyle(m.Index, kbTTS.SpeechStyleType.Note, False)
            End Select
            ' Every matched tag, closing ones included, gets a Clear token covering its length:
            ' "</em>" at index 7 clears 5 characters.
            Processing.Add(New Token.Clear With {.Count = m.Length, .Index = m.Index})
        Next
    End Sub
End Class
End Namespace
