' Runs dictionary rules over lists of words in the background and records, for each word, whether
' a rule matched and what the word becomes. AnalyseMT splits the list into growing chunks and
' gives each chunk its own Draft. It processes the chunks in parallel on a task that the caller
' must start. Each chunk is written into its draft as one word per line, run through the inherited
' Process, cleaned by InvalidateOverlaps, and the surviving dicreplace tokens are spliced back
' into the words. During a monitored run the shared _progress field holds the combined chunk
' progress that Update reports, and it is cleared when the run ends.
Imports belvinia.Progress
Imports System.ComponentModel
Imports System.Threading

Namespace belvinia.TextProcessing.Dictionary

Class WordAnalyser
    Inherits DicProcessorMT

    ''' <summary>
    ''' Combined progress of the running batch; the analysis task sets it and Update reads it, and
    ''' it is Nothing when no monitored run is active.
    ''' </summary>
    Private _progress As PartitionedProgressStatus

    Public Event Progress(sender As Object, e As ProgressEventArgs)
    Public Event CompletePartial As EventHandler
    Public Event Complete As EventHandler
    Private upd As SynchronizedTimer
    ''' <summary>
    ''' The current background run and its cancellation source; AnalyseMT replaces both, and Cancel
    ''' uses them to stop the run and wait for it.
    ''' </summary>
    Private analysetask As Task
    Private analysecancel As CancellationTokenSource


    Sub New(sync As ISynchronizeInvoke)
        RegexCache = False
        ' Update is handed to the timer as its callback, together with the synchronizing object
        ' supplied by the caller.
        upd = New SynchronizedTimer(sync, 1000, AddressOf Update)
    End Sub

    Private Sub Update()
        ' Copies the field first because the analysis task may set it to Nothing between the check
        ' and the use.
        Dim pr As PartitionedProgressStatus = _progress
        If pr IsNot Nothing Then
            RaiseEvent Progress(Me, New ProgressEventArgs(pr))
        End If
    End Sub


    Friend Sub Cancel()
        If analysetask IsNot Nothing AndAlso analysecancel IsNot Nothing Then
            analysecancel.Cancel()
            ' Blocks until the task ends; the task's loops check the token, so it stops once the
            ' chunk work in progress sees the request.
            analysetask.Wait()
        End If
    End Sub


    Sub AnalyseMT(words As List(Of WordAnalyse.word))
        ' An earlier run that has not finished is cancelled and awaited first, so two runs started
        ' here do not update words at the same time.
        If analysetask IsNot Nothing AndAlso analysetask.Status <> TaskStatus.RanToCompletion Then
            analysecancel.Cancel()
            analysetask.Wait()
        End If
        analysecancel = New CancellationTokenSource
        ' The overload returns an unstarted task, so Start is required; this run uses the
        ' "wordanalyse" pool at lowest priority and keeps one core free.
        analysetask = AnalyseMT(words, True, "wordanalyse", ThreadPriority.Lowest, 1, analysecancel.Token)
        analysetask.Start()
    End Sub


    Private Function PartitionWords(words As List(Of WordAnalyse.word), threadpoolid As String, priority As ThreadPriority, reservecores As Integer) As Dictionary(Of List(Of WordAnalyse.word), Draft)
        ' Chunk sizes grow: the first chunk holds 100 words, the next 1000, then each is 1000
        ' larger up to 15000, where they stay; 3500 words give chunks of 100, 1000, 2000 and a
        ' final 400.
        Dim analysestep As Integer = 100
        Dim cachedlines As Integer = 0

        Dim result As New Dictionary(Of List(Of WordAnalyse.word), Draft)
        Dim line As New List(Of WordAnalyse.word)


        For Each w As WordAnalyse.word In words
            line.Add(w)
            cachedlines += 1
            If cachedlines >= analysestep Then
                cachedlines = 0
                Dim drf As New Draft
                drf.ThreadPool = ThreadPool.GetPool(threadpoolid)
                drf.ThreadPool.ThreadPriorityClass = priority
                ' Thread limit is TextThreads, or the CPU thread count when that setting is zero
                ' or less, minus the reserved cores, and never below 1; 8 threads with 1 reserved
                ' gives 7.
                drf.ThreadPool.MaxThreadCount = Math.Max(1, IIf(SettingsContainer.Settings.Performance.TextThreads > 0, SettingsContainer.Settings.Performance.TextThreads, CPUinfo.CPUThreadCount) - reservecores)
                result.Add(line, drf)
                ' Coeff is the chunk's share of all words, e.g. 100/3500 for the first chunk, so
                ' each chunk's progress weight follows its size.
                result(line).Progress.Coeff = line.Count / words.Count
                line = New List(Of WordAnalyse.word)
                If analysestep < 1000 Then
                    analysestep = 1000
                ElseIf analysestep < 15000 Then
                    analysestep += 1000
                End If
            End If
        Next


        ' Leftover words that did not fill a full step form the last chunk; an empty input
        ' produces no chunks.
        If line.Count > 0 Then
            Dim drf As New Draft
            drf.ThreadPool = ThreadPool.GetPool(threadpoolid)
            drf.ThreadPool.ThreadPriorityClass = priority
            drf.ThreadPool.MaxThreadCount = Math.Max(1, IIf(SettingsContainer.Settings.Performance.TextThreads > 0, SettingsContainer.Settings.Performance.TextThreads, CPUinfo.CPUThreadCount) - reservecores)
            result.Add(line, drf)
            result(line).Progress.Coeff = line.Count / words.Count
        End If


        Return result
    End Function


    ''' <summary>
    ''' Builds, without starting, a task that partitions the words and analyses the chunks in
    ''' parallel. With monitorprogress set, it publishes progress and raises CompletePartial after
    ''' each chunk and Complete at the end, on worker threads.
    ''' </summary>
    Function AnalyseMT(words As List(Of WordAnalyse.word), monitorprogress As Boolean, threadpool As String, priority As ThreadPriority, reservecores As Integer, cancel As CancellationToken) As Task
        Dim t As New Task(
        Sub()
            Dim partitions As Dictionary(Of List(Of WordAnalyse.word), Draft) = PartitionWords(words, threadpool, priority, reservecores)
            If monitorprogress = True Then
                _progress = New PartitionedProgressStatus With {.PartitialProgress = New Collections.Concurrent.ConcurrentBag(Of WeightedProgressStatus)(partitions.Values.Select(Function(d) d.Progress))}
            End If

            Threading.Tasks.Parallel.ForEach(partitions.Keys,
                    Sub(l As List(Of WordAnalyse.word))
                        ' Chunks not yet begun when cancellation is requested are skipped, and
                        ' Complete is still raised afterwards.
                        If cancel.IsCancellationRequested Then Exit Sub
                        Analyse(l, partitions(l), cancel)
                        If monitorprogress = True Then
                            RaiseEvent CompletePartial(Me, New EventArgs)
                        End If
                    End Sub)

            If monitorprogress = True Then
                _progress = Nothing
                RaiseEvent Complete(Me, New EventArgs)
            End If
        End Sub)


        Return t
    End Function

    ''' <summary>
    ''' A cancel request returns early and leaves the remaining words unchanged.
    ''' </summary>
    Sub Analyse(words As List(Of WordAnalyse.word), p As Draft, cancel As CancellationToken)
        '// Prepare draft (construct input string and list of tokens)

        'Prepare draft
        Dim s As New System.Text.StringBuilder
        ' Maps each word to the Text token recording where it starts in the combined string; a
        ' word object listed twice makes Add throw.
        Dim wordhold As New Dictionary(Of WordAnalyse.word, Token.Text)

        'Initialize draft
        Dim tx As Token.Text
        For Each w As WordAnalyse.word In words
            If cancel.IsCancellationRequested Then Exit Sub
            tx = New Token.Text With {.re = w.kr, .Index = s.Length}
            s.Append(w.kr)
            p.Add(New Token.NewLine With {.Index = s.Length})
            s.Append(vbCrLf)
            wordhold.Add(w, tx)
        Next

        'Process...
        p.Text = s.ToString
        p.CancellationToken = cancel
        ' Process fills p with tokens over p.Text; InvalidateOverlaps then marks the losers of
        ' overlaps invalid, and the loop below skips those.
        Process(p)

        'Filter invalid replacements
        p.InvalidateOverlaps()

        '// Enumerate results and compose words (oh boy!)


        'Get replacements
        Dim rcollection As List(Of Token) = New List(Of Token)
        rcollection.AddRange(
            From r In p
                Where r IsNot Nothing AndAlso
                r.Type = Token.TokenType.dicreplace
        )

        'Update words
        For Each w As WordAnalyse.word In wordhold.Keys
            If cancel.IsCancellationRequested Then Exit Sub
            tx = wordhold(w)
            For Each r As Token.DicReplace In rcollection
                If Not r.IsInvalid AndAlso tx.Overlaps(r) Then

                    Dim subs As New System.Text.StringBuilder
                    ' Splices the replacement into the word: for word "abcde" at index 10 and a
                    ' replacement at 12 of length 2, this yields "ab", then the replacement
                    ' string, then the word from offset 4, "e".
                    If r.Index > tx.Index Then
                        subs.Append(tx.re.Substring(0, r.Index - tx.Index))
                    End If
                    subs.Append(r.ReplacementString)
                    If r.Index + r.Length < tx.Index + tx.Length Then
                        subs.Append(tx.re.Substring(r.Index - tx.Index + r.Length))
                    End If
                    w.DicResult = subs.ToString
                    w.DicState = WordAnalyse.TriState.True
                End If
            Next
            ' Words that no valid replacement touched keep their own text and are marked False.
            If w.DicResult Is Nothing Then
                w.DicResult = w.kr
                w.DicState = WordAnalyse.TriState.False
            End If
        Next

    End Sub


    ''' <summary>
    ''' Analyses one word synchronously on the "wordanalyse_instant" pool and reads the result back
    ''' through RebuildPrompt rather than splicing.
    ''' </summary>
    Sub Analyse(w As WordAnalyse.word)
        'Prepare single word
        Dim p As New Draft
        p.ThreadPool = ThreadPool.GetPool("wordanalyse_instant")
        p.ThreadPool.ThreadPriorityClass = ThreadPriority.Normal
        ' Here the limit is TextThreads minus 2 with no CPU fallback, so a setting of 0 gives 1
        ' and a setting of 8 gives 6.
        p.ThreadPool.MaxThreadCount = Math.Max(1, SettingsContainer.Settings.Performance.TextThreads - 2)
        ' The Text token keeps the default index 0, which matches the start of the draft text set
        ' on the next line.
        Dim tx As New Token.Text With {.re = w.kr}
        p.Text = w.kr

        'Process...
        Process(p)
        w.DicState = WordAnalyse.TriState.False

        'Get replacements
        For Each r As Token.DicReplace In From tk In p Where tk.Type = Token.TokenType.dicreplace
            ' One valid overlapping replacement is enough to mark the word True;
            ' InvalidateOverlaps is not run here, so validity is whatever Process left.
            If Not r.IsInvalid AndAlso tx.Overlaps(r) Then
                w.DicState = WordAnalyse.TriState.True
                Exit For
            End If
        Next

        'Rebuild result from prompt
        If w.DicState = WordAnalyse.TriState.True Then
            w.DicResult = p.RebuildPrompt().ToString(True)
        Else
            w.DicResult = w.kr
        End If
    End Sub


    ''' <summary>
    ''' Cache of HasWord results keyed by the exact string; OnDicChanged empties it whenever the
    ''' rules change.
    ''' </summary>
    Private cachedwords As New Dictionary(Of String, Boolean)


    Protected Overrides Sub OnDicChanged()
        MyBase.OnDicChanged()
        cachedwords.Clear()
    End Sub


    Function HasWord(w As String) As Boolean
        Dim value As Boolean
        If cachedwords.TryGetValue(w, value) Then
            Return value
        Else
            value = RegexRules.IsMatch(w)
            cachedwords.Add(w, value)
            Return value
        End If
    End Function


    Sub AddRule(r As String)
        If Parser.parse(r) Then
            Dim rl As Rule = Parser.Rule
            ' Preference is one more than the number of rules held, so each new rule ranks after
            ' earlier ones; InvalidateOverlaps keeps the lower Preference when equal-priority
            ' dicreplace tokens overlap, so earlier rules win.
            rl.Preference = RegexRules.Count + OptimizedCaseSensitive.Count + OptimizedIgnoreCase.Count + 1
            If Not rl.Optimized Then
                RegexRules.Add(rl)
            ElseIf rl.IgnoreCase Then
                OptimizedIgnoreCase.Add(Parser.Rule.Pattern, rl)
            Else
                OptimizedCaseSensitive.Add(Parser.Rule.Pattern, rl)
            End If
            ' Drops cached HasWord answers that were computed before this rule existed.
            OnDicChanged()
        End If
    End Sub
End Class


End Namespace
