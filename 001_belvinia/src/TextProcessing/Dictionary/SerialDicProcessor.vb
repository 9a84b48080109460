' Applies each loaded dictionary rule as a regex replacement in turn, in load order, each rule
' working on the previous rule's output. Rules come from a RuleParser with optimization and
' multi-word narrowing off, so each plain rule gets a full escaped regex. They go into a
' RuleCollection that drops duplicate and failed patterns. RegexCache takes effect only if set
' before Load.
Namespace belvinia.TextProcessing.Dictionary
Class SerialDicProcessor        'Обычная обработка
    Implements Plugins.iStringProcessor

    Dim Parser As New RuleParser With {.Optimize = False, .RegCache = False, .AllowCollocation = False}
    Friend RegexRules As New RuleCollection

    Property RegexCache As Boolean
        Get
            Return Parser.RegCache
        End Get
        Set(value As Boolean)
            Parser.RegCache = value
        End Set
    End Property

    Sub Load(ByVal DicFiles() As String)
        ' Load replaces any earlier rules rather than adding to them.
        Clear()
        Parser.Load(DicFiles, Sub(x As Rule) RegexRules.Add(x))
    End Sub

    Sub Clear()
        RegexRules.Clear()
    End Sub

    Function Process(ByVal text As String) As String Implements Plugins.iStringProcessor.Process
        For Each rx As Rule In RegexRules
            text = rx.Replace(text, rx.Result)
        Next
        Return text
    End Function

    Function Process(ByVal text As String, ByVal p As belvinia.Progress.CountdownProgressStatus) As String
        For Each rx As Rule In RegexRules
            text = rx.Replace(text, rx.Result)
            ' Progress advances by one per rule, whether or not the rule changed anything.
            p.Value += 1
        Next
        Return text
    End Function

    Function Process(ByVal text As String, ByVal UsedRules As List(Of Rule)) As String
        Dim OldText As String
        Dim ret As String = text
        For Each rx As Rule In RegexRules
            OldText = ret
            ret = rx.Replace(ret, rx.Result)
            ' A rule is recorded only when it changed the text, compared with the text just before
            ' it ran.
            If ret <> OldText Then UsedRules.Add(rx)
        Next
        Return ret
    End Function


    Property Enabled As Boolean = True Implements Plugins.iStringProcessor.Enabled, Plugins.iPlugin.Enabled
    Sub Initialize() Implements Plugins.iStringProcessor.Initialize
    End Sub
End Class
End Namespace
