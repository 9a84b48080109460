' Detects lines that open with a dash as dialogue and splits them into alternating speech and
' narration styles. Process wraps the whole line in a Dialog style and splits it after each
' punctuation, dash and space break. The shared DialogStyleSelector then supplies the style for
' each piece in turn. The selector lives on the processor instance, so its direct-speech style
' flips between Direct and DirectAlt from one dialogue line to the next.
Imports System.Text.RegularExpressions
Imports belvinia.kbTextToSpeech

Namespace belvinia.TextProcessing.Plugins

    Friend Class DialogAnalyse
        Inherits DraftProcessorBase

        ''' <summary>
        ''' The split point has zero width, so the dash stays with the piece before it and the piece
        ''' lengths add up to the full text length.
        ''' </summary>
        Private Shared ReadOnly rgDialogBreak As New Regex("(?<=[\.,!\?:…]\ {1,2}[-–—]\ {1,2})(?!\ )")
        ''' <summary>
        ''' Allows up to six leading spaces, a dash, one or two spaces and up to four short tags,
        ''' then needs a Latin or Cyrillic capital letter.
        ''' </summary>
        Private Shared ReadOnly rgDialogBegin As New Regex("^\ {0,6}[-–—]\ {1,2}(?:\ ?</?\w{1,16}>\ ?){0,4}[A-ZА-ЯЁ]")
        Private ds As New DialogStyleSelector

        Public Sub New()
            ProcessingFlags = Plugins.ProcessingFlags.SingleLine
        End Sub

        Public Overrides Sub Process(Processing As Draft)
            If rgDialogBegin.IsMatch(Processing.Text) Then
                Processing.AddStyle(0, SpeechStyleID.Dialog, True)
                Dim chunks() As String = rgDialogBreak.Split(Processing.Text)
                Dim pos As Integer = 0
                ' "— Hi, — he said. — Go." splits into "— Hi, — ", "he said. — " and "Go.", which
                ' are styled Direct, Author and Direct.
                For Each chunk As String In chunks
                    Processing.AddStyle(pos, ds.Current, True)
                    pos += chunk.Length
                    Processing.AddStyle(pos, ds.Current, False)
                    ds.MoveNext()
                Next
                ' Reset flips the direct style and restarts on it, so the next dialogue line uses
                ' the other direct style.
                ds.Reset()
                Processing.AddStyle(Processing.Text.Length, SpeechStyleID.Dialog, False)
            End If
        End Sub

        Private Class DialogStyleSelector
            Private _direct As SpeechStyleID = SpeechStyleID.Direct
            Private _current As SpeechStyleID = SpeechStyleID.Direct

            Public ReadOnly Property Current As SpeechStyleID
                Get
                    Return _current
                End Get
            End Property

            ''' <summary>
            ''' Alternates between Author and the current direct style, and returns True in every
            ''' case.
            ''' </summary>
            Public Function MoveNext() As Boolean
                If _current = SpeechStyleID.Author Then
                    _current = _direct
                Else
                    _current = SpeechStyleID.Author
                End If
                Return True
            End Function

            Public Sub Reset()
                If _direct = SpeechStyleID.Direct Then
                    _direct = SpeechStyleID.DirectAlt
                Else
                    _direct = SpeechStyleID.Direct
                End If
                _current = _direct
            End Sub
        End Class

    End Class

End Namespace
