' Checks words against the inherited dictionary rules and records, for each word, whether a rule
' touched it and what it becomes. The batch Analyse writes the words one per line into a single
' Draft, runs Process and FilterOverlaps, then maps each dicreplace token back onto the words
' whose span it overlaps. The single-word Analyse does the same for one word and rebuilds its
' result from the draft. HasWord memoizes rule matches in cachedwords, which OnDicChanged clears
' whenever AddRule changes the rules.
Imports System.Threading
Imports belvinia.TextProcessingExperimental
Imports belvinia.TextProcessingExperimental.WordAnalyse

Namespace belvinia.TextProcessingExperimental.Dictionary

    Friend Class WordAnalyser : Inherits DicProcessorMT

        Private _progress As ParallelizedProgressStatus

        Public Event Progress(sender As Object, e As ProgressEventArgs)
        Public Event CompletePartial As EventHandler
        Public Event Complete As EventHandler

        Public Sub New(ByVal sync As System.ComponentModel.ISynchronizeInvoke)
            RegexCache = False
            ' UpdateProgress is the timer callback, with the sync object and a 1000 interval
            ' passed to SynchronizedTimer.
            upd = New SynchronizedTimer(sync, 1000, AddressOf UpdateProgress)
        End Sub
        Dim cachedwords As New Dictionary(Of String, Boolean)

        Private upd As SynchronizedTimer

        Public Sub AnalyseMT(ByVal words As List(Of word))
            ' Starts the task at once with progress monitoring on pool "wordanalyse" at lowest
            ' priority, reserving one core.
            AnalyseMT(words, True, "wordanalyse", ThreadPriority.Lowest, 1).Start()
        End Sub

        ''' <summary>
        ''' Partitions hold 100 words, then 1000, then grow by 1000 each time up to a cap of 15000.
        ''' Each full partition gets its own Draft, and its Coeff is its share of all words. The
        ''' thread count is TextThreads if positive, otherwise the CPU thread count, minus
        ''' reservecores and at least 1 (8 threads with one reserved gives 7). The trailing partial
        ''' partition gets no Coeff. Keys are the list objects themselves.
        ''' </summary>
        Private Function PartitionWords(ByVal words As List(Of word), ByVal threadpool As String, _
                                        ByVal priority As ThreadPriority, reservecores As Integer) _
                         As Dictionary(Of List(Of word), Draft)
            Dim partitionsize As Integer = 100
            Dim partition As Integer = 0
            Dim ret As New Dictionary(Of List(Of word), Draft)
            Dim currlist As New List(Of word)

            For Each w In words
                currlist.Add(w)

                partition += 1
                If partition >= partitionsize Then
                    partition = 0
                    Dim proc As New Draft
                    proc.ThreadPool = kbTextThreadPool.GetPool(threadpool)
                    proc.ThreadPool.ThreadPriorityClass = priority
                    proc.ThreadPool.MaxThreadCount = Math.Max(1, IIf(SettingsContainer.Settings.Performance.TextThreads > 0, SettingsContainer.Settings.Performance.TextThreads, CPUinfo.CPUThreadCount()) - reservecores)
                    ret.Add(currlist, proc)
                    ret(currlist).Progress.Coeff = currlist.Count / words.Count
                    currlist = New List(Of word)
                    If partitionsize < 1000 Then
                        partitionsize = 1000
                    ElseIf partitionsize < 15000 Then
                        partitionsize += 1000
                    End If
                End If

            Next

            If currlist.Count > 0 Then
                Dim proc As New Draft
                proc.ThreadPool = kbTextThreadPool.GetPool(threadpool)
                proc.ThreadPool.ThreadPriorityClass = priority
                proc.ThreadPool.MaxThreadCount = Math.Max(1, IIf(SettingsContainer.Settings.Performance.TextThreads > 0, SettingsContainer.Settings.Performance.TextThreads, CPUinfo.CPUThreadCount()) - reservecores)
                ret.Add(currlist, proc)
            End If

            Return ret
        End Function
        ''' <summary>
        ''' The Task is returned unstarted, so the caller must call Start. Complete is raised only
        ''' when monitorprogress is True.
        ''' </summary>
        Public Function AnalyseMT(ByVal words As List(Of word), ByVal monitorprogress As Boolean, ByVal threadpool As String, _
                                  ByVal priority As ThreadPriority, ByVal reservecores As Integer) As Task


            Dim tsk As New Task(
                Sub()
                    If monitorprogress Then
                        Dim progress As New ParallelizedProgressStatus
                        upd.Start()

                        upd.Stop()
                        RaiseEvent Complete(Me, New EventArgs)
                    End If

                End Sub)

            Return tsk
        End Function

        ''' <summary>
        ''' Word tokens record where each word starts in the combined text. For "ab" and "cde" with
        ''' a two-character newline, the text is "ab", newline, "cde", newline, and the starts are 0
        ''' and 4. These tokens are kept aside only for locating words; the draft itself gets the
        ''' NewLine tokens. Adding the same word key twice makes tokenPositions.Add throw.
        ''' </summary>
        Public Sub Analyse(ByVal words As List(Of word), ByVal p As Draft)
            Dim tokenText As New System.Text.StringBuilder
            Dim tokenPositions As New Dictionary(Of word, Token.Text)
            Dim t As Token.Text
            For Each w In words
                t = New Token.Text With {.Text = w.Word, _
                                                             .Index = tokenText.Length}

                tokenText.Append(w.Word)

                p.Add(New Token.NewLine With {.Index = tokenText.Length})
                tokenText.AppendLine()
                tokenPositions.Add(w, t)
            Next
            p.Text = tokenText.ToString
            Process(p)
            ' Overlap filtering runs before the mapping below, so only the dicreplace tokens that
            ' FilterOverlaps keeps are spliced into words.
            FilterOverlaps.Filter(p)

            Dim dicreplace = New List(Of Token)
            dicreplace.AddRange(p.Where(Function(x)
                                            If x Is Nothing Then Return False

                                            If x.Type = Token.TokenType.dicreplace Then
                                                Return True
                                            Else
                                                Return False
                                            End If
                                        End Function))

            For Each wrd In tokenPositions.Keys
                Dim wordtext = tokenPositions(wrd)

                ' Splices each valid overlapping replacement into the word: for word "cats" at 10,
                ' a token at 10 with length 3 and "dog" gives "" + "dog" + "s" = "dogs". When
                ' several tokens overlap one word, the last one processed sets DicResult.
                For Each dicr As Token.DicReplace In dicreplace

                    If dicr.IsInvalid OrElse Not wordtext.Overlaps(dicr) Then
                        Continue For
                    End If

                    Dim newtext As New System.Text.StringBuilder

                    If dicr.Index > wordtext.Index Then newtext.Append(wordtext.Text.Substring(0, dicr.Index - wordtext.Index))
                    newtext.Append(dicr.ReplacementString)
                    If dicr.Index + dicr.Length < wordtext.Index + wordtext.Length Then newtext.Append(wordtext.Text.Substring(dicr.Index - wordtext.Index + dicr.Length))

                    wrd.DicResult = newtext.ToString
                    wrd.DicState = TriState.True
                Next

                ' No replacement was applied, so the word maps to itself and DicState is False.
                If wrd.DicResult Is Nothing Then
                    wrd.DicResult = wrd.Word
                    wrd.DicState = TriState.False
                End If

            Next

        End Sub

        Public Sub Analyse(ByVal w As word)
            Dim p As New Draft
            p.ThreadPool = kbTextThreadPool.GetPool("wordanalyse_instant")
            p.ThreadPool.ThreadPriorityClass = ThreadPriority.Normal
            ' Interactive single-word lookups use a separate pool at normal priority, with
            ' TextThreads minus 2 and at least one thread.
            p.ThreadPool.MaxThreadCount = Math.Max(1, SettingsContainer.Settings.Performance.TextThreads - 2)
            Dim wt As New Token.Text With {
                .Text = w.Word
            }
            p.Text = w.Word

            Process(p)

            w.DicState = TriState.False

            ' One valid overlapping dicreplace token is enough to mark the word as found.
            For Each dicr As Token.DicReplace In p.Where(Function(x) x.Type = Token.TokenType.dicreplace)
                If dicr.IsInvalid OrElse Not wt.Overlaps(dicr) Then
                    Continue For
                End If

                w.DicState = TriState.True
                Exit For

            Next
            If w.DicState = TriState.True Then
                ' The result comes from the whole rebuilt draft text, not from splicing into the
                ' word.
                w.DicResult = p.RebuildPrompt.ToString(True)
            Else
                w.DicResult = w.Word
            End If
        End Sub

        Protected Overrides Sub OnDicChanged()
            MyBase.OnDicChanged()
            ' Memoized HasWord answers depend on the rule set, so they are dropped on every
            ' change.
            cachedwords.Clear()
        End Sub

        Function HasWord(ByVal w As String) As Boolean
            Dim _ret As Boolean
            ' Each distinct string is matched against RegexRules once, and later calls return the
            ' stored answer.
            If cachedwords.TryGetValue(w, _ret) Then Return _ret
            _ret = RegexRules.IsMatch(w)
            cachedwords.Add(w, _ret)
            Return _ret
        End Function

        Sub AddRule(ByVal r As String)
            If Parser.parse(r) Then
                With Parser.Rule
                    ' order is one more than the number of rules already held, which puts the new
                    ' rule after all existing ones.
                    .order = (RegexRules.Count + OptimizedCaseSensitive.Count + OptimizedIgnoreCase.Count) + 1
                    If Not .Optimized Then
                        RegexRules.Add(Parser.Rule)
                    Else
                        If .IgnoreCase Then
                            OptimizedIgnoreCase.Add(Parser.Rule.Pattern, Parser.Rule)
                        Else
                            OptimizedCaseSensitive.Add(Parser.Rule.Pattern, Parser.Rule)
                        End If
                    End If

                    OnDicChanged()
                End With

            End If

        End Sub


        Private Sub UpdateProgress()
            ' Nothing is raised until _progress has been assigned.
            If _progress IsNot Nothing Then RaiseEvent Progress(Me, New ProgressEventArgs(_progress))
        End Sub
    End Class

End Namespace
