' Runs a queue of text-to-speech jobs across a fixed pool of speech synthesizers, streaming each
' synthesizer's PCM into an external encoder process, optionally through a SoX process first.
' AddTask fills the queue and the character totals. StartWrite hands a job to each idle slot
' through Writenext, and each completion runs OnTTSComplete, which books the finished counts and
' calls Writenext again for that slot until the queue is empty and Idle is raised. Two
' System.Timers timers run alongside: one turns per-slot character and audio positions into
' Progress events, the other looks for stalled slots and restarts, drops or keeps their jobs. The
' queue, the stat structure and the per-project dictionary are shared by all these paths, and
' events reach listeners on SyncObj's thread when one is set.
Imports System.Speech
Imports System.Timers

Namespace belvinia
Class clsKBWriter
    ''' <summary>
    ''' Pool size; the constructor replaces this default with a value clamped to 1 through 8.
    ''' </summary>
    Private THREADS As Integer = 2
    ''' <summary>
    ''' Pending jobs in FIFO order; Writenext dequeues from the front, and timeout mode 1 rebuilds
    ''' the queue to put a stalled job back at the head.
    ''' </summary>
    Friend J As New Queue(Of kbwriterTask)
    Friend stat As kbwriterStat
    ''' <summary>
    ''' Set when the batch is stopped or finished; Writenext, TTSComplete and the progress handlers
    ''' do nothing while it is set, and StartWrite clears it.
    ''' </summary>
    Friend StopFlag As Boolean = False
    ''' <summary>
    ''' One slot per thread, indexed 0 to THREADS-1; each slot's Index equals its position, so the
    ''' shared handlers can find it from the event arguments.
    ''' </summary>
    Friend TTS() As TTSTask
    ''' <summary>
    ''' Progress tick. KBProgress turns it off on entry, so it fires again only after TTSProgress,
    ''' OnTTSComplete or KBProgress itself re-enables it, which limits Progress events to one per
    ''' interval.
    ''' </summary>
    Private WithEvents tmr As New System.Timers.Timer With {.AutoReset = True,
                                                           .Enabled = False,
                                                           .Interval = 250.0}
    Friend ProjectNames As New List(Of String)
    Friend ReadOnly Property ThreadCount() As Integer
        Get
            Return THREADS
        End Get
    End Property

    ''' <summary>
    ''' Counts slots whose Ready flag is cleared, that is slots holding a job; with 4 slots of which
    ''' 3 are Ready it returns 1.
    ''' </summary>
    Friend ReadOnly Property ThreadsActive() As Integer
        Get
            Dim count As Integer = THREADS
            For i As Integer = 0 To THREADS - 1
                If TTS(i).Ready Then count -= 1
            Next
            Return count
        End Get
    End Property
    ''' <summary>
    ''' A slot counts as busy if its synthesizer is in any state but Ready, Paused included, or if
    ''' its Ready flag is cleared, so a slot between dequeue and speaking still counts.
    ''' </summary>
    Friend ReadOnly Property Active As Boolean
        Get
            For i As Integer = 0 To THREADS - 1
                If TTS(i).TTS.State <> Synthesis.SynthesizerState.Ready Or Not TTS(i).Ready Then
                    Return True
                End If
            Next

            Return False
        End Get
    End Property
    ''' <summary>
    ''' When set, Idle, Progress and taskUpd are raised on this control's thread through the
    ''' synchronous Invoke, because the timers and synthesizer callbacks run on other threads.
    ''' </summary>
    Friend Property SyncObj As Windows.Forms.Control
    Friend Event Idle()
    Friend Event Progress(ByVal e As kbwriterProgressArgs)
    Friend Event taskUpd()

    ''' <summary>
    ''' Per-project character counts keyed by the task's tagInfo, including the empty string for
    ''' untagged tasks; handed by reference in every Progress event.
    ''' </summary>
    Private ProjProg As New Dictionary(Of String, ProjStatItem)

    Private Sub RaiseIdle()
        If SyncObj Is Nothing OrElse Not SyncObj.InvokeRequired Then
            RaiseEvent Idle()
        Else
            SyncObj.Invoke(Sub() RaiseEvent Idle())
        End If
    End Sub

    Private Sub RaiseProgress(ByVal e As kbwriterProgressArgs)
        If SyncObj Is Nothing OrElse Not SyncObj.InvokeRequired Then
            RaiseEvent Progress(e)
        Else
            SyncObj.Invoke(Sub() RaiseEvent Progress(e))
        End If
    End Sub

    Private Sub RaiseTaskUpd()
        If SyncObj Is Nothing OrElse Not SyncObj.InvokeRequired Then
            RaiseEvent taskUpd()
        Else
            SyncObj.Invoke(Sub() RaiseEvent taskUpd())
        End If
    End Sub

    ''' <summary>
    ''' Pool size comes from AudioThreads, or from CoreCount() when that setting is 0, and is
    ''' clamped so that 12 becomes 8 and a negative value becomes 1. A slot whose construction
    ''' throws is left as Nothing in the array.
    ''' </summary>
    Friend Sub New(ByRef SyncObject As Windows.Forms.Control)

        SyncObj = SyncObject
        If My.Settings.AudioThreads = 0 Then
            THREADS = CoreCount()
        Else
            THREADS = My.Settings.AudioThreads
        End If
        If THREADS > 8 Then THREADS = 8
        If THREADS < 1 Then THREADS = 1

        ReDim TTS(THREADS - 1)
        For i As Integer = 0 To THREADS - 1
            Try
                TTS(i) = New TTSTask(i)
                AddHandler TTS(i).SpeakCompleted, AddressOf TTSComplete
                If Not My.Settings.DisableSpeakProgress Then
                    AddHandler TTS(i).SpeakProgress, AddressOf TTSProgress
                End If
            Catch ex As Exception
            End Try
        Next

        ' Without speech progress events nothing re-arms the tick during speech, so the interval
        ' goes up to 1000 ms and KBProgress re-arms it after each tick.
        If My.Settings.DisableSpeakProgress Then tmr.Interval = 1000.0
    End Sub


    ''' <summary>
    ''' One queued job: text to speak, encoder command and arguments, the output file the encoder
    ''' writes, a project tag, an optional command run after encoding, the WAV header mode and the
    ''' source text length used for the ratio.
    ''' </summary>
    Friend Structure kbwriterTask
        Dim text As String
        Dim arg As String
        Dim exe As String
        Dim tagFilename As String
        Dim tagInfo As String
        Dim CompleteTask As String
        Dim WAVHeader As Integer
        Dim SourceLen As Integer
    End Structure


    ''' <summary>
    ''' Batch totals: characters queued and finished, the last computed percent, and the duration
    ''' and byte size of finished output files.
    ''' </summary>
    Friend Structure kbwriterStat
        Dim TotalLen As ULong
        Dim DoneLen As ULong
        Dim ProgressGlobal As Single
        Dim audiolenTotal As TimeSpan
        Dim audioSizeTotal As ULong
    End Structure
    ''' <summary>
    ''' Queues a job and adds its character count to both the batch total and its project's Length;
    ''' two tasks of 100 and 250 characters with the same tag give that project a Length of 350.
    ''' Only non-empty tags go into ProjectNames, and each only once.
    ''' </summary>
    Friend Sub AddTask(ByVal text As String,
                       ByVal EncExe As String,
                       ByVal EncArgs As String,
                       Optional ByVal tag_filename As String = "",
                       Optional ByVal tag_info As String = "",
                       Optional ByVal complete_task As String = "",
                       Optional ByVal WavHeader As Integer = 1,
                       Optional ByVal SourceTextLength As Integer = 0)
        Dim task As kbwriterTask
        task.exe = EncExe
        task.arg = EncArgs
        task.text = text
        task.tagFilename = tag_filename
        task.tagInfo = tag_info
        If tag_info.Length > 0 AndAlso Not ProjectNames.Contains(tag_info) Then ProjectNames.Add(tag_info)
        task.CompleteTask = complete_task
        task.WAVHeader = WavHeader
        task.SourceLen = SourceTextLength
        stat.TotalLen += text.Length
        J.Enqueue(task)
        If ProjProg.ContainsKey(tag_info) Then
            With ProjProg(tag_info)
                .Length += text.Length
            End With
        Else
            ProjProg.Add(tag_info, New ProjStatItem(text.Length, 0))
        End If
        RaiseTaskUpd()
    End Sub

    ''' <summary>
    ''' Drops pending jobs but keeps running ones, then recomputes the total as finished characters
    ''' plus the text of each slot whose synthesizer is still busy: with DoneLen 1000 and one busy
    ''' slot of 300 characters, TotalLen becomes 1300, so the percentage can still reach 100.
    ''' </summary>
    Friend Sub ClearTasks()
        J.Clear()
        RaiseTaskUpd()
        Dim lentmp As Integer
        For i As Integer = 0 To THREADS - 1
            If TTS(i).TTS.State = Synthesis.SynthesizerState.Ready Then
                Continue For
            Else
                lentmp += TTS(i).TextLen
            End If
        Next
        stat.TotalLen = lentmp + stat.DoneLen
    End Sub

    ''' <summary>
    ''' Resets batch and project counters; ProjProg is replaced by a new dictionary rather than
    ''' cleared, so a dictionary already handed out in a Progress event keeps its values.
    ''' </summary>
    Friend Sub ClearStat()
        stat.TotalLen = 0
        stat.audioSizeTotal = 0
        stat.audiolenTotal = TimeSpan.Zero
        stat.DoneLen = 0
        ProjectNames.Clear()
        ProjProg = New Dictionary(Of String, ProjStatItem)
    End Sub

    ''' <summary>
    ''' Gives one job to each slot idle by both tests, while jobs remain; later jobs are taken as
    ''' slots finish. It also starts the stall check.
    ''' </summary>
    Friend Sub StartWrite()
        StopFlag = False
        Cancelled = False
        For i As Integer = 0 To THREADS - 1
            If TTS(i).TTS.State = Synthesis.SynthesizerState.Ready And TTS(i).Ready Then
                If J.Count > 0 Then Writenext(i)
            End If
        Next
        RaiseTaskUpd()
        TimeOutTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' Stops the batch and rebuilds every slot. Busy slots are cancelled, their streams closed and
    ''' their partial output file deleted; every synthesizer is disposed and replaced by a fresh
    ''' TTSTask with its handlers wired again, because a disposed synthesizer cannot be reused.
    ''' </summary>
    Friend Sub CancelWrite()
        tmr.Enabled = False
        StopFlag = True
        Cancelled = True
        For i As Integer = 0 To THREADS - 1
            If TTS(i).TTS.State <> Synthesis.SynthesizerState.Ready Or Not TTS(i).Ready Then
                TTS(i).TTS.SpeakAsyncCancelAll()
                TTS(i).TTS.Dispose()
                If Not IsNothing(TTS(i).SoXstream) Then TTS(i).SoXstream.Close()
                If Not IsNothing(TTS(i).EncStream) Then TTS(i).EncStream.Close()
                If TTS(i).kbwtask.tagFilename <> "" AndAlso IO.File.Exists(TTS(i).kbwtask.tagFilename) Then
                    Kill(TTS(i).kbwtask.tagFilename)
                End If
            Else
                TTS(i).TTS.Dispose()
            End If
            TTS(i) = New TTSTask(i)
            AddHandler TTS(i).SpeakCompleted, AddressOf TTSComplete
            If Not My.Settings.DisableSpeakProgress Then
                AddHandler TTS(i).SpeakProgress, AddressOf TTSProgress
            End If
            TTS(i).Ready = True
        Next
        tmr.Enabled = False
        RaiseIdle()
    End Sub
    ''' <summary>
    ''' Stall check every 5 seconds; TimeOutTick disables it on entry and enables it on exit, so a
    ''' slow pass never overlaps the next one.
    ''' </summary>
    Private WithEvents TimeOutTimer As New System.Timers.Timer With {.Enabled = False,
                                                           .Interval = 5000.0}
    Private Sub TimeOutTick(sender As Object, e As System.Timers.ElapsedEventArgs) Handles TimeOutTimer.Elapsed
        TimeOutTimer.Enabled = False
        ' A tick whose signal time is over 5 seconds old was handled late; the pass is skipped and
        ' the timer re-armed, so that delay alone does not make slots look stalled.
        If (Now - e.SignalTime).TotalSeconds > 5 Then
            TimeOutTimer.Enabled = True
            Return
        End If

        For i As Integer = 0 To TTS.Count - 1
            If TTS(i).Ready Then Continue For

            ' The prompt already finished but nothing was heard from the slot for 5 seconds, so
            ' the slot is finished here as if SpeakCompleted had arrived.
            If TTS(i).TTSPrompt.IsCompleted Then
                If (Now - TTS(i).LastUpdateTime).TotalSeconds > 5 Then
                    TTS(i).TTS.SpeakAsyncCancel(TTS(i).TTSPrompt)
                    OnTTSComplete(i)
                    Continue For
                End If
            End If

            ' TTSTimeOutMode 0 turns stall handling off. Otherwise a slot silent for
            ' TTSTimeOutSeconds is torn down: its handlers are removed first so the cancelled
            ' synthesizer no longer reaches TTSComplete or TTSProgress, its project's in-progress
            ' count is zeroed, its stream is closed and a fresh slot replaces it.
            If My.Settings.TTSTimeOutMode > 0 Then
                If (Now - TTS(i).LastUpdateTime).TotalSeconds > My.Settings.TTSTimeOutSeconds Then
                    RemoveHandler TTS(i).SpeakCompleted, AddressOf TTSComplete
                    RemoveHandler TTS(i).SpeakProgress, AddressOf TTSProgress
                    Dim tmpObj As kbwriterTask = TTS(i).kbwtask
                    Try
                        ' The indexer throws when the tag is not a key; the empty Catch lets the
                        ' teardown continue.
                        ProjProg(tmpObj.tagInfo).temp = 0
                    Catch ex As Exception
                    End Try
                    TTS(i).TTS.SpeakAsyncCancelAll()
                    Try
                        ' Only one stream is closed: the SoX stream when it exists, otherwise the
                        ' encoder stream, as in OnTTSComplete.
                        If Not IsNothing(TTS(i).SoXstream) Then
                            TTS(i).SoXstream.Close()
                        ElseIf Not IsNothing(TTS(i).EncStream) Then
                            TTS(i).EncStream.Close()
                        End If
                    Catch ex As Exception
                    End Try

                    TTS(i).TTS.Dispose()
                    TTS(i) = New TTSTask(i)
                    AddHandler TTS(i).SpeakCompleted, AddressOf TTSComplete
                    If Not My.Settings.DisableSpeakProgress Then AddHandler TTS(i).SpeakProgress, AddressOf TTSProgress
                    TTS(i).Ready = True
                    TTS(i).LastUpdateTime = Now

                    ' Mode 1 deletes the partial file and puts the job back at the head so this
                    ' slot retries it first; modes 3 and 2 count its characters as done, 3
                    ' deleting the file and 2 keeping what was written. Each then starts the next
                    ' job on the slot and shows a tray warning.
                    Select Case My.Settings.TTSTimeOutMode
                        Case 1 'reencode
                            If tmpObj.tagFilename <> "" AndAlso IO.File.Exists(tmpObj.tagFilename) Then
                                Kill(tmpObj.tagFilename)
                            End If
                            ' Queue has no insert at the front, so a new queue is built with the
                            ' stalled job first and the old order after it.
                            Dim tasks As New Queue(Of kbwriterTask)
                            tasks.Enqueue(tmpObj)
                            For Each t In J
                                tasks.Enqueue(t)
                            Next
                            J = tasks
                            Writenext(i)
                            frmWrite.ShowTrayNotify("Тайм-аут асинхронной записи, перезапуск: " & vbCrLf &
                                                    tmpObj.tagFilename,
                                                    Windows.Forms.ToolTipIcon.Warning)
                        Case 3 'delete
                            If tmpObj.tagFilename <> "" AndAlso IO.File.Exists(tmpObj.tagFilename) Then
                                Kill(tmpObj.tagFilename)
                            End If
                            stat.DoneLen += CULng(tmpObj.text.Length)
                            If ProjProg.ContainsKey(tmpObj.tagInfo) Then ProjProg(tmpObj.tagInfo).Done += tmpObj.text.Length
                            Writenext(i)
                            frmWrite.ShowTrayNotify("Тайм-аут асинхронной записи, файл удален: " & vbCrLf &
                                                    tmpObj.tagFilename,
                                                    Windows.Forms.ToolTipIcon.Warning)
                        Case 2 'continue
                            stat.DoneLen += CULng(tmpObj.text.Length)
                            If ProjProg.ContainsKey(tmpObj.tagInfo) Then ProjProg(tmpObj.tagInfo).Done += tmpObj.text.Length
                            Writenext(i)
                            frmWrite.ShowTrayNotify("Тайм-аут асинхронной записи, файл записан не полностью: " & vbCrLf &
                                                    tmpObj.tagFilename,
                                                    Windows.Forms.ToolTipIcon.Warning)
                    End Select
                End If
            End If
        Next
        TimeOutTimer.Enabled = True
    End Sub


    ''' <summary>
    ''' Starts the next job on one slot or, when the queue is empty, checks whether the whole pool
    ''' is idle. The slot is marked not Ready and time-stamped first, so the stall check and Active
    ''' treat it as busy while its pipes start.
    ''' </summary>
    Private Sub Writenext(ByVal Index As Integer)
        If StopFlag Then Return
        If J.Count > 0 Then
            Dim bufsize As Integer = CInt(My.Settings.audioHZ * My.Settings.audioBits * My.Settings.audioChan / 16)
            ' Synthesizer output format from the audioHZ, audioBits and audioChan settings, with
            ' bits and channels cast straight to the AudioBitsPerSample and AudioChannel enum
            ' values.
            Dim wavFormat As New System.Speech.AudioFormat.SpeechAudioFormatInfo(My.Settings.audioHZ,
                                            CType(My.Settings.audioBits, System.Speech.AudioFormat.AudioBitsPerSample),
                                            CType(My.Settings.audioChan, System.Speech.AudioFormat.AudioChannel))

            TTS(Index).Ready = False
            TTS(Index).LastUpdateTime = Now
            TTS(Index).kbwtask = J.Dequeue()

            ' Encoder process fed through a pipe, created anew for every job; with DSP on it
            ' becomes the downstream end of the SoX pipe.
            TTS(Index).EncStream = New PipeStream(TTS(Index).kbwtask.exe,
                                              TTS(Index).kbwtask.arg,
                                              False,
                                              My.Settings.PriorityAudioComp)

            Dim sRate As Integer = wavFormat.SamplesPerSecond
            Dim sChannels As Integer = wavFormat.ChannelCount
            Dim sDepthBit As Integer = wavFormat.BitsPerSample
            ' With DSP on and SoX resampling or channel changing enabled, the header below
            ' describes SoX's output rather than the synthesizer's.
            If My.Settings.EnableDSP And My.Settings.SoxResampleC Then sRate = My.Settings.SoxResampleV
            If My.Settings.EnableDSP And My.Settings.SoxChannelsC Then sChannels = My.Settings.SoxChannelsV
            If TTS(Index).kbwtask.WAVHeader <> 1 Then
                ' The header describes what the encoder receives, so it uses the rate and channel
                ' count after SoX resampling or remixing. Its bit depth is the synthesizer's. WAVHeader 1
                ' means no header is written.
                TTS(Index).EncStream.Write(waveheader(sRate,
                                                sDepthBit,
                                                sChannels,
                                                TTS(Index).kbwtask.WAVHeader), 0, 44)
            End If
            TTS(Index).TTS.SelectVoice(My.Settings.TTSengine)
            TTS(Index).TTS.SetOutputToNull()

            If My.Settings.EnableDSP Then
                ' SoX reads raw signed PCM in the synthesizer's bit depth, rate and channels from
                ' stdin and writes raw PCM to stdout, which this PipeStream passes to the encoder;
                ' user parameters follow, with one leading space added if missing.
                Dim SoxParams As String = "-q --buffer 65536 --single-threaded --ignore-length -s -b " &
                CStr(wavFormat.BitsPerSample) &
                        " -r " & CStr(wavFormat.SamplesPerSecond) &
                        " -c " & CStr(wavFormat.ChannelCount) &
                        " -t raw - -t raw -"


                Dim tmpExtPrm As String = My.Settings.SoxParam
                If tmpExtPrm.Length > 0 AndAlso Not tmpExtPrm.StartsWith(" ") Then tmpExtPrm = " " & tmpExtPrm
                TTS(Index).SoXstream = New PipeStream(My.Settings.SoxExe,
                                                      SoxParams & tmpExtPrm,
                                                      TTS(Index).EncStream,
                                                      False, 65536, My.Settings.PrioritySox)
                TTS(Index).SoXstream.BoostThread = True
                ' The synthesizer writes into whichever pipe heads the chain, SoX with DSP or the
                ' encoder without it, and BoostThread is set on that head stream.
                TTS(Index).TTS.SetOutputToAudioStream(TTS(Index).SoXstream, wavFormat)
            Else
                TTS(Index).EncStream.BoostThread = True
                TTS(Index).TTS.SetOutputToAudioStream(TTS(Index).EncStream, wavFormat)
            End If

            ' With SSML on, the text must be valid SSML for SpeakSsmlAsync. The returned Prompt is
            ' kept so the stall check can test IsCompleted and cancel just this prompt.
            If My.Settings.SSML Then
                TTS(Index).TTSPrompt = TTS(Index).TTS.SpeakSsmlAsync(TTS(Index).kbwtask.text)
            Else
                TTS(Index).TTSPrompt = TTS(Index).TTS.SpeakAsync(TTS(Index).kbwtask.text)
            End If

            TTS(Index).FileName = TTS(Index).kbwtask.tagFilename
            ' TextLen is what OnTTSComplete adds to DoneLen when the job ends and what ClearTasks
            ' counts while it runs.
            TTS(Index).TextLen = CUInt(TTS(Index).kbwtask.text.Length)
            RaiseTaskUpd()
        Else

            ' Queue empty: Idle is raised only when every slot is idle, so it comes from the last
            ' slot to finish rather than from each slot that finds nothing left.
            Dim i As Boolean = True
            For n As Integer = 0 To THREADS - 1
                If TTS(n).TTS.State <> Synthesis.SynthesizerState.Ready Or Not TTS(n).Ready Then
                    i = False
                    Exit For
                End If
            Next

            If i Then
                tmr.Enabled = False
                StopFlag = True
                RaiseIdle()
            End If
        End If
    End Sub

    Friend Cancelled As Boolean
    ''' <summary>
    ''' Reads as paused if any synthesizer is paused. Setting it pauses each synthesizer not already
    ''' paused, or resumes each paused one, so no slot gets a second Pause or a needless Resume.
    ''' </summary>
    Friend Property Paused As Boolean
        Get
            For Each ts In TTS
                If ts.TTS.State = Synthesis.SynthesizerState.Paused Then Return True
            Next
            Return False
        End Get
        Set(value As Boolean)
            For Each ts In TTS
                If value And ts.TTS.State <> Synthesis.SynthesizerState.Paused Then
                    ts.TTS.Pause()
                ElseIf Not value AndAlso ts.TTS.State = Synthesis.SynthesizerState.Paused Then
                    ts.TTS.Resume()
                End If
            Next
        End Set
    End Property

    ''' <summary>
    ''' The time is stamped first so the stall check sees activity even for cancelled prompts; a
    ''' cancelled prompt or a stopped batch books nothing.
    ''' </summary>
    Private Sub TTSComplete(Index As Integer, e As Synthesis.SpeakCompletedEventArgs)
        TTS(Index).LastUpdateTime = Now
        If StopFlag Or e.Cancelled Then Return
        OnTTSComplete(Index)
    End Sub
    ''' <summary>
    ''' Books a finished job and moves the slot on; the Ready guard makes a call on an idle slot do
    ''' nothing.
    ''' </summary>
    Private Sub OnTTSComplete(Index As Integer)
        If TTS(Index).Ready Then Return
        If TTS(Index).TTS.State <> Synthesis.SynthesizerState.Ready Then
            TTS(Index).TTS.SpeakAsyncCancelAll()
        End If
        ' Closes the stream the synthesizer wrote into, SoX's when present, otherwise the
        ' encoder's, before the encoder stream's Length and the output file are read below.
        If Not IsNothing(TTS(Index).SoXstream) Then
            TTS(Index).SoXstream.Close()
        ElseIf Not IsNothing(TTS(Index).EncStream) Then
            TTS(Index).EncStream.Close()
        End If
        Dim sRate As Integer = My.Settings.audioHZ
        Dim sChannels As Integer = My.Settings.audioChan
        If My.Settings.EnableDSP And My.Settings.SoxResampleC Then sRate = My.Settings.SoxResampleV
        If My.Settings.EnableDSP And My.Settings.SoxChannelsC Then sChannels = My.Settings.SoxChannelsV
        ' Duration is the encoder stream's Length divided by rate, channels and bytes per sample,
        ' using the post-SoX rate and channels: 441000 bytes at 22050 Hz, 1 channel, 16 bits gives
        ' 441000 / 22050 / 1 / 2 = 10 seconds. CUInt rounds to whole seconds.
        Dim audioSeconds As UInteger = CUInt(TTS(Index).EncStream.Length / sRate / sChannels / (My.Settings.audioBits / 8))

        ' A job without an output filename adds nothing to the size total. A named file missing
        ' after encoding is taken as an encoder failure: the batch is cancelled, queue and
        ' counters cleared, and the encoder command line shown.
        If String.IsNullOrEmpty(TTS(Index).kbwtask.tagFilename) Then
        Else
            If IO.File.Exists(TTS(Index).kbwtask.tagFilename) Then
                stat.audioSizeTotal += CULng(New IO.FileInfo(TTS(Index).kbwtask.tagFilename).Length)
            Else
                Dim args As String = TTS(Index).kbwtask.exe & " " & TTS(Index).kbwtask.arg
                CancelWrite()
                ClearTasks()
                ClearStat()
                MsgBox("Параметры кодирования:" & vbCrLf & args, MsgBoxStyle.Critical, "Ошибка аудио кодирования")
                Return
            End If
        End If
        ' Ratio of source text length to audio seconds, for example 1500 characters over 100
        ' seconds gives 15; skipped when either is zero, so no division by zero occurs.
        If TTS(Index).kbwtask.SourceLen > 0 And audioSeconds > 0 Then
            tRatio.Add(TTS(Index).kbwtask.SourceLen / audioSeconds)
        End If
        stat.audiolenTotal = stat.audiolenTotal.Add(New TimeSpan(0, 0, CInt(audioSeconds)))
        TTS(Index).AudioLen = TimeSpan.Zero
        TTS(Index).TextDone = 0
        TTS(Index).FileSize = 0
        ' The job's characters move from the slot into DoneLen, and within its project from temp
        ' to Done.
        stat.DoneLen += TTS(Index).TextLen
        If ProjProg.ContainsKey(TTS(Index).kbwtask.tagInfo) Then
            With ProjProg(TTS(Index).kbwtask.tagInfo)
                .temp -= CInt(TTS(Index).TextLen)
                .Done += CInt(TTS(Index).TextLen)
            End With
        End If
        Try
            ' The after-encoding command runs hidden and Shell waits for it to exit, so the slot
            ' stays busy until then; if it cannot start, the whole batch is stopped and cleared
            ' and the command and error shown.
            If TTS(Index).kbwtask.CompleteTask <> "" Then Shell(TTS(Index).kbwtask.CompleteTask, AppWinStyle.Hide, True)
        Catch ex As Exception
            Dim cmd As String = TTS(Index).kbwtask.CompleteTask
            CancelWrite()
            ClearTasks()
            ClearStat()
            MsgBox("Команда:" & vbCrLf & cmd &
                   vbCrLf & "Ошибка: " & ex.Message, MsgBoxStyle.Critical, "Ошибка отложенной записи тегов")
            Return
        End Try
        ' The slot is cleared and marked Ready before Writenext, so it can take the next job or
        ' count as idle when none is left; the tick is then re-armed for a progress update.
        TTS(Index).Clear()
        TTS(Index).Ready = True
        Writenext(Index)

        tmr.Enabled = True
    End Sub

    ''' <summary>
    ''' Builds one progress snapshot. Each project's temp is rebuilt from zero as the TextDone sum
    ''' of its running slots, and its percent is (Done + temp) / Length * 100: Length 2000, Done
    ''' 500, temp 500 gives 50. Size, characters and audio length of running slots are added to the
    ''' finished totals only for slots with a non-empty tag.
    ''' </summary>
    Private Sub KBProgress(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmr.Elapsed
        tmr.Enabled = False
        If StopFlag Then Return
        Dim doneTemp As Integer = 0
        Dim bSize As ULong
        Dim bLen As TimeSpan
        For Each proj As ProjStatItem In ProjProg.Values
            proj.temp = 0
        Next
        For i As Integer = 0 To THREADS - 1
            If Not String.IsNullOrEmpty(TTS(i).kbwtask.tagFilename) Then
                If IO.File.Exists(TTS(i).kbwtask.tagFilename) Then
                    TTS(i).FileSize = CULng(New IO.FileInfo(TTS(i).kbwtask.tagFilename).Length)
                End If
            End If

            If Not String.IsNullOrEmpty(TTS(i).kbwtask.tagInfo) Then
                If TTS(i).TextDone > 0 Then
                    With ProjProg(TTS(i).kbwtask.tagInfo)
                        .temp += CInt(TTS(i).TextDone)
                        .PercentComplete = CInt(((.Done + .temp) / .Length) * 100)
                    End With
                End If
                bSize += TTS(i).FileSize
                doneTemp += CInt(TTS(i).TextDone)
                bLen = bLen.Add(TTS(i).AudioLen)
            End If
        Next
        bLen = bLen.Add(stat.audiolenTotal)

        ' Guard against an empty batch; with DoneLen 1000, 250 characters in progress and TotalLen
        ' 5000 the overall progress is 25.
        If stat.TotalLen > 0 Then
            stat.ProgressGlobal = CSng(((stat.DoneLen + doneTemp) / stat.TotalLen) * 100)
        End If

        Dim PrgArgs As New kbwriterProgressArgs
        With PrgArgs
            .ProjProgress = ProjProg
            .ProgressTotal = stat.ProgressGlobal
            .AudioLen = bLen
            .AudioSize = stat.audioSizeTotal + bSize
        End With
        ' With speech progress events on, TTSProgress re-arms the tick; with them off, it is
        ' re-armed here.
        If Not StopFlag Then
            RaiseProgress(PrgArgs)
            If My.Settings.DisableSpeakProgress Then tmr.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Raised as the synthesizer advances through the text; stores the slot's character and audio
    ''' positions and re-arms the tick so KBProgress picks them up. The time is stamped before the
    ''' StopFlag check so the stall check still sees activity.
    ''' </summary>
    Private Sub TTSProgress(Index As Integer, e As Synthesis.SpeakProgressEventArgs)
        TTS(Index).LastUpdateTime = Now 'Timeout check
        If StopFlag Then Return
        Try
            TTS(Index).TextDone = CUInt(e.CharacterPosition)
            TTS(Index).AudioLen = e.AudioPosition
            tmr.Enabled = True
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds a 44-byte PCM WAV header. dLength 2 writes a data size of 2147483602, so the RIFF
    ''' size is 2147483602 + 44 - 8 = 2147483638, still inside Int32; any other value writes data
    ''' size 0 and RIFF size 36. Byte rate and block align come from bits times channels over 8:
    ''' 22050 Hz, 16 bits, 2 channels gives block align 4 and 88200 bytes per second.
    ''' </summary>
    Private Function waveheader(ByVal Samplerate As Integer,
                                ByVal BitsPerSample As Short,
                                ByVal Channels As Short,
                                Optional dLength As Integer = 0) As Byte()
        Dim BYTES(43) As Byte
        Dim STR As New IO.MemoryStream(BYTES)
        Dim BWR As New IO.BinaryWriter(STR)
        Dim pcmsize As Integer
        If dLength = 2 Then pcmsize = 2147483602 Else pcmsize = 0
        Dim chunkSize As Integer = (44 + pcmsize) - 8
        BWR.Write({"R"c, "I"c, "F"c, "F"c}) 'ChunkID 52 49 46 46
        BWR.Write(chunkSize) 'ChunkSize
        BWR.Write({"W"c, "A"c, "V"c, "E"c, "f"c, "m"c, "t"c, " "c}) 'Fotmat 57 41 56 45, Subchunk Label 66 6D 74 20
        BWR.Write(16) 'SubchunkSize
        BWR.Write(CShort(1)) 'AudioFormat
        BWR.Write(Channels)
        BWR.Write(Samplerate)
        BWR.Write(CInt(Samplerate * (CShort(BitsPerSample * Channels) / 8)))
        BWR.Write(CShort(CShort(BitsPerSample * Channels) / 8))
        BWR.Write(BitsPerSample)
        BWR.Write({"d"c, "a"c, "t"c, "a"c})
        BWR.Write(pcmsize)
        BWR.Close()
        STR.Close()
        Return BYTES
    End Function

    ''' <summary>
    ''' Snapshot passed with Progress; ProjProgress is the live dictionary, not a copy.
    ''' </summary>
    Friend Class kbwriterProgressArgs
        Friend ProgressTotal As Single
        Friend AudioLen As TimeSpan
        Friend AudioSize As ULong
        Friend ProjProgress As Dictionary(Of String, ProjStatItem)
    End Class

    ''' <summary>
    ''' One pool slot: a synthesizer plus its current job, pipes and progress counters. Its events
    ''' re-raise the synthesizer's with the slot Index, so one handler in the outer class serves
    ''' every slot.
    ''' </summary>
    Friend Class TTSTask
        Friend kbwtask As kbwriterTask
        Friend TTS As System.Speech.Synthesis.SpeechSynthesizer
        Friend TextLen As UInteger
        Friend TextDone As UInteger
        Friend FileName As String
        Friend PercentComplete As Integer
        Friend AudioLen As TimeSpan
        Friend FileSize As ULong
        Friend Index As Integer
        Friend Event SpeakProgress(Index As Integer, e As Synthesis.SpeakProgressEventArgs)
        Friend Event SpeakCompleted(Index As Integer, e As Synthesis.SpeakCompletedEventArgs)
        Friend EncStream As PipeStream
        Friend SoXstream As PipeStream
        Friend Ready As Boolean = True
        Friend LastUpdateTime As DateTime
        Friend TTSPrompt As Synthesis.Prompt

        Public Sub New(ByVal id As Integer)
            Me.Index = id
            TTS = New System.Speech.Synthesis.SpeechSynthesizer
            AddHandler TTS.SpeakProgress, AddressOf tRaiseProg
            AddHandler TTS.SpeakCompleted, AddressOf tRaiseComplete
        End Sub

        Private Sub tRaiseProg(Sender As Object, e As Synthesis.SpeakProgressEventArgs)
            RaiseEvent SpeakProgress(Me.Index, e)
        End Sub

        Private Sub tRaiseComplete(sender As Object, e As Synthesis.SpeakCompletedEventArgs)
            RaiseEvent SpeakCompleted(Me.Index, e)
        End Sub

        ''' <summary>
        ''' Resets per-job counters and drops the stream references, which OnTTSComplete has closed
        ''' by then; kbwtask stays until Writenext replaces it.
        ''' </summary>
        Friend Sub Clear()
            TextLen = 0
            TextDone = 0
            FileName = ""
            PercentComplete = 0
            AudioLen = TimeSpan.Zero
            FileSize = 0

            EncStream = Nothing
            SoXstream = Nothing
        End Sub
    End Class

    ''' <summary>
    ''' Per-project counts in characters: Length queued, Done finished, temp in progress as of the
    ''' last progress tick, and PercentComplete derived from them.
    ''' </summary>
    Friend Class ProjStatItem
        Friend Length As Integer
        Friend Done As Integer
        Friend temp As Integer
        Friend PercentComplete As Integer
        Sub New(ByVal length As Integer, ByVal done As Integer)
            Me.Length = length
            Me.Done = done
        End Sub
    End Class

End Class
End Namespace
