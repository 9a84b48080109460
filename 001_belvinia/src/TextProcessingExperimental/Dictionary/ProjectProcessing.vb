' Runs a project's text through three stages (preprocessing, dictionary processing and
' postprocessing) and writes the resulting tokens back into each block's prompt. ProjectProcessor
' joins all blocks into one Draft, placing block, style, newline and empty-line tokens at
' character offsets into the joined text. It then hands the draft to the inherited ProcessPrompt
' and, if enabled, postprocesses text and replacement tokens in parallel. Each stage reports
' progress through a CountProgressStatus weighted by coefficients that UpdateDictionaries derives
' from regex rule counts. ProjectProcessorManager prepares one task at a time, calling
' UpdateDictionaries first, starts it with a timer that raises ProgressUpdate, and raises
' ProcessComplete when the task finishes uncancelled.
Imports System.Collections.Concurrent
Imports System.Threading
Imports System.Threading.Tasks
Imports System.Text
Imports System.ComponentModel
Imports belvinia.TextProcessingExperimental
Imports System.Timers
Namespace belvinia.TextProcessingExperimental.Dictionary

    Class ProjectProcessor
        Inherits PromptProcessor

        ''' <summary>
        ''' Each stage's share of overall progress; set by UpdateDictionaries and zero until it
        ''' runs.
        ''' </summary>
        Private CoeffPre, CoeffDic, CoeffPost As Single

        Sub New()

        End Sub

        ''' <summary>
        ''' ProjectProcessorManager builds its task with the same constructor directly rather than
        ''' through this method.
        ''' </summary>
        Public Function CreateTask(ByVal proj As kbProject) As ProjectTask
            Return New ProjectTask(proj, Me)
        End Function

        Public Overrides Sub UpdateDictionaries(Optional ByVal Forced As Boolean = False)
            MyBase.UpdateDictionaries(Forced)
            ' Weights follow regex rule counts: with 2 pre, 6 dictionary and 2 post rules, s = 10
            ' gives 0.2, 0.6 and 0.2.
            Dim s As Integer = Plugins.PreProcess.RegexRules.Count + Plugins.DicProcessor.RegexRules.Count + Plugins.PostProcess.RegexRules.Count
            ' With no regex rules at all, the three stages share progress equally.
            If s = 0 Then
                CoeffPre = CSng(1 / 3)
                CoeffDic = CSng(1 / 3)
                CoeffPost = CSng(1 / 3)
                Return
            End If
            CoeffPre = CSng(Plugins.PreProcess.RegexRules.Count / s)
            CoeffDic = CSng(Plugins.DicProcessor.RegexRules.Count / s)
            CoeffPost = CSng(Plugins.PostProcess.RegexRules.Count / s)
        End Sub

        ''' <summary>
        ''' Runs synchronously on the calling thread and returns early when cancellation is seen
        ''' between blocks or after a stage; only a full run stamps the dictionary hash and marks
        ''' the project ready.
        ''' </summary>
        Public Sub ProcessProject(ByVal t As ProjectTask)
            Dim proj As kbProject = t.Proj
            kbLog.Add("************************************************")
            kbLog.Add(proj.FullFileName, True, 99)

            Dim cancelToken As System.Threading.CancellationToken = t.Cancellation.Token
            'Stage 1

            Dim pdraft As New Draft
            ' The draft's pool takes thread count and priority from performance settings and
            ' shares the task's token, so ProcessPrompt and the parallel loops can stop on cancel.
            pdraft.ThreadPool.MaxThreadCount = SettingsContainer.Settings.Performance.TextThreads
            pdraft.ThreadPool.ThreadPriorityClass = CType(SettingsContainer.Settings.Performance.PriorityText, ThreadPriority)
            pdraft.CancellationToken = t.Cancellation.Token
            ' Captured before processing, so the stamp at the end records the dictionaries as they
            ' were when the run began.
            Dim hash As String = DictHash
            ' Every token's Index is the builder's length at the moment it is added, so indexes
            ' point into the final joined Text.
            Dim resultstring As New Text.StringBuilder
            With pdraft

                ' Stage 1 progress counts characters of the project text, weighted by CoeffPre.
                .Progress = New CountProgressStatus(proj.Blocks.TextLength) With {.Coeff = CoeffPre}
                t.Progress.PartitialProgress.Add(.Progress)
                kbLog.Add("building prompt...", True)
                For Each projBlock As kbProject.kbProjectBlock In proj.Blocks
                    ' The Block token opens each block; the rebuild at the end uses it to route
                    ' the tokens that follow back into that block's prompt.
                    .Add(New Token.Block With {.Block = projBlock, .Index = resultstring.Length})
                    .Add(New Token.Style With {.Style = kbTTS.SpeechStyleType.Block, .Active = True, .Index = resultstring.Length})

                    ' Lines are split on CRLF only, so a block using bare LF stays one line.
                    Dim lines() As String = Split(projBlock.Text, vbCrLf)
                    If Plugins.PreProcess.Enabled Then
                        ' Each iteration rewrites only its own array slot.
                        .ThreadPool.ForParallel(0, lines.Length, Sub(i) lines(i) = Plugins.PreProcess.Process(lines(i)))
                    End If
                    ' Counts consecutive blank lines: 0 on a text line, 1 on the first blank after
                    ' text, 2 or more after that.
                    Dim emptylinescounter As Integer = 0
                    For Each Line As String In lines
                        If String.IsNullOrWhiteSpace(Line) Then
                            emptylinescounter += 1
                        Else
                            emptylinescounter = 0
                        End If
                        ' Only non-blank lines are wrapped in narration on/off style tokens.
                        If emptylinescounter = 0 Then
                            .Add(New Token.Style With {.Style = kbTTS.SpeechStyleType.Narration, .Active = True, .Index = resultstring.Length})
                        End If
                        resultstring.Append(Line)
                        If emptylinescounter = 0 Then
                            .Add(New Token.Style With {.Style = kbTTS.SpeechStyleType.Narration, .Active = False, .Index = resultstring.Length})
                        End If
                        .Add(New Token.NewLine With {.Index = resultstring.Length})
                        resultstring.AppendLine()
                        ' One emptyline token per run of blanks, after the first blank's line
                        ' break; for lines A, "", "", B only the first blank gets it.
                        If emptylinescounter = 1 Then
                            .Add(New Token.Punctuation With {.PunctuationMark = "emptyline", .Index = resultstring.Length})
                        End If
                        ' Adds two characters per line for the CRLF removed by the split.
                        .Progress.Position += Line.Length + 2 'length + CR LF
                    Next
                    ' Closing the block style is followed by an extra line break, so blocks are
                    ' separated by a blank line in the joined text.
                    .Add(New Token.Style With {.Style = kbTTS.SpeechStyleType.Block, .Active = False, .Index = resultstring.Length})
                    .Add(New Token.NewLine With {.Index = resultstring.Length})
                    resultstring.AppendLine()
                    If cancelToken.IsCancellationRequested Then Return
                Next
                ' Text is set only after all blocks are joined, so every recorded Index refers to
                ' this string.
                .Text = resultstring.ToString

                ' The whole project is recorded as a single chunk.
                If t.Benchmark IsNot Nothing Then
                    t.Benchmark.Proj = t.Proj.pFileName
                    t.Benchmark.TextLength = resultstring.Length
                    t.Benchmark.ChunkSize = resultstring.Length
                    t.Benchmark.ChunkCount = 1
                    t.Benchmark.RulesSimple = Plugins.DicProcessor.OptimizedCaseSensitive.Count + Plugins.DicProcessor.OptimizedIgnoreCase.Count
                    t.Benchmark.RulesRegEx = Plugins.DicProcessor.RegexRules.Count + Plugins.PreProcess.RegexRules.Count + Plugins.PostProcess.RegexRules.Count
                    t.Benchmark.ThreadCount = .ThreadPool.MaxThreadCount
                    t.Benchmark.Priority = CStr(.ThreadPool.ThreadPriorityClass)
                End If

                kbLog.Update("ok")
                If cancelToken.IsCancellationRequested Then Return

                ' Stage 2: ProcessPrompt from the base class runs the dictionary stage, with
                ' character-based progress weighted by CoeffDic.
                .Progress = New CountProgressStatus(proj.Blocks.TextLength) With {.Coeff = CoeffDic}
                t.Progress.PartitialProgress.Add(.Progress)
                ProcessPrompt(pdraft)
                If .CancellationToken.IsCancellationRequested Then
                    kbLog.Add("CANCELLED!")
                    Return
                End If

                'Stage 3

                Dim fullPrompt As Prompt = .RebuildPrompt

                ' Stage 3 changes only text tokens and dictionary replacement strings in the
                ' rebuilt prompt, advancing progress by one for each token.
                If Plugins.PostProcess.Enabled Then
                    .Progress = New CountProgressStatus With {.Coeff = CoeffPost}
                    t.Progress.PartitialProgress.Add(.Progress)
                    kbLog.Add("postprocessing...", True)
                    If Plugins.PostProcess.Enabled Then
                        ' Serialises the Position increment, which the parallel callbacks would
                        ' otherwise race on.
                        Dim progressLock As New Object
                        .ThreadPool.ForEachParallel(fullPrompt,
                    Sub(x As Token)
                        If x.Type = Token.TokenType.text Then x.Cast.Text.Text = Plugins.PostProcess.Process(x.Cast.Text.Text)
                        If x.Type = Token.TokenType.dicreplace Then x.Cast.DicReplace.ReplacementString = Plugins.PostProcess.Process(x.Cast.DicReplace.ReplacementString)
                        SyncLock progressLock
                            .Progress.Position += 1
                        End SyncLock
                    End Sub, .CancellationToken)
                    End If
                    If .CancellationToken.IsCancellationRequested Then
                        kbLog.Add("CANCELLED!")
                        Return
                    End If
                    kbLog.Update("ok")
                End If

                ' Tokens are walked in order: each Block token clears its block's prompt and
                ' becomes its first entry, and later tokens go there until the next Block token.
                Dim pr As Prompt = Nothing
                kbLog.Add("rebuilding project...", True)
                For Each x As Token In fullPrompt
                    If x.Type = Token.TokenType.block Then
                        pr = x.Cast.Block.Block.Prompt
                        pr.Clear()
                    End If
                    pr.Add(x)
                Next
                kbLog.Update("ok")
            End With
            kbLog.Add("Processing Complete!   ----------->")
            kbLog.Update("", 99)

            ' Reached only after a full run, since every cancellation path returns before this.
            proj.Stat.DictHash = hash
            proj.Stat.Ready = True
        End Sub
    End Class

    ''' <summary>
    ''' Holds one task at a time; PrepareProject replaces it, and Cancel, Progress and the raise
    ''' actions act on the current one.
    ''' </summary>
    Class ProjectProcessorManager
        Private syncTarget As ISynchronizeInvoke

        Public ReadOnly Processor As New ProjectProcessor
        Private _Task As ProjectTask
        Private _key As String

        Public Event ProgressUpdate As EventHandler
        Public Event ProcessComplete As EventHandler

        Sub New(syncobj As ISynchronizeInvoke)
            syncTarget = syncobj
            ' The timer ticks every 1000 ms to drive ProgressUpdate; PrepareProject enables it,
            ' and both completion and Cancel disable it.
            upd = New SynchronizedTimer(syncobj, 1000)
        End Sub

        Public ReadOnly Property Task As ProjectTask
            Get
                Return _Task
            End Get
        End Property
        Public ReadOnly Property Key As String
            Get
                Return _key
            End Get
        End Property
        Public ReadOnly Property IsBusy As Boolean
            Get
                If Task Is Nothing Then Return False
                ' Created through WaitingForChildrenToComplete count as busy; RanToCompletion,
                ' Canceled and Faulted do not.
                Return Task.Task.Status < TaskStatus.RanToCompletion
            End Get
        End Property

        ''' <summary>
        ''' Shared with upd_Elapsed, so Cancel waits out an update already running, and no new
        ''' update runs until the task has stopped.
        ''' </summary>
        Private SyncEvent As New Object
        Public Sub Cancel()
            ' Stopping the timer first keeps further ticks from being queued while Cancel waits.
            upd.Enabled = False
            SyncLock SyncEvent
                Task.Cancellation.Cancel()
                Try
                    ' Cancellation is cooperative, so this blocks until ProcessProject reaches its
                    ' next cancellation check and returns.
                    Task.Task.Wait()
                Catch ex As AggregateException
                    ' The run's own failure is reported by the continuation, not by Cancel.
                End Try
            End SyncLock
        End Sub
        ''' <summary>
        ''' Dictionaries and stage weights are refreshed before the task is built, so the run uses
        ''' the current rules.
        ''' </summary>
        Public Sub PrepareProject(ByVal pj As kbProject, ByVal key As String)
            _key = key
            Processor.UpdateDictionaries()
            _Task = New ProjectTask(pj, Processor)
            ' Registered before Start so completion is not missed. It runs on any outcome but
            ' raises the event only without cancellation or failure, marshalled to the sync
            ' target; a failure is rethrown there instead.
            Task.Task.ContinueWith(
                Sub(t)
                    ' Progress updates stop on every outcome, cancelled and faulted included.
                    upd.Enabled = False
                    If Not Task.Cancellation.IsCancellationRequested Then
                        If t.IsFaulted Then
                            Dim fault As AggregateException = t.Exception
                            syncTarget.BeginInvoke(New Action(Sub() Throw fault), Nothing)
                            Return
                        End If
                        ' Invoke waits for the handlers on the sync target's thread; when already
                        ' on that thread, the action runs directly.
                        If syncTarget.InvokeRequired Then
                            syncTarget.Invoke(RaiseComplete, Nothing)
                        Else
                            RaiseComplete()
                        End If
                    End If
                End Sub)
            upd.Enabled = True
            Task.Task.Start()
        End Sub

        Private WithEvents upd As SynchronizedTimer

        ''' <summary>
        ''' Takes the same lock as Cancel, so an update never overlaps the cancel-and-wait sequence.
        ''' </summary>
        Private Sub upd_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles upd.ElaspsedSync
            SyncLock SyncEvent
                RaiseUpdate()
            End SyncLock
        End Sub

        Public ReadOnly Property Progress As ProgressStatus
            Get
                Return Task.Progress
            End Get
        End Property

        ''' <summary>
        ''' Both actions check cancellation again when they run, so no event is raised once Cancel
        ''' has been called.
        ''' </summary>
        Private RaiseUpdate As Action =
            Sub()
                If Not Task.Cancellation.IsCancellationRequested Then
                    RaiseEvent ProgressUpdate(Me, New EventArgs)
                End If
            End Sub
        Private RaiseComplete As Action =
            Sub()
                If Not Task.Cancellation.IsCancellationRequested Then
                    RaiseEvent ProcessComplete(Me, New EventArgs)
                End If
            End Sub


    End Class

End Namespace
