' Turns one string into a sorted Prompt in steps: optional pre-processing of the raw text,
' paragraph splitting, the inherited ProcessPrompt, a rebuild, and optional parallel
' post-processing of text and dictionary-replacement tokens. HasWord reports whether a word is
' covered by any rule. It keeps a per-word cache of regex results, which UpdateDictionaries and
' AddRule clear when regex rules may have changed.
Imports belvinia.TextProcessing.Plugins
Namespace belvinia.TextProcessing
Class StringProcessor
    Inherits PromptProcessor


    Public Function ProcessString(t As String) As Prompt
        If Me.Plugins.PreProcess.Enabled Then t = Me.Plugins.PreProcess.Process(t)

        Dim d As New Draft With {.Text = t}

        Dim p As New Plugins.Paragraphs
        p.Process(d)

        ProcessPrompt(d)

        Dim pj As Prompt = d.RebuildPrompt(False)
        ' Left at its default, so the parallel post-processing below cannot be cancelled.
        Dim ct As Threading.CancellationToken
        If Me.Plugins.PostProcess.Enabled Then

            ' Each selected token is changed only by its own iteration, and Sort runs only after
            ' the whole loop has finished.
            d.ThreadPool.ForEachParallel(pj.Where(Function(y) (y.Type = Token.TokenType.dicreplace) Or (y.Type = Token.TokenType.text)),
                                         Sub(x)
                                             If x.Type = Token.TokenType.text Then x.Cast.Text.re = Me.Plugins.PostProcess.Process(x.Cast.Text.re)
                                             If x.Type = Token.TokenType.dicreplace Then x.Cast.DicReplace.ReplacementString = Me.Plugins.PostProcess.Process(x.Cast.DicReplace.ReplacementString)
                                         End Sub, ct)
        End If
        pj.Sort()
        Return pj
    End Function

    'cache words. 
    Private cachedwords As New Dictionary(Of String, Boolean)

    ''' <summary>
    ''' Only these five formatting plugins follow the flag; pre-processing, post-processing and
    ''' dictionary plugins keep the state the base class gives them.
    ''' </summary>
    Public Sub New(EnableFormatting As Boolean)
        With Plugins

            .Brackets.Enabled = EnableFormatting
            .DialogAnalyse.Enabled = EnableFormatting
            .Punctuation.Enabled = EnableFormatting
            .QuotationMarks.Enabled = EnableFormatting
            .TextFormatting.Enabled = EnableFormatting

        End With
    End Sub

    Public Overrides Sub UpdateDictionaries(Optional Forced As Boolean = False)
        MyBase.UpdateDictionaries(Forced)

        If Me.cachedwords IsNot Nothing Then Me.cachedwords.Clear()
    End Sub
    ''' <summary>
    ''' Optimized keys are checked first and are not cached. Regex results are cached per word,
    ''' negatives included, until the next UpdateDictionaries or added regex rule.
    ''' </summary>
    Public Function HasWord(w As String) As Boolean
        ' The optimized tables are checked before the cache, so adding an optimized rule in
        ' AddRule needs no cache clear.
        If Me.Plugins.DicProcessor.OptimizedCaseSensitive.ContainsKey(w) Then Return True
        If Me.Plugins.DicProcessor.OptimizedIgnoreCase.ContainsKey(w) Then Return True

        'if this word was processed before
        'its either a dictionary rule
        'or not a rule
        Dim val As Boolean
        If Me.cachedwords.TryGetValue(w, val) Then Return val
        ' Regex sets are tried in order: pre-process, then dictionary, then post-process. The
        ' first match is cached as True and the later sets are skipped.
        val = Me.Plugins.PreProcess.RegexRules.IsMatch(w)

        If val Then
            Me.cachedwords.Add(w, True)
            Return True
        End If

        val = Me.Plugins.DicProcessor.RegexRules.IsMatch(w)
        If val Then
            Me.cachedwords.Add(w, True)
            Return True
        End If
        val = Me.Plugins.PostProcess.RegexRules.IsMatch(w)
        If val Then
            Me.cachedwords.Add(w, True)
            Return True
        End If
        Me.cachedwords.Add(w, False)
        Return False
    End Function

    Public Sub AddRule(r As String)
        With Plugins.DicProcessor
            ' A rule that fails to parse is ignored without error.
            If .Parser.parse(r) Then

                Dim rule = .Parser.Rule
                ' One more than the total rule count; for example, 3 regex rules and 2 optimized
                ' rules give 6.
                rule.Preference = .RegexRules.Count + .OptimizedCaseSensitive.Count + .OptimizedIgnoreCase.Count + 1

                If Not rule.Optimized Then
                    .RegexRules.Add(rule)
                    Me.cachedwords.Clear()
                ElseIf rule.IgnoreCase Then
                    ' Dictionary.Add throws ArgumentException if a rule with the same pattern is
                    ' already present.
                    .OptimizedIgnoreCase.Add(.Parser.Rule.Pattern, rule)
                Else
                    .OptimizedCaseSensitive.Add(.Parser.Rule.Pattern, rule)
                End If
            End If
        End With
    End Sub
End Class
End Namespace
