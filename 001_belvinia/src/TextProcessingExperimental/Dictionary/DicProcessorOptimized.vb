' Runs only the exact-word dictionary pass: each word in the draft text is looked up in a
' case-sensitive table, then in an ignore-case table, and every hit is added to the draft at once
' as a replacement token. Nothing in this class fills the tables, so they must be populated before
' Process; when both are empty the pass is skipped.
Imports System.Text.RegularExpressions
Imports System.Collections.Concurrent

Namespace belvinia.TextProcessingExperimental.Dictionary
    Public Class DicProcessorOptimized
        Inherits Plugins.TextProcessingPluginBase

        Friend OptimizedIgnoreCase As New OptimizedRuleCollection(True)
        Friend OptimizedCaseSensitive As New OptimizedRuleCollection(False)

        ''' <summary>
        ''' Overridable so a subclass can change what counts as a word.
        ''' </summary>
        Protected Overridable Property rxWord As New Regex("\b\w+?\b")

        Public Overrides Sub Process(Processing As Draft)
            If OptimizedCaseSensitive.Count > 0 Or OptimizedIgnoreCase.Count > 0 Then
                kbLog.Add("dic optimized...")
                For Each m As Match In rxWord.Matches(Processing.Text)
                    Dim rule As Rule = Nothing
                    If OptimizedCaseSensitive.TryGetValue(m.Value, rule) OrElse OptimizedIgnoreCase.TryGetValue(m.Value, rule) Then
                        Processing.Add(New Token.DicReplace With {.OriginalString = m.Value, .ReplacementString = rule.Result, .Rule = rule, .Index = m.Index})
                    End If
                Next
                kbLog.Update("ok")
            End If
        End Sub

        Public Overrides ReadOnly Property ProcessingFlags As Plugins.ProcessingFlags
            Get
                Return Plugins.ProcessingFlags.Multiline
            End Get
        End Property


    End Class
End Namespace
