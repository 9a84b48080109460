' Turns each <img>n</img> tag into an Image token carrying n, plus a Clear token that spans the
' whole tag.
Option Strict On
Option Explicit On
Option Infer Off
Imports belvinia.TextProcessingExperimental
Imports System.Text.RegularExpressions
Namespace belvinia.TextProcessingExperimental.Plugins
Public Class Images
    Inherits TextProcessingPluginBase

    Private Shared ReadOnly rgImg As New Regex("<img>(\d+)</img>")

    Public Overrides ReadOnly Property ProcessingFlags As ProcessingFlags
        Get
            Return ProcessingFlags.SingleLine
        End Get
    End Property

    Public Overrides Sub Process(ByVal Processing As Draft)
        For Each m As Match In rgImg.Matches(Processing.Text)
            ' Digits beyond the Int32 range make CInt throw OverflowException.
            Processing.Add(New Token.Image With {.ImageID = CInt(m.Groups(1).Value)})
            Processing.Add(New Token.Clear With {.Count = m.Length, .Index = m.Index})
        Next
    End Sub
End Class
End Namespace
