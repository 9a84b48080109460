' Runs single strings through the prompt pipeline with most formatting plugins switched off. The
' string first goes through the pre-process dictionary, then is tokenized and rebuilt into a
' Prompt. Its text and dictionary-replacement tokens then pass through the post-process dictionary
' in parallel. HasWord reports whether a word matches any loaded rule and caches regex outcomes
' until the dictionaries reload or a rule is added.
Namespace belvinia.TextProcessingExperimental.Dictionary
Class StringProcessor : Inherits PromptProcessor
    ''' <summary>
    ''' Caches regex outcomes only; exact-key hits in the optimized tables skip it.
    ''' </summary>
    Private cachedwords As New Dictionary(Of String, Boolean)
    Public Function ProcessString(t As String) As Prompt
        If Plugins.PreProcess.Enabled Then t = Plugins.PreProcess.Process(t)
        Dim Draft As New Draft
        Draft.Text = t
        ProcessPrompt(Draft)
        Dim Prompt As Prompt = Draft.RebuildPrompt
        If Plugins.PostProcess.Enabled Then
            ' Tokens are changed in place in the returned Prompt: text tokens get new Text,
            ' dicreplace tokens a new ReplacementString.
            Draft.ThreadPool.ForEachParallel(
                  Prompt.Where(Function(y) y.Type = Token.TokenType.dicreplace Or y.Type = Token.TokenType.text),
                  Sub(x)
                      If x.Type = Token.TokenType.text Then
                          x.Cast.Text.Text = Plugins.PostProcess.Process(x.Cast.Text.Text)
                      End If
                      If x.Type = Token.TokenType.dicreplace Then
                          x.Cast.DicReplace.ReplacementString = Plugins.PostProcess.Process(x.Cast.DicReplace.ReplacementString)
                      End If
                  End Sub,
                  Nothing)
        End If
        Return Prompt
    End Function
    Sub New()
        ' Images and DicProcessor keep their own Enabled values; the base constructor has already
        ' loaded dictionaries before these lines run.
        With Plugins
            .Brackets.Enabled = False
            .DialogAnalyse.Enabled = False
            .Punctuation.Enabled = False
            .QuotationMarks.Enabled = False
            .TextFormatting.Enabled = False
        End With
    End Sub
    Overrides Sub UpdateDictionaries(Optional Forced As Boolean = False)
        MyBase.UpdateDictionaries(Forced)
        ' The base constructor calls this override before this class's field initializers run, so
        ' cachedwords is still Nothing on that first call.
        If cachedwords IsNot Nothing Then cachedwords.Clear()
    End Sub
    Function HasWord(w As String) As Boolean
        If Plugins.DicProcessor.OptimizedCaseSensitive.ContainsKey(w) OrElse Plugins.DicProcessor.OptimizedIgnoreCase.ContainsKey(w) Then Return True
        Dim cw As Boolean
        If cachedwords.TryGetValue(w, cw) Then Return cw
        ' Rule sets are tried pre, main, post; the first match caches True, and no match caches
        ' False.
        cw = Plugins.PreProcess.RegexRules.IsMatch(w)
        If cw Then
            cachedwords.Add(w, True)
            Return True
        End If
        cw = Plugins.DicProcessor.RegexRules.IsMatch(w)
        If cw Then
            cachedwords.Add(w, True)
            Return True
        End If
        cw = Plugins.PostProcess.RegexRules.IsMatch(w)
        If cw Then
            cachedwords.Add(w, True)
            Return True
        End If
        cachedwords.Add(w, False)
        Return False
    End Function
    Sub AddRule(r As String)
        With Plugins.DicProcessor
            If .Parser.parse(r) Then
                Dim parsedRule As Rule = .Parser.Rule
                ' Order is one past the total rule count, e.g. 3 regex, 2 case-sensitive and 0
                ' ignore-case rules give 6, so the new rule comes after all others.
                parsedRule.order = .RegexRules.Count + .OptimizedCaseSensitive.Count + .OptimizedIgnoreCase.Count + 1
                If Not parsedRule.Optimized Then
                    .RegexRules.Add(parsedRule)
                ElseIf parsedRule.IgnoreCase Then
                    ' Dictionary.Add throws ArgumentException if a rule with the same pattern is
                    ' already in that table.
                    .OptimizedIgnoreCase.Add(.Parser.Rule.Pattern, parsedRule)
                Else
                    .OptimizedCaseSensitive.Add(.Parser.Rule.Pattern, parsedRule)
                End If
                ' A new rule can change earlier answers, so all cached results are dropped.
                cachedwords.Clear()
            End If
        End With
    End Sub
End Class
End Namespace
