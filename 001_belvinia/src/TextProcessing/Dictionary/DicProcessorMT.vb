' Applies loaded dictionary rules to a draft by collecting replacement tokens, not by editing the
' text. Load sends rule files through the parser and sorts each rule into the regex list or one of
' two exact-word lookup tables, one keyed case-sensitively and one ignoring case. Process first
' scans the text word by word against those tables, then runs every regex rule in parallel on the
' draft's thread pool. All tokens go into one concurrent bag that is handed to the draft only if
' the run was not cancelled. Results of numeric rules are further rewritten, turning #(...)
' markers into text through NumberToString.
Imports System.Text.RegularExpressions
Imports System.Collections.Concurrent

Namespace belvinia.TextProcessing.Dictionary
    Public Class DicProcessorMT
        Inherits Plugins.DraftProcessorBase


        Friend RegexRules As New RuleCollection
        Friend OptimizedIgnoreCase As New OptimizedRuleCollection(True)
        Friend OptimizedCaseSensitive As New OptimizedRuleCollection(False)
        ''' <summary>
        ''' Regex caching starts off; RegexCache switches Process between each rule's own regex
        ''' object and the static Regex.Matches call.
        ''' </summary>
        Friend Parser As New RuleParser With {.RegCache = False}

        ''' <summary>
        ''' The lazy quantifier is bounded by the closing word boundary, so each match is still a
        ''' whole run of word characters.
        ''' </summary>
        Private Shared rxWord As New Regex("\b\w+?\b")
        Private Shared numPattern As New Regex("#\((\$\&|\$\d+|\$\{[A-z][A-z\d]*\}), *([0-6ИРДВТПирдвтп]), *([0-4])\)")
        ''' <summary>
        ''' Matches a #(number, case code, n) marker whose number may be negative, contain spaces
        ''' and carry one decimal part after a comma or dot; the case code is one character from the
        ''' listed set and the last value is 0 to 4.
        ''' </summary>
        Private Shared numResult As New Regex("#\((\-?[\d ]+(?:[\,\.]\d+)?), *([0-6ИРДВТПирдвтп]), *([0-4])\)")
        ''' <summary>
        ''' Same marker shape, with an uppercase Roman numeral in place of the number.
        ''' </summary>
        Private Shared numRResult As New Regex("#\(([IVXCM]+), *([0-6ИРДВТПирдвтп]), *([0-4])\)")

        ''' <summary>
        ''' parse rules for speedup
        ''' </summary>
        Public Property Optimize As Boolean
            Get
                Return Parser.Optimize
            End Get
            Set(value As Boolean)
                Parser.Optimize = value
            End Set
        End Property

        Public Property RegexCache As Boolean
            Get
                Return Parser.RegCache
            End Get
            Set(value As Boolean)
                Parser.RegCache = value
            End Set
        End Property

        ''' <summary>
        ''' enables #() calculation
        ''' </summary>
        Public Property AllowNumeric As Boolean = True
        Protected Overridable Sub OnDicChanged()
        End Sub

        ''' <summary>
        ''' Everything is cleared first, so loading replaces the current rules instead of adding to
        ''' them, and OnDicChanged runs once for the clear and once after loading.
        ''' </summary>
        Public Sub Load(DicFiles() As String)
            Clear()

            Dim c As Integer = 0
            Parser.Load(DicFiles, Sub(rule As Rule)
                                      ' Preference records load order across all files, so the
                                      ' first rule parsed gets 0.
                                      rule.Preference = c
                                      c += 1
                                      If Not rule.Optimized Then
                                          RegexRules.Add(rule)
                                      Else
                                          If rule.IgnoreCase Then
                                              OptimizedIgnoreCase.Add(Parser.Rule.Pattern, rule)
                                          Else
                                              OptimizedCaseSensitive.Add(Parser.Rule.Pattern, rule)
                                          End If
                                      End If
                                  End Sub)

            OnDicChanged()
        End Sub

        Sub Clear()
            RegexRules.Clear()
            OptimizedCaseSensitive.Clear()
            OptimizedIgnoreCase.Clear()
            OnDicChanged()
        End Sub
        ''' <summary>
        ''' Shadows hides the base member instead of overriding it, so this Multiline value is seen
        ''' only through a reference typed as DicProcessorMT.
        ''' </summary>
        Public Shadows ReadOnly Property ProcessingFlags As Plugins.ProcessingFlags
            Get
                Return Plugins.ProcessingFlags.Multiline
            End Get
        End Property
        Public Overrides Sub Process(Processing As Draft)
            ' Progress counts regex rules only; the exact-word pass does not advance it.
            Processing.Progress.TargetValue = RegexRules.Count

            'use ConcurrentBag for multiple threads to synchronize prompts generation
            Dim Repl As New ConcurrentBag(Of Token.DicReplace)
            'process optimized(exact match) dic rules
            If OptimizedCaseSensitive.Count > 0 Or OptimizedIgnoreCase.Count > 0 Then
                kbLog.Add("dic optimized...")
                For Each m As Match In rxWord.Matches(Processing.Text)
                    Dim rule As Rule = Nothing
                    ' The case-sensitive table is tried first, so when both tables hold the same
                    ' word the case-sensitive rule wins.
                    If OptimizedCaseSensitive.TryGetValue(m.Value, rule) OrElse OptimizedIgnoreCase.TryGetValue(m.Value, rule) Then
                        Repl.Add(New Token.DicReplace With {.OriginalString = m.Value, .ReplacementString = rule.Result, .Rule = rule, .Index = m.Index})
                    End If
                Next
                kbLog.Update(Repl.Count)
            End If

            kbLog.Add(Processing.ThreadPool.MaxThreadCount)
            kbLog.Add("dic regex " & RegexRules.Count & " rules...")

            'process the rest of the rules with regex(multithreaded)
            Processing.ThreadPool.ForEachParallel(Of Rule)(RegexRules, Sub(r As Rule)
                                                                           Dim mt As MatchCollection
                                                                           ' Cancellation is checked once per rule before
                                                                           ' matching, so a rule that has started matching runs
                                                                           ' to completion.
                                                                           If Processing.CancellationToken.IsCancellationRequested Then
                                                                               Exit Sub
                                                                           End If
                                                                           If RegexCache Then
                                                                               mt = r.PatternRegEx.Matches(Processing.Text)
                                                                           Else
                                                                               mt = Regex.Matches(Processing.Text, r.Pattern, r.RegExOptions)
                                                                           End If
                                                                           For Each m As Match In mt
                                                                               ' With AllowNumeric off, matches of numeric rules
                                                                               ' produce no token at all.
                                                                               If r.IsNumeric Then
                                                                                   If AllowNumeric Then
                                                                                       ' Group references are filled in first, then
                                                                                       ' RepRoman runs, then decimal markers and finally
                                                                                       ' Roman markers are turned into text.
                                                                                       Dim Result As String = m.Result(r.Result)
                                                                                       Result = RepRoman(Result)
                                                                                       Result = numResult.Replace(Result, AddressOf rNum)
                                                                                       Result = numRResult.Replace(Result, AddressOf rNum)
                                                                                       Repl.Add(New Token.DicReplace With {.OriginalString = m.Value, .ReplacementString = Result, .Rule = r, .Index = m.Index})
                                                                                   End If
                                                                               Else
                                                                                   ' The offsets trim the recorded match: a match
                                                                                   ' "xfoo" at index 10 with IndexOffset 1 and
                                                                                   ' LengthOffset 1 records "foo" at index 11.
                                                                                   Repl.Add(New Token.DicReplace With {.OriginalString = m.Value.Substring(r.IndexOffset, m.Length - r.LengthOffset), .ReplacementString = m.Result(r.Result), .Rule = r, .Index = m.Index + r.IndexOffset})
                                                                               End If
                                                                           Next m
                                                                           ' The increment is a read-modify-write shared by all
                                                                           ' worker threads, so it is done under a lock on the
                                                                           ' progress object.
                                                                           SyncLock Processing.Progress
                                                                               Processing.Progress.Value += 1
                                                                           End SyncLock
                                                                       End Sub, Processing.CancellationToken)


            kbLog.Update(Repl.Count)

            ' On cancellation every token gathered so far is discarded, leaving the draft without
            ' any dictionary tokens from this run.
            If Processing.CancellationToken.IsCancellationRequested Then
                kbLog.Add("CANCELLED!")
                Exit Sub
            End If


            kbLog.Add("dic rebuild prompt")
            Processing.AddRange(Repl)
            kbLog.Update("ok")


        End Sub

        ''' <summary>
        ''' Hands the number, case code and final value captured by either marker pattern to
        ''' NumberToString as strings.
        ''' </summary>
        Private Shared Function rNum(n As Match) As String
            Return NumberToString(n.Groups(1).Value, n.Groups(2).Value, n.Groups(3).Value)
        End Function


    End Class
End Namespace
