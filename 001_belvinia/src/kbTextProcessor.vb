' Runs a kbProject's text preparation in the background and reports progress and completion
' through events. PrepareProject starts a task for PrepareBackground and tracks its
' CancellationTokenSource and a task count under one lock, so IsBusy and Cancel see every started
' job. PrepareBackground works in stages: parallel per-block analysis into each block's PromptT,
' hyperlink numbering, an optional dictionary pass on dedicated threads, then a parallel pause
' pass. RaiseProgress and RaiseComplete raise events directly or through SyncObj.Invoke, counting
' marshalled calls still running so Cancel can wait for them.
Imports System.Threading
Namespace belvinia
Class kbTextProcessor
    ''' <summary>
    ''' When this is Nothing, or InvokeRequired is False, events are raised on whichever thread
    ''' produced them.
    ''' </summary>
    Dim _SyncObj As System.ComponentModel.ISynchronizeInvoke
    ''' <summary>
    ''' Используется для вызова событий в UI потоке.
    ''' </summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Property SyncObj() As System.ComponentModel.ISynchronizeInvoke
        Get
            Return _SyncObj
        End Get
        Set(ByVal value As System.ComponentModel.ISynchronizeInvoke)
            _SyncObj = value
        End Set
    End Property

    Sub New()
    End Sub

    Sub New(ByVal EventSyncronisationObject As System.ComponentModel.ISynchronizeInvoke)
        SyncObj = EventSyncronisationObject
    End Sub
    ''' <summary>
    ''' Changed only inside SyncLock Cancellation; Cancel forces it to zero.
    ''' </summary>
    Private TaskCount As Integer = 0
    ReadOnly Property IsBusy As Boolean
        Get
            Return TaskCount > 0
        End Get
    End Property
    Dim _Key As String
    Property Key As String
        Get
            Return _Key
        End Get
        Set(value As String)
            _Key = value
        End Set
    End Property
    ''' <summary>
    ''' One token source per started job; the set is also the lock object guarding itself and
    ''' TaskCount.
    ''' </summary>
    Private Cancellation As New HashSet(Of CancellationTokenSource)
    ''' <summary>
    ''' Returns at once. The key is passed into the task by value, so events from this run carry it
    ''' even if Key is later changed or cleared by Cancel.
    ''' </summary>
    Sub PrepareProject(ByVal Proj As kbProject, key As String)
        Me.Key = key
        Dim cts As New CancellationTokenSource
        SyncLock Cancellation
            ' Cancel zeroes the count while continuations of cancelled tasks can still decrement
            ' it, so a negative value is treated as no running jobs.
            If TaskCount < 0 Then TaskCount = 1 Else TaskCount += 1
            Cancellation.Add(cts)
        End SyncLock
        ' The value is cast to ThreadPriority in PrepareBackground; clamping keeps it at Lowest
        ' (0) or above.
        If Settings.Performance.PriorityText < 0 Then Settings.Performance.PriorityText = 0
        ' Passing the token means a job cancelled before it starts never runs PrepareBackground;
        ' the continuation still runs, so the count and set are updated either way.
        Dim t = Threading.Tasks.Task.Factory.StartNew(Sub() PrepareBackground(Proj, cts, key), cts.Token)
        t.ContinueWith(Sub()
                           SyncLock Cancellation
                               TaskCount -= 1
                               Try
                                   Cancellation.Remove(cts)
                               Catch
                               End Try
                           End SyncLock
                       End Sub)
    End Sub
    ''' <summary>
    ''' Signals every tracked token, then resets the set, the count and Key; running stages stop at
    ''' their next cancellation check.
    ''' </summary>
    Sub Cancel()
        SyncLock Cancellation
            For Each c In Cancellation
                If Not c Is Nothing Then c.Cancel()
            Next
        End SyncLock
        ' Off the SyncObj thread, marshalled event calls already in flight are let finish before the
        ' token set is cleared and Key is reset.
        If SyncObj Is Nothing OrElse SyncObj.InvokeRequired Then WaitForEventHandlers()
        SyncLock Cancellation
            Cancellation.Clear()
            TaskCount = 0
        End SyncLock
        Key = String.Empty
    End Sub

    ''' <summary>
    ''' CharsCount is handed to GetProcessBuffers and later reported as the total; CharsComplete
    ''' sums the lengths of buffers whose dictionary processing has finished.
    ''' </summary>
    Private Class ProgressInfo
        Public CharsCount, CharsComplete As Long
    End Class
    ''' <summary>
    ''' Any cancellation returns early without raising ProcessComplete; progress events carry CurKey
    ''' rather than the Key property.
    ''' </summary>
    Private Sub PrepareBackground(ByVal Proj As kbProject, cts As CancellationTokenSource, CurKey As String)
        Dim An As New kbDialogAnalyse
        An.EnableBiLang = Proj.Stat.BiLang
        An.EnableDialog = Proj.Stat.dialAnFlag
        Dim pi As New ProgressInfo
        Dim lk As New Object
        Dim dicmt As New HashSet(Of DicProcessor.ProgressInfo)
        Dim Dprior As ThreadPriority = Settings.Performance.PriorityText
        Dim Dthreads As Integer = Settings.Performance.TextThreads
        ' Zero or negative TextThreads means one thread per CPU thread.
        If Dthreads <= 0 Then
            Dthreads = CPUinfo.CPUThreadCount
        End If
        ' Shared by both parallel stages, so they honour the same thread limit and token.
        Dim po As New ParallelOptions With {.MaxDegreeOfParallelism = Dthreads, .CancellationToken = cts.Token}
        ' Gives listeners a first report before the real total is known.
        RaiseProgress(0, 1, CurKey)
        '-----1-----
        Try
            '-----2------
            Parallel.ForEach(Proj.Blocks, po, Sub(b, pls, l)
                                                  If po.CancellationToken.IsCancellationRequested Then Return
                                                  b.Status = 0
                                                  Dim tmpstr As String = b.Text
                                                  ' Roman replacement needs both flags and runs before
                                                  ' DictNumeric.
                                                  If Proj.Stat.dictNum And Proj.Stat.DictNumR Then tmpstr = RepRoman(tmpstr)
                                                  If Proj.Stat.dictNum Then tmpstr = DictNumeric(tmpstr)
                                                  ' Every block gets a fresh prompt; the single An
                                                  ' instance is shared by all iterations.
                                                  b.PromptT = New kbTTS.TTSprompt
                                                  An.AnalyseString(tmpstr, b.PromptT)
                                              End Sub)
            '-----2------
        Catch ex As OperationCanceledException
            ' Blocks may be left partly analysed here, and no complete event follows.
            Return
        End Try

        '----3----
        Dim i As Integer = 0
        ' Numbering runs serially after the parallel stage so indexes follow block order, not
        ' thread timing: two hyperlinks in block 0 and one in block 1 get 0, 1 and 2.
        For Each block In Proj.Blocks
            For Each l In block.PromptT
                If l.NodeType = kbTTS.TTSprompt.NodeType.hyperlink Then
                    DirectCast(l, kbTTS.TTSprompt.NodeHyperlink).index = i
                    i += 1
                End If
            Next
        Next
        '---3-----

        Dim CurDictHash As String = ""
        '---4----
        If Proj.Stat.dictFlag Then
            Dim dp = New DicProcessor
            dp.AllowNumeric = Proj.Stat.dictNum
            dp.RepMode = 1
            ' Captured before processing and stored only on success; stays empty when the
            ' dictionary stage is skipped.
            CurDictHash = DicProcessor.CurrentHash
            dp.LoadMDic("", "", "")
            Dim tmpprompt = New kbTTS.TTSprompt
            ' All blocks are flattened into one prompt, each block's nodes preceded by a NodeBlock
            ' marker that the redistribution loop below uses to split them back.
            For Each block In Proj.Blocks
                tmpprompt.Add(New kbTTS.TTSprompt.NodeBlock)
                For Each p In block.PromptT
                    tmpprompt.Add(p)
                Next
                block.PromptT.Clear()
            Next
            ' Buffer size is adjusted so the buffer count is near a multiple of the thread count:
            ' BS 10000, length 95000 and 4 threads give td 9.5, then Int(9.5/4+1)*4 = 12, then BS
            ' = 95000/12 ≈ 7917; results under 1000 are raised to 1000, as is an empty text.
            Dim BS As Integer = Settings.Dic.ProcessBufferSize
            Dim tlen As Long = tmpprompt.ProcessBuffersLength
            Dim td As Single = tlen / BS
            td = Int((td / Dthreads) + 1) * Dthreads
            BS = tlen / td
            If BS < 1000 Then BS = 1000
            Dim buf = tmpprompt.GetProcessBuffers(BS, pi.CharsCount)
            ' Estimates progress as finished characters plus, for each buffer in flight, its
            ' length times the share of rules processed, clamped to 0..1 with NaN counted as done:
            ' 5000 finished plus a 2000-char buffer at 30 of 120 rules gives 5500.
            Dim cb As New TimerCallback(Sub()
                                            Dim cmplt As Long
                                            SyncLock lk
                                                cmplt = pi.CharsComplete
                                                For Each p In dicmt
                                                    If p.RulesCount > 0 Then
                                                        Dim tdd = p.RulesProcessed / p.RulesCount
                                                        If tdd > 1 Then tdd = 1
                                                        If tdd < 0 Then tdd = 0
                                                        If Double.IsNaN(tdd) Then tdd = 1
                                                        cmplt += (p.TextLength * tdd)
                                                    End If
                                                Next
                                            End SyncLock
                                            If Not cts.IsCancellationRequested Then
                                                RaiseProgress(cmplt, pi.CharsCount, CurKey)
                                            End If
                                        End Sub)

            ' No more threads than buffers; with no buffers the array is empty and the wait loop
            ' ends on its first timeout.
            Dim tc As Integer = Math.Min(Dthreads, buf.Count)
            Dim pt(tc - 1) As Thread
            Dim lockP As New Object
            ' Each index is handed out once under lockP, so every buffer goes to exactly one
            ' thread; a thread stops when its index passes the end.
            Dim ProcIndex As Integer = 0
            Dim iwait As New AutoResetEvent(False)

            For ti = 0 To tc - 1
                pt(ti) = New Thread(Sub()
                                        Do
                                            Dim idx As Integer
                                            SyncLock lockP
                                                idx = ProcIndex
                                                ProcIndex += 1
                                            End SyncLock
                                            If idx >= buf.Count Then
                                                Exit Do
                                            Else
                                                ' The buffer stays in dicmt while processing so the
                                                ' progress estimate counts partial work; removal and
                                                ' adding its full length happen in one lock, so it
                                                ' is never counted twice.
                                                Dim ln = buf(idx).Value.Length
                                                Dim cdp = New DicProcessor.ProgressInfo With {.TextLength = ln}
                                                SyncLock lk
                                                    dicmt.Add(cdp)
                                                End SyncLock
                                                ' The shared dp processes the buffer; each thread
                                                ' writes back only its own slot.
                                                buf(idx).Value = dp.Process(buf(idx).Value, cdp)
                                                SyncLock lk
                                                    dicmt.Remove(cdp)
                                                    pi.CharsComplete += ln
                                                End SyncLock
                                            End If
                                        Loop
                                        ' Each ending thread signals once; the auto-reset event
                                        ' wakes the wait loop, which then checks every thread.
                                        iwait.Set()
                                    End Sub)
                ' Background threads do not keep the process alive; the name and priority come
                ' from the loop index and settings.
                pt(ti).IsBackground = True
                pt(ti).Name = String.Format("TextProcessor{0}", ti)
                pt(ti).Priority = Dprior
                pt(ti).Start()
            Next
            Do
                ' A signal leads to a check whether all workers have ended. A one-second timeout
                ' leads to the cancellation check, then the same worker check, then a progress
                ' report, so progress is raised only from this loop.
                If iwait.WaitOne(1000) Then
                    If pt.All(Function(tt) Not tt.IsAlive) Then Exit Do
                Else
                    ' On cancellation the workers are aborted and the method returns before
                    ' buffers are restored.
                    If cts.IsCancellationRequested Then
                        For ti = 0 To tc - 1
                            Try
                                pt(ti).Abort()
                            Catch ex As Exception
                                'Nothing to do here
                            End Try
                        Next
                        Return
                    ElseIf pt.All(Function(tt) Not tt.IsAlive) Then
                        Exit Do
                    Else
                        cb.Invoke(Nothing)
                    End If
                End If
            Loop
            ' Cancellation that arrives after all threads ended still skips writing results back.
            If cts.IsCancellationRequested Then Return
            tmpprompt.RestoreFromBuffers(buf)
            ' Starts at -1 so the first NodeBlock marker maps the nodes after it to block 0, the
            ' next to block 1, and so on.
            Dim bindex As Integer = -1
            For Each cnode In tmpprompt
                If cnode.NodeType = kbTTS.TTSprompt.NodeType.block Then
                    bindex += 1
                Else
                    If bindex >= 0 Then Proj.Blocks(bindex).PromptT.Add(cnode)
                End If
            Next
            Proj.Stat.DictHash = CurDictHash
        End If
        '---4----

        '---5 -----
        Try
            ' Builds each block's prompt anew by passing every node through PuncPauses, then
            ' replaces PromptT.
            Parallel.For(0, Proj.Blocks.Count, po, Sub(bi)
                                                       If po.CancellationToken.IsCancellationRequested Then Return
                                                       Dim b As kbProject.kbProjectBlock = Proj.Blocks(bi)
                                                       Dim Tprom As New kbTTS.TTSprompt
                                                       For Each n As kbTTS.TTSprompt.Node In b.PromptT
                                                           An.PuncPauses(n, Tprom)
                                                       Next
                                                       b.PromptT = Tprom
                                                   End Sub)
        Catch ex As OperationCanceledException
            Return
        End Try
        '---5 -----
        Proj.Stat.Ready = True
        ' CharsCount is the dictionary total, left at 0 when that stage is skipped.
        If Not cts.IsCancellationRequested Then
            RaiseComplete(Proj, CurKey, pi.CharsCount, CurDictHash)
        End If
    End Sub
    ''' <summary>
    ''' Used by Cancel to let marshalled handlers already in flight finish.
    ''' </summary>
    Private Sub WaitForEventHandlers()
        SpinWait.SpinUntil(Function() WaitEvents <= 0)
    End Sub

    ''' <summary>
    ''' CharsProcessed against CharsCount gives the fraction done; the first report is 0 of 1.
    ''' </summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Class ProgressUpdateEventargs
        Inherits EventArgs

        Public Property CharsCount As Long
        Public Property CharsProcessed As Long
        Public Property Key As String
    End Class

    ''' <summary>
    ''' Counts SyncObj.Invoke calls whose handler has not yet returned; changed only with
    ''' Interlocked.
    ''' </summary>
    Private WaitEvents As Integer = 0
    Private wt As New EventWaitHandle(True, EventResetMode.ManualReset)
    Public Event ProgressUpdate(ByVal sender As Object, ByVal e As ProgressUpdateEventargs)

    ''' <summary>
    ''' Invoke blocks the calling worker until the UI-thread handler has run.
    ''' </summary>
    Private Sub RaiseProgress(ByVal Complete As Long, ByVal count As Long, ByVal key As String)
        Dim ea As New ProgressUpdateEventargs
        ea.CharsProcessed = Complete
        ea.CharsCount = count
        ea.Key = key
        If SyncObj Is Nothing OrElse Not SyncObj.InvokeRequired Then
            RaiseEvent ProgressUpdate(Me, ea)
        Else
            Interlocked.Increment(WaitEvents)
            SyncObj.Invoke(Sub()
                               RaiseEvent ProgressUpdate(Me, ea)
                               Interlocked.Decrement(WaitEvents)
                           End Sub, Nothing)
        End If
    End Sub

    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Class ProcessCompleteEventargs
        Inherits EventArgs

        Public Property CharsCount As Long
        Public Property Project As kbProject
        Public Property Key As String
        Public DictHash As String
    End Class
    Public Event ProcessComplete(ByVal sender As Object, ByVal e As ProcessCompleteEventargs)

    ''' <summary>
    ''' Same dispatch as RaiseProgress; DictHash is the hash captured for this run, or empty when no
    ''' dictionary pass ran.
    ''' </summary>
    Private Sub RaiseComplete(ByVal proj As kbProject, ByVal Key As String, ByVal CharsCount As Long, ByVal h As String)
        Dim ea As New ProcessCompleteEventargs With {.CharsCount = CharsCount, .Project = proj, .Key = Key, .DictHash = h}
        If SyncObj Is Nothing OrElse Not SyncObj.InvokeRequired Then
            RaiseEvent ProcessComplete(Me, ea)
        Else
            Interlocked.Increment(WaitEvents)
            SyncObj.Invoke(Sub()
                               RaiseEvent ProcessComplete(Me, ea)
                               Interlocked.Decrement(WaitEvents)
                           End Sub, Nothing)
        End If
    End Sub
End Class
End Namespace
