' Replaces <img>N</img> markers with image tokens and clears the whole marker, tags included, from
' the text.
Imports System.Text.RegularExpressions

Namespace belvinia.TextProcessing.Plugins

    Friend Class Images
        Inherits DraftProcessorBase

        Private Shared ReadOnly rgImg As New Regex("<img>(\d+)</img>")

        Public Sub New()
            ProcessingFlags = Plugins.ProcessingFlags.SingleLine
        End Sub

        Public Overrides Sub Process(Processing As Draft)
            For Each m As Match In rgImg.Matches(Processing.Text)
                ' The image token gets no Index, and CInt throws if the digit run is too large for
                ' an Integer.
                Processing.Add(New Token.Image With {.ImageID = CInt(m.Groups(1).Value)})
                Processing.Add(New Token.Clear With {.Count = m.Length, .Index = m.Index})
            Next
        End Sub

    End Class

End Namespace
