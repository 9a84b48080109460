' Marks round and square bracket pairs within one line, adding an opening Bracket style at the
' opening bracket and a closing one at the closing bracket.
Option Strict On
Option Explicit On
Option Infer Off
Imports belvinia.TextProcessingExperimental
Imports System.Text.RegularExpressions
Namespace belvinia.TextProcessingExperimental.Plugins
Public Class Brackets
    Inherits TextProcessingPluginBase

    ''' <summary>
    ''' Between the brackets, only letters, digits, whitespace and . ? , ; : - may appear, matched
    ''' lazily; "(a, b)" matches, while "(a!)" and nested pairs do not.
    ''' </summary>
    Private Shared ReadOnly rgBrackets As New Regex("(\()(?:[\w\s\.\?,;:\-]+?)(\))")
    Private Shared ReadOnly rgSBrackets As New Regex("(\[)(?:[\w\s\.\?,;:\-]+?)(\])")

    Public Overrides ReadOnly Property ProcessingFlags As ProcessingFlags
        Get
            Return ProcessingFlags.SingleLine
        End Get
    End Property

    Public Overrides Sub Process(ByVal Processing As Draft)

        For Each m As Match In rgBrackets.Matches(Processing.Text)
            ' The on token sits at the opening bracket's index and the off token at the closing
            ' bracket's index.
            Processing.Add(New Token.Style With {.Style = kbTTS.SpeechStyleType.Brackets, .Active = True, .Index = m.Groups(1).Index})
            Processing.Add(New Token.Style With {.Style = kbTTS.SpeechStyleType.Brackets, .Active = False, .Index = m.Groups(2).Index})
        Next

        For Each m As Match In rgSBrackets.Matches(Processing.Text)
            Processing.Add(New Token.Style With {.Style = kbTTS.SpeechStyleType.SBrackets, .Active = True, .Index = m.Groups(1).Index})
            Processing.Add(New Token.Style With {.Style = kbTTS.SpeechStyleType.SBrackets, .Active = False, .Index = m.Groups(2).Index})
        Next

    End Sub
End Class
End Namespace
