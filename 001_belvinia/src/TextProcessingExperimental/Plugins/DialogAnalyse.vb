' Detects dialogue lines and splits them into alternating direct-speech and author parts inside a
' Dialog style. A line counts as dialogue when it starts with up to six spaces, a dash, one or two
' spaces, up to four tags and an uppercase Latin or Cyrillic letter. The selector keeps its state
' across lines: within a line, parts alternate between the direct style and Author. After each
' line, the direct style toggles between Direct and DirectAlt.
Option Strict On
Option Explicit On
Option Infer Off
Imports belvinia.TextProcessingExperimental
Imports System.Text.RegularExpressions
Namespace belvinia.TextProcessingExperimental.Plugins
Public Class DialogAnalyse
    Inherits TextProcessingPluginBase

    ''' <summary>
    ''' One selector per plugin instance, so its alternation state carries over from one processed
    ''' line to the next.
    ''' </summary>
    Private ds As New DialogStyleSelector
    ''' <summary>
    ''' Splits after punctuation, one or two spaces, a dash and one or two spaces, keeping the dash
    ''' with the earlier part: "— Yes, — he said." gives "— Yes, — " and "he said."
    ''' </summary>
    Private Shared ReadOnly rgDialogBreak As New Regex("(?<=[\.,!\?:…]\ {1,2}[-–—]\ {1,2})(?!\ )")
    Private Shared ReadOnly rgDialogBegin As New Regex("^\ {0,6}[-–—]\ {1,2}(?:\ ?</?\w{1,16}>\ ?){0,4}[A-ZА-ЯЁ]")

    Public Overrides ReadOnly Property ProcessingFlags As ProcessingFlags
        Get
            Return ProcessingFlags.SingleLine
        End Get
    End Property

    Public Overrides Sub Process(ByVal Processing As Draft)

        If rgDialogBegin.IsMatch(Processing.Text) Then
            Processing.AddStyle(0, kbTTS.SpeechStyleType.Dialog, True)
            Dim parts() As String = rgDialogBreak.Split(Processing.Text)
            Dim dx As Integer = 0
            For Each s As String In parts
                ' dx accumulates part lengths, so each part's on/off pair covers exactly its range
                ' within the line.
                Processing.AddStyle(dx, ds.Current, True)
                dx += s.Length
                Processing.AddStyle(dx, ds.Current, False)
                ds.MoveNext()
            Next
            ' Toggles the direct style for the next dialogue line, so consecutive dialogue lines
            ' alternate between Direct and DirectAlt.
            ds.Reset()
            Processing.AddStyle(Processing.Text.Length, kbTTS.SpeechStyleType.Dialog, False)
        End If
    End Sub

    Private Class DialogStyleSelector
        Sub New()
            _direct = kbTTS.SpeechStyleType.Direct
            _current = kbTTS.SpeechStyleType.Direct
        End Sub

        Private _direct As kbTTS.SpeechStyleType
        Private _current As kbTTS.SpeechStyleType

        Public ReadOnly Property Current As kbTTS.SpeechStyleType
            Get
                Return _current
            End Get
        End Property
        Function MoveNext() As Boolean
            If _current = kbTTS.SpeechStyleType.Author Then
                _current = _direct
            Else
                _current = kbTTS.SpeechStyleType.Author
            End If
            Return True
        End Function
        Sub Reset()
            If _direct = kbTTS.SpeechStyleType.Direct Then
                _direct = kbTTS.SpeechStyleType.DirectAlt
            Else
                _direct = kbTTS.SpeechStyleType.Direct
            End If
            _current = _direct
        End Sub
    End Class
End Class
End Namespace
