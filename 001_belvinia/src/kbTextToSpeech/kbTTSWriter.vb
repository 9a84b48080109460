' Speaks queued text blocks to audio files, running up to a set number of TTS workers in parallel
' and reporting progress for the whole job and for each project. Tasks enter through Job.Enqueue,
' which adds their text to the character totals; Start fills each free worker slot, and every
' completion or timeout frees its slot and calls WriteNext to start the next task. Each worker
' sends speech through an optional SoX and VST mixer chain into an encoder pipe, and may mix in a
' shared crossfading music source. A one-shot 250 ms timer, restarted by worker progress events,
' makes ReportProgress combine finished totals with the live worker positions. JobComplete is
' raised after the queue is empty and every slot is cleared, or when the job is cancelled.
Imports System.Text.RegularExpressions
Namespace belvinia.kbTextToSpeech
	Friend Class kbTTSWriter
		Private TTSEngine As String
		Private TTSAPI As kbTTSApi
		Private THREADCOUNT As Integer
		Private FMT As kbTTSFMT
		Private Workers() As kbTTSWorker
		''' <summary>
		''' Per-project totals keyed by ProjKey, filled by TaskAdded and updated as blocks finish;
		''' ReportProgress passes these same objects to listeners.
		''' </summary>
		Friend ProjProgr As New Dictionary(Of String, ProjProgressData)
		Friend Job As New kbWriteJob
		Private SyncObj As Object
		Private DJ As kbSoxAudioSourceCrossfade
		''' <summary>
		''' Set by Cancel so that encoder errors are ignored and JobComplete reports False when the
		''' last worker finishes.
		''' </summary>
		Private _canceled As Boolean = False
		Private outFMT As kbTTSFMT
		Private pls As kbSoxAudioSourceCrossfade.PlayListClass
		''' <summary>
		''' Runs for each Enqueue. Tasks with no ProjKey count only toward the job total; the first
		''' task of a project creates its entry with one TempChars slot per worker.
		''' </summary>
		Private Sub TaskAdded(ByVal Task As kbWriteTask)
			Dim ppd As ProjProgressData
			With Progr
				.TotalChars += Task.Text.Length
			End With
			ppd = Nothing
			If String.IsNullOrEmpty(Task.ProjKey) Then
			ElseIf ProjProgr.TryGetValue(Task.ProjKey, ppd) Then
				ppd.TotalChars += Task.Text.Length
			Else
				ppd = New ProjProgressData(THREADCOUNT)
				ppd.TotalChars = Task.Text.Length
				ProjProgr.Add(Task.ProjKey, ppd)
			End If
			RaiseEvent FileAdded(Task.AudioFile)
		End Sub
		Public Sub New(ByVal Engine As String, ByVal TTSAPI As kbTTSApi, ByVal ttsFmt As kbTTSFMT, ByVal threads As Integer, ByVal syncObject As Object)
			TTSEngine = Engine
			Me.TTSAPI = TTSAPI
			FMT = ttsFmt
			SyncObj = syncObject
			' A thread count of 0 means one worker per CPU thread.
			If threads = 0 Then
				THREADCOUNT = CPUinfo.CPUThreadCount
			Else
				THREADCOUNT = threads
			End If
			ReDim Workers(THREADCOUNT - 1)
			' One-shot timer: each TaskProgress call restarts it, so during steady output
			' ReportProgress runs at most every 250 ms. It raises its event through the
			' synchronizing object.
			ProgressTimer = New Timers.Timer()
			With ProgressTimer
				.Enabled = False
				.AutoReset = False
				.Interval = 250
				.SynchronizingObject = syncObject
			End With
			AddHandler ProgressTimer.Elapsed, AddressOf ReportProgress
			AddHandler Job.ItemAdded, AddressOf TaskAdded
		End Sub
		''' <summary>
		''' Stops every running worker and deletes the audio file it was writing, then raises
		''' JobComplete(False) at once instead of waiting for WriteNext.
		''' </summary>
		Friend Sub Cancel()
			_canceled = True
			RemoveHandler ProgressTimer.Elapsed, AddressOf ReportProgress
			For i As Integer = 0 To THREADCOUNT - 1
				If Workers(i) Is Nothing Then Continue For
				Workers(i).Cancel()
				If IO.File.Exists(Workers(i).Task.AudioFile) Then IO.File.Delete(Workers(i).Task.AudioFile)
				Workers(i).Dispose()
				Workers(i) = Nothing
			Next
			If DJ IsNot Nothing Then DJ.Close()
			RaiseEvent JobComplete(False)
		End Sub
		Friend Sub Start()
			DJ = Nothing
			' The output format starts as the TTS format. The SoX arguments of the first queued
			' task can override the channels and sample rate; for example, "channels 2" sets Ch to
			' 2, and "rate -h 22050" or "rate 48000" sets Hz to 22050 or 48000.
			outFMT = New kbTTSFMT(FMT.Hz, FMT.Bt, FMT.Ch)
			If Job.Count > 0 Then
				Dim m As Match = Regex.Match(Job.Peek.SoxArg, "(?<=channels\ )\d")
				If m.Success Then
					outFMT.Ch = Val(m.Value)
				End If
				m = Regex.Match(Job.Peek.SoxArg, "(?<=rate\ (-[qlmhv]\ )?)\d+")
				If m.Success Then
					outFMT.Hz = Val(m.Value)
				End If
			End If
			If settings.Audio.EnableDSP And settings.Audio.SoX.Mixer.Enabled And Not String.IsNullOrEmpty(settings.Audio.SoX.Mixer.PLayList) Then
				pls = New kbSoxAudioSourceCrossfade.PlayListClass
				pls.PlayListString = settings.Audio.SoX.Mixer.PLayList
				pls.Shuffle = settings.Audio.SoX.Mixer.Shuffle
				' In single-stream mode all tasks share one crossfade source, so only one worker
				' runs and the music continues across files.
				If settings.Audio.SoX.Mixer.SingleStream Then
					THREADCOUNT = 1
					DJ = New kbSoxAudioSourceCrossfade
					DJ.FMT = outFMT.Clone
					DJ.FMT.Bt = IIf(settings.Audio.FloatProcessing, 32, 16)
					DJ.FadeTime = settings.Audio.SoX.Mixer.CrossFade
					DJ.FX = settings.Audio.SoX.Mixer.FX
					DJ.PlayList = pls
				End If
			End If
			_canceled = False
			' bterm stays True only if every slot was empty or finished; then the ETA timer
			' restarts from zero. Slots with status 0 or 1 keep running and are left alone.
			Dim bterm As Boolean = True
			For i As Integer = 0 To THREADCOUNT - 1
				If Workers(i) Is Nothing OrElse Workers(i).Status = 2 Then
					WriteNext(i)
				Else
					bterm = False
				End If
			Next
			If bterm Then
				ETA.StopAndReset()
				ETA.Start()
			End If
		End Sub
		''' <summary>
		''' With tasks queued, this gives the slot a fresh worker and the next task. With the queue
		''' empty, it returns while any other slot still holds a worker, so only the last worker to
		''' finish raises JobComplete.
		''' </summary>
		Private Sub WriteNext(ByRef WorkerID As Integer)
			If Job.Count > 0 Then
				If pls IsNot Nothing Then
					' Outside single-stream mode each task gets its own crossfade source; in
					' single-stream mode the source made in Start is reused.
					If DJ Is Nothing OrElse Not settings.Audio.SoX.Mixer.SingleStream Then
						DJ = New kbSoxAudioSourceCrossfade
						DJ.FMT = outFMT.Clone
						DJ.FMT.Bt = IIf(settings.Audio.FloatProcessing, 32, 16)
						DJ.FadeTime = settings.Audio.SoX.Mixer.CrossFade
						DJ.FX = settings.Audio.SoX.Mixer.FX
						DJ.PlayList = pls
					End If
				End If
				Workers(WorkerID) = New kbTTSWorker(TTSEngine, TTSAPI, FMT, WorkerID, SyncObj)
				Dim wt As kbWriteTask = Job.Dequeue
				wt.Mixstream = DJ
				Workers(WorkerID).Task = wt
				AddHandler Workers(WorkerID).onComplete, AddressOf TaskComplete
				AddHandler Workers(WorkerID).onProgress, AddressOf TaskProgress
				AddHandler Workers(WorkerID).onTimeOut, AddressOf TaskTimeOut
				AddHandler Workers(WorkerID).EncError, AddressOf TaskErr
				Workers(WorkerID).Go()
				' Reports 0 % at once; ReportProgress supplies later percentages.
				RaiseEvent FileProgress(Workers(WorkerID).Task.AudioFile, 0)
			Else
				For i As Integer = 0 To THREADCOUNT - 1
					If Workers(i) IsNot Nothing Then Exit Sub
				Next
				RemoveHandler ProgressTimer.Elapsed, AddressOf ReportProgress
				If DJ IsNot Nothing Then DJ.Close()
				RaiseEvent JobComplete(Not _canceled)
			End If
		End Sub
		''' <summary>
		''' Encoder write errors run on the synchronizing object's thread: they stop the write form
		''' and show the executable, arguments and message in a modal dialog.
		''' </summary>
		Private Sub TaskErr(ByVal Exe As String, ByVal Arg As String, ByVal Msg As String)
			If _canceled Then Exit Sub
			SyncLock SyncObj
				SyncObj.invoke((Sub()
									frmWrite.StopWrite(True)
									Dim dlg As New frmEncErr
									dlg.TextBox1.Text = Msg
									dlg.TextBox2.Text = Exe
									dlg.TextBox3.Text = Arg
									dlg.ShowDialog(frmWrite)
									dlg.Dispose()
								End Sub))
			End SyncLock
		End Sub
		''' <summary>
		''' Handlers are removed first so the disposed worker raises nothing more. A failed file is
		''' deleted but still reported through FileComplete with its size and length. FileComplete
		''' is raised before Dispose because it reads the worker's size and length.
		''' </summary>
		Private Sub TaskComplete(ByVal Worker As kbTTSWorker, ByVal Success As Boolean, ByVal WrittenAudioLen As TimeSpan)
			RemoveHandler Worker.onComplete, AddressOf TaskComplete
			RemoveHandler Worker.onProgress, AddressOf TaskProgress
			RemoveHandler Worker.onTimeOut, AddressOf TaskTimeOut
			Dim wNr As Integer = Worker.ID
			If Success Then
				TaskUpdProgr(Worker)
				Dim spwr As Single = Worker.WrittenLength.TotalSeconds / 1000
				' A ratio of SourceLen to spwr is added to modMisc.tRatio only when SourceLen is
				' positive and spwr is over 60.
				If Worker.Task.SourceLen > 0 AndAlso spwr > 60 Then
					Dim spro As Double = Worker.Task.SourceLen / spwr
					modMisc.tRatio.Add(spro)
				End If
			Else
				If IO.File.Exists(Worker.Task.AudioFile) Then IO.File.Delete(Worker.Task.AudioFile)
			End If
			RaiseEvent FileComplete(Worker.Task.AudioFile, Worker.Task.ProjKey, Worker.Task.BlockIndex, Worker.Task.SourceLen, Worker.WrittenFileSize, Worker.WrittenLength)
			Worker.Dispose()
			' The slot must be cleared before WriteNext, or the "all slots empty" test for job
			' completion could never pass.
			Workers(wNr) = Nothing
			WriteNext(wNr)
			' If no progress timer is pending, totals are reported right away so the finished
			' block shows up.
			If Not ProgressTimer.Enabled Then
				ReportProgress(ProgressTimer, Nothing)
			End If
		End Sub
		''' <summary>
		''' Adds a finished block to the job and project totals. The project's TempChars slot is
		''' reset so ReportProgress does not count the block's characters both as written and as in
		''' progress.
		''' </summary>
		Private Sub TaskUpdProgr(ByVal Worker As kbTTSWorker)
			With Progr
				.WrittenChars += Worker.Task.Text.Length
				.WrittenAudio += Worker.WrittenLength
				.WrittenMB += Worker.WrittenFileSize
				If Not String.IsNullOrEmpty(Worker.Task.PostCommand) Then
					' The post command waits for completion: it runs visibly with no time limit
					' for a custom codec that reads stderr, and otherwise runs hidden with a 10000
					' ms timeout.
					Dim ncs As Boolean = settings.Audio.Codec = kbSettingsElements.Codec.Custom And settings.Audio.Custom.ReadStdErr
					If ncs Then
						Shell(Worker.Task.PostCommand, vbNormalFocus, True)
					Else
						Shell(Worker.Task.PostCommand, vbHide, True, 10000)
					End If
				End If
				Dim ppd As ProjProgressData = Nothing
				If Not String.IsNullOrEmpty(Worker.Task.ProjKey) AndAlso ProjProgr.TryGetValue(Worker.Task.ProjKey, ppd) Then
					ppd.TempChars(Worker.ID) = 0
					ppd.WrittenChars += Worker.Task.Text.Length
				End If
			End With
		End Sub
		''' <summary>
		''' Timeout modes: 1 deletes the partial file and puts the task back at the front of the
		''' queue; 3 deletes the file but counts the block as done; 2 keeps the file and counts it.
		''' Other modes just release the slot.
		''' </summary>
		Private Sub TaskTimeOut(ByVal Worker As kbTTSWorker, ByVal TOmode As Integer)
			RemoveHandler Worker.onComplete, AddressOf TaskComplete
			RemoveHandler Worker.onProgress, AddressOf TaskProgress
			RemoveHandler Worker.onTimeOut, AddressOf TaskTimeOut
			Dim wNr As Integer = Worker.ID
			RaiseEvent FileWriteTimeOut(Worker.Task.AudioFile, TOmode)
			If TOmode = 1 Then
				If IO.File.Exists(Worker.Task.AudioFile) Then IO.File.Delete(Worker.Task.AudioFile)
				' Insert does not raise ItemAdded, so a retried block is not added to the
				' character totals again.
				Job.Insert(Worker.Task)
			ElseIf TOmode = 3 Then
				If IO.File.Exists(Worker.Task.AudioFile) Then IO.File.Delete(Worker.Task.AudioFile)
				TaskUpdProgr(Worker)
			ElseIf TOmode = 2 Then
				TaskUpdProgr(Worker)
			End If
			Worker.Dispose()
			Workers(wNr) = Nothing
			WriteNext(wNr)
		End Sub
		Private Sub TaskProgress(ByVal Worker As kbTTSWorker, ByVal PropgressInfo As kbTTSProgressInfo)
			ProgressTimer.Start()
		End Sub
		Friend Event FileAdded(ByVal FileName As String)
		Friend Event FileProgress(ByVal FileName As String, ByVal FileProgress As Integer)
		Friend Event FileComplete(ByVal FileName As String, ByVal ProjKey As String, ByVal BlockIndex As Integer, ByVal SourceLen As Integer, ByVal Bytes As Long, ByVal time As TimeSpan)

		Friend Event JobProgress(ByVal e As JobProgressData)
		Friend Event JobComplete(ByVal Success As Boolean)

		Friend Event FileWriteTimeOut(ByVal Filename As String, ByVal e As Integer)

		''' <summary>
		''' True while tasks are queued or any worker has status below 2 (not started or still
		''' speaking).
		''' </summary>
		Friend ReadOnly Property Active() As Boolean
			Get
				If Job.Count > 0 Then Return True
				For i As Integer = 0 To THREADCOUNT - 1
					If Workers(i) IsNot Nothing AndAlso Workers(i).Status < 2 Then Return True
				Next
				Return False
			End Get
		End Property

		''' <summary>
		''' Owns one task's output chain: the synthesizer writes to FirstStream, which is SoX, the
		''' VST mixer or the encoder pipe. The encoder writes to FileStream in FullPipe mode;
		''' otherwise the encoder writes its own output. Status values are -1 new, 0 task set, 1
		''' speaking, 2 complete and 3 cancelled.
		''' </summary>
		Private Class kbTTSWorker
			Implements IDisposable
			Friend TTS As IkbTTSSynth
			Private _Task As kbWriteTask
			Friend ID As Integer
			Private EncStream As PipeStream
			Private FirstStream As IO.Stream
			Private FileStream As IO.FileStream
			Private FMT As kbTTSFMT
			Private _status As Integer = -1
			Private TimeOutTMR As Timers.Timer
			Private TimeOutMode As Integer
			Friend Mix As kbAudioVSTmixer
			Friend sox As kbAudioSoX
			Private SyncObj As Object
			Public Sub New(ByVal Engine As String, ByVal TTSAPI As kbTTSApi, ByVal ttsFmt As kbTTSFMT, ByVal ID As Integer, ByVal syncObject As Object)
				' The DotNET API chooses kbTTSDotNet; every other value chooses kbTTSSpeechLib.
				If TTSAPI = kbTTSApi.DotNET Then
					TTS = New kbTTSDotNet
				Else
					TTS = New kbTTSSpeechLib
				End If
				SyncObj = syncObject
				FMT = ttsFmt
				Me.ID = ID
				TTS.Format = ttsFmt
				TTS.SetVoice(Engine)
				AddHandler TTS.Progress, AddressOf TTS_Progres
				AddHandler TTS.Complete, AddressOf TTS_Complete
				TimeOutMode = settings.TTS.Timeout.Mode
				' The timer is created whenever the configured mode is above 0, but TimeOutMode 0
				' keeps it from being started or stopped.
				If settings.TTS.DisableSpeakProgress Then TimeOutMode = 0
				If settings.TTS.Timeout.Mode > 0 Then
					TimeOutTMR = New System.Timers.Timer
					With TimeOutTMR
						.Enabled = False
						.AutoReset = False
						.Interval = settings.TTS.Timeout.Seconds * 1000
						.SynchronizingObject = syncObject
					End With
					AddHandler TimeOutTMR.Elapsed, AddressOf TimeOut
				End If
			End Sub
			Private Sub TimeOut(sender As Object, e As Timers.ElapsedEventArgs)
				TimeOutTMR.Stop()
				' A tick handled long after it fired, for example 45 s late on a 30 s interval,
				' means the event was delayed and not that speech stalled, so the wait starts
				' over.
				If (Now - e.SignalTime).TotalSeconds > (TimeOutTMR.Interval / 1000) Then
					TimeOutTMR.Start()
					Exit Sub
				End If
				TTS.Status.TimeoutCount += 1
				' Canceled first, so the output is closed before the handler deletes or keeps it
				' and disposes this worker.
				Cancel()
				RaiseEvent onTimeOut(Me, TimeOutMode)
			End Sub
			''' <summary>
			''' Setting oops makes Cancel dispose the encoder pipe without closing it.
			''' </summary>
			Private Sub EncErr()
				oops = True
				RaiseEvent EncError(Task.CodecEXE, Task.CodecArg, EncStream.errData)
			End Sub
			''' <summary>
			''' Setting the task builds the whole output chain and leaves the worker at status 0.
			''' The task must be set before Go.
			''' </summary>
			Friend Property Task As kbWriteTask
				Set(ByVal value As kbWriteTask)
					_Task = value
					If _Task.FullPipe Then
						' In FullPipe mode this code creates the file, and an ID3v2 tag is written
						' before any encoder output so it sits at the start of the file.
						FileStream = New IO.FileStream(_Task.AudioFile, IO.FileMode.Create, IO.FileAccess.Write)
						If _Task.Id3tag IsNot Nothing AndAlso _Task.Id3tag.EnableID3V2 Then
							_Task.Id3tag.WriteID3V2(FileStream)
						End If
						EncStream = New PipeStream(_Task.CodecEXE, _Task.CodecArg, FileStream, _Task.StdErr, 16384, settings.Performance.PriorityAudioComp)
					Else
						EncStream = New PipeStream(_Task.CodecEXE, _Task.CodecArg, _Task.StdErr, settings.Performance.PriorityAudioComp)
					End If
					AddHandler EncStream.WriteError, AddressOf EncErr
					' outF follows the format through each stage (TTS, SoX output, mixer output),
					' so the WAV header and WrittenLength use the format the encoder receives.
					outF = FMT.Clone
					If settings.Audio.EnableDSP Then
						sox = New kbAudioSoX(_Task.SoxArg, FMT, settings.Audio.SoX.BufferLen, settings.Audio.SoX.BufferLen, settings.Audio.FloatProcessing, False, settings.Performance.PrioritySox)
						outF = sox.OutputFormat.Clone
						Mix = New kbAudioVSTmixer(outF, False)
						Mix.mix16bit = Not settings.Audio.FloatProcessing
						If settings.Audio.FloatProcessing Then
							Mix.VoicePlugins.AddFromString(settings.Audio.VST.VSTvoice)
							Mix.MusicPlugins.AddFromString(settings.Audio.VST.VSTdj)
							Mix.MasterPlugins.AddFromString(settings.Audio.VST.VSTmaster)
						End If
						If sox IsNot Nothing Then
							sox.OutStream = Mix
							sox.Start()
							FirstStream = sox
						Else
							FirstStream = Mix
						End If
						Mix.OutStream = EncStream
						Mix.Mixstream = _Task.Mixstream
						Mix.MixGain = settings.Audio.SoX.Mixer.Gain
						outF = Mix.OutputFormat.Clone
						If _Task.Mixstream IsNot Nothing Then
							' Removing before adding means this worker holds at most one NextTrack
							' subscription, even if Task is set again.
							RemoveHandler _Task.Mixstream.NextTrack, AddressOf NextQue
							If settings.Audio.SoX.Mixer.CueLog Then
								que = New IO.StreamWriter(ChangeExtension(_Task.AudioFile, "cue"), False, System.Text.Encoding.Default)
								que.WriteLine("PERFORMER " & Chr(34) & "BelviNia" & Chr(34))

								Dim fext As String = IO.Path.GetExtension(Task.AudioFile).Replace(".", "").ToUpper
								' The cue FILE type is MP3 for .mp3 output and WAVE for any other
								' extension.
								If fext <> "MP3" Then
									fext = "WAVE"
								End If
								que.WriteLine("FILE " & Chr(34) & IO.Path.GetFileName(Task.AudioFile) & Chr(34) & " " & fext)
								' Writes the track already playing at the start, at position
								' 00:00:00.
								NextQue(_Task.Mixstream.CurrentFile)
								AddHandler _Task.Mixstream.NextTrack, AddressOf NextQue
							End If
						End If
					Else
						FirstStream = EncStream
					End If
					If _Task.CodecStdinFormat > 0 Then
						' Encoders that read WAV from stdin get a 44-byte 16-bit header first.
						' WrittenLength and TTS_Complete subtract these 44 bytes again.
						Dim head As Byte() = WAVheader.Create(outF.Hz, 16, outF.Ch, _Task.CodecStdinFormat)
						EncStream.Write(head, 0, 44)
					End If
					' The intro is queued before the synthesizer gets its output stream.
					If Mix IsNot Nothing Then Mix.PlayIntro()
					TTS.SetOutput(FirstStream)
					_status = 0
				End Set
				Get
					Return _Task
				End Get
			End Property
			''' <summary>
			''' Adds a cue TRACK whose index is the audio written so far, so each music track is
			''' marked where it begins in the speech. Track numbers have two digits, and write
			''' errors are ignored.
			''' </summary>
			Private Sub NextQue(ByVal ff As String)
				If que Is Nothing Then Exit Sub
				If String.IsNullOrEmpty(ff) Then Exit Sub
				Try
					quetrack += 1
					que.WriteLine("  TRACK " & quetrack.ToString("00") & " AUDIO")
					que.WriteLine("    TITLE " & Chr(34) & ff & Chr(34))
					Dim sog As TimeSpan = WrittenLength
					' Minutes come from TotalMinutes, so they can exceed 59; the last field is
					' frames, 75 a second. For example, 75 min 3.5 s gives "75:03:37".
					que.WriteLine("    INDEX 01 " & Int(sog.TotalMinutes).ToString("00") & sog.ToString("\:ss\:") & (sog.Milliseconds * 75 \ 1000).ToString("00"))
				Catch ex As Exception
				End Try
			End Sub
			''' <summary>
			''' The timeout timer starts after Speak is called, and every progress event restarts
			''' it, so it measures time without progress.
			''' </summary>
			Friend Sub Go()
				_status = 1
				_canceled = False
				TTS.Speak(_Task.Text, _Task.IsXML)
				If TimeOutMode > 0 Then
					TimeOutTMR.Start()
				End If
			End Sub
			''' <summary>
			''' Tears down the timer, synthesizer, cue log and streams, then sets status 3. After an
			''' encoder error (oops), the pipe is disposed without Close and the mixer is left as it
			''' is.
			''' </summary>
			Friend Sub Cancel()
				If TimeOutMode > 0 Then
					TimeOutTMR.Stop()
					RemoveHandler TimeOutTMR.Elapsed, AddressOf TimeOut
					TimeOutTMR.Dispose()
				End If
				If TTS IsNot Nothing Then
					RemoveHandler TTS.Progress, AddressOf TTS_Progres
					RemoveHandler TTS.Complete, AddressOf TTS_Complete
					TTS.Cancel()
					TTS.Dispose()
					TTS = Nothing
				End If
				If que IsNot Nothing Then
					que.Close()
					que = Nothing
				End If
				If oops Then
					If sox IsNot Nothing Then
						sox.Close()
						sox.Dispose()
						sox = Nothing
					End If
					If EncStream IsNot Nothing Then
						EncStream.Dispose()
						EncStream = Nothing
					End If
					If FileStream IsNot Nothing Then
						' The file length is saved before closing so WrittenFileSize can still
						' report it.
						FStreamLen = FileStream.Length
						FileStream.Close()
						FileStream.Dispose()
						FileStream = Nothing
					End If
				Else
					If sox IsNot Nothing Then
						sox.Close()
						sox.Dispose()
						sox = Nothing
					End If
					If EncStream IsNot Nothing Then
						EncStream.Close()
						EncStream.Dispose()
						EncStream = Nothing
					End If
					If FileStream IsNot Nothing Then
						FStreamLen = FileStream.Length
						FileStream.Close()
						FileStream.Dispose()
						FileStream = Nothing
					End If
					If Mix IsNot Nothing Then
						Mix.Close()
						Mix.Dispose()
						Mix = Nothing
					End If
				End If
				_status = 3
			End Sub
			Private oops As Boolean = False
			Private outF As kbTTSFMT
			Private que As IO.StreamWriter
			Private quetrack As Integer
			''' <summary>
			''' Size comes from the first source available: the length saved when the file was
			''' closed (-1 until then), the open FileStream, a cached FileInfo refreshed on each
			''' read, or a new FileInfo if the file exists. Otherwise it returns 0.
			''' </summary>
			Friend ReadOnly Property WrittenFileSize() As Long
				Get
					If FStreamLen >= 0 Then Return FStreamLen
					If FileStream IsNot Nothing Then Return FileStream.Length
					If _fileinfo IsNot Nothing Then
						_fileinfo.Refresh()
						Return _fileinfo.Length
					End If
					If IO.File.Exists(Task.AudioFile) Then
						_fileinfo = New IO.FileInfo(Task.AudioFile)
						Return _fileinfo.Length
					End If
					Return 0
				End Get
			End Property
			''' <summary>
			''' Bytes sent to the encoder, minus any 44-byte header, divided by outF.ABPS. For
			''' example, 88244 bytes with a header and ABPS 44100 give 88200 / 44100 = 2 s.
			''' </summary>
			Friend ReadOnly Property WrittenLength() As TimeSpan
				Get
					If EncStream Is Nothing Then Return TimeSpan.Zero
					Dim sec As Double = EncStream.Length
					If _Task.CodecStdinFormat > 0 Then
						sec = sec - 44
					End If
					If sec <= 0 Then Return TimeSpan.Zero
					sec = sec / outF.ABPS
					Dim millis As Double = (sec - Int(sec)) * 1000
					Dim Brazil As New TimeSpan(0, 0, 0, Int(sec), Int(millis))
					Return Brazil
				End Get
			End Property
			Private _canceled As Boolean = False
			Private FStreamLen As Long = -1
			''' <summary>
			''' Length starts at Integer.MaxValue so the percentage in ReportProgress stays near 0
			''' until the first progress event.
			''' </summary>
			Private _progress As New kbTTSProgressInfo With {.AudioLength = TimeSpan.Zero, .Length = Integer.MaxValue, .Position = 0}
			Friend ReadOnly Property Progress As kbTTSProgressInfo
				Get
					Return _progress
				End Get
			End Property
			Friend Event onProgress(ByVal Worker As kbTTSWorker, ByVal PropgressInfo As kbTTSProgressInfo)
			''' <summary>
			''' Each progress event restarts the timeout window.
			''' </summary>
			Private Sub TTS_Progres(ByVal e As kbTTSProgressInfo)
				If TimeOutMode > 0 Then TimeOutTMR.Stop()
				_progress = e
				RaiseEvent onProgress(Me, e)
				If TimeOutMode > 0 Then TimeOutTMR.Start()
			End Sub
			Friend Event onComplete(ByVal Worker As kbTTSWorker, ByVal Success As Boolean, ByVal WrittenAudioLen As TimeSpan)
			Friend Event onTimeOut(ByVal Worker As kbTTSWorker, ByVal TimeOutMode As Integer)
			''' <summary>
			''' Order matters here. SoX is closed first so its remaining audio reaches the mixer,
			''' then the outro plays, and then the encoder is closed. An ID3v1 tag is appended only
			''' after the encoder output ends, and the file length is saved before the stream is
			''' released.
			''' </summary>
			Private Sub TTS_Complete(ByVal Success As Boolean)
				If TimeOutMode > 0 Then
					TimeOutTMR.Stop()
					RemoveHandler TimeOutTMR.Elapsed, AddressOf TimeOut
					TimeOutTMR.Dispose()
				End If
				RemoveHandler TTS.Progress, AddressOf TTS_Progres
				RemoveHandler TTS.Complete, AddressOf TTS_Complete
				If sox IsNot Nothing Then
					sox.Close()
					sox.Dispose()
					sox = Nothing
				End If
				If Mix IsNot Nothing Then
					Mix.PlayOutro()
					' In single-stream mode the music source is shared with later tasks, so only
					' the writer closes it.
					If Not settings.Audio.SoX.Mixer.SingleStream AndAlso Mix.Mixstream IsNot Nothing Then
						Mix.Mixstream.Close()
					End If
				End If
				If que IsNot Nothing Then
					que.Close()
					que = Nothing
				End If
				If EncStream IsNot Nothing Then
					EncStream.Close()
				End If
				If Task.FullPipe Then
					If Task.Id3tag IsNot Nothing AndAlso Task.Id3tag.EnableID3V1 Then
						Task.Id3tag.WriteID3V1(FileStream)
					End If
					FStreamLen = FileStream.Length
					FileStream.Close()
					FileStream.Dispose()
					FileStream = Nothing
				End If
				Dim sec As Double = EncStream.Length
				If _Task.CodecStdinFormat > 0 Then
					sec = sec - 44
				End If
				sec = sec / outF.ABPS
				' The duration passed to onComplete has whole seconds only.
				Dim Brazil As New TimeSpan(0, 0, sec)
				RaiseEvent onComplete(Me, Success, Brazil)
				_status = 2
			End Sub
			Friend ReadOnly Property Status() As Integer
				Get
					Return _status
				End Get
			End Property
			Private _fileinfo As IO.FileInfo
			Public Event EncError(ByVal Exe As String, ByVal Arg As String, ByVal Msg As String)
#Region "IDisposable Support"
			Private disposedValue As Boolean

			''' <summary>
			''' Closing FirstStream, the head of the chain, is the only stream cleanup done here.
			''' </summary>
			Protected Overridable Sub Dispose(ByVal disposing As Boolean)
				If Not Me.disposedValue Then
					If disposing Then
						If TTS IsNot Nothing Then TTS.Dispose()
						If FirstStream IsNot Nothing Then
							FirstStream.Close()
							FirstStream.Dispose()
						End If
					End If
				End If
				Me.disposedValue = True
			End Sub

			Public Sub Dispose() Implements IDisposable.Dispose
				Dispose(True)
				GC.SuppressFinalize(Me)
			End Sub
#End Region

		End Class
		Friend Class ProjProgressData
			Friend TotalChars As UInt32
			Friend WrittenChars As UInt32
			''' <summary>
			''' Characters spoken so far by the block in progress on each worker slot, indexed by
			''' worker ID and reset when the block finishes.
			''' </summary>
			Friend TempChars() As UInt32
			Public Sub New(ByVal thrC As Integer)
				ReDim TempChars(thrC - 1)
			End Sub
		End Class
		Friend Class JobProgressData
			Public Progress As Double
			Public TimeElapsed As TimeSpan
			Public TimeRemaining As TimeSpan
			Public TimeEstimated As TimeSpan
			Public AudioLen As TimeSpan
			Public AudioSize As Long
			Public AudioBitrate As Integer
			Public WriteSpeed As Single
			Public ProjStates As Dictionary(Of String, ProjProgressData)
		End Class
		Private ProgressTimer As Timers.Timer
		Private Class ProgressData
			Friend TotalChars As UInt32
			Friend WrittenChars As UInt32
			Friend WrittenAudio As TimeSpan
			Friend WrittenMB As Long
		End Class
		Private Progr As New ProgressData
		Private ETA As New ETAtimer With {.TargetValue = 1, .WindowDuration = New TimeSpan(0, 1, 0)}
		''' <summary>
		''' Progress is the written characters plus each worker's current position, divided by all
		''' queued characters and limited to 0–1. For example, 500 written plus 250 in progress out
		''' of 1000 gives 0.75. NaN, which comes from 0/0 when nothing is queued, becomes 0.
		''' </summary>
		Private Sub ReportProgress(ByVal sender As Object, ByVal e As Timers.ElapsedEventArgs)
			ProgressTimer.Stop()
			Dim jpd As New JobProgressData
			Dim WrittenChars As UInt32
			WrittenChars = Progr.WrittenChars
			jpd.AudioSize = Progr.WrittenMB
			jpd.AudioLen = Progr.WrittenAudio
			jpd.ProjStates = New Dictionary(Of String, ProjProgressData)
			For i As Integer = 0 To THREADCOUNT - 1
				If Workers(i) Is Nothing Then Continue For
				WrittenChars += Workers(i).Progress.Position
				jpd.AudioLen += Workers(i).WrittenLength
				jpd.AudioSize += Workers(i).WrittenFileSize
				Dim fp As Integer = (Workers(i).Progress.Position / Workers(i).Progress.Length) * 100
				RaiseEvent FileProgress(Workers(i).Task.AudioFile, fp)
				Dim ppd As ProjProgressData = Nothing
				If Not String.IsNullOrEmpty(Workers(i).Task.ProjKey) AndAlso ProjProgr.TryGetValue(Workers(i).Task.ProjKey, ppd) Then
					ppd.TempChars(i) = Workers(i).Progress.Position
					If Not jpd.ProjStates.ContainsKey(Workers(i).Task.ProjKey) Then
						jpd.ProjStates.Add(Workers(i).Task.ProjKey, ppd)
					End If
				End If
			Next
			Dim val As Double = WrittenChars / Progr.TotalChars
			If val > 1 Then
				val = 1
			ElseIf val < 0 Then
				val = 0
			ElseIf Double.IsNaN(val) Then
				val = 0
			End If
			ETA.Mark(val)
			jpd.Progress = val
			jpd.TimeElapsed = ETA.Elapsed
			jpd.TimeEstimated = ETA.Estimated
			jpd.TimeRemaining = ETA.Remaining
			' WriteSpeed is seconds of audio written per second of elapsed time.
			jpd.WriteSpeed = jpd.AudioLen.Ticks / jpd.TimeElapsed.Ticks
			If jpd.AudioLen.TotalSeconds > 0 Then
				' Bytes per second divided by 125 gives kbit/s; 1,000,000 bytes over 62.5 s is
				' 16000 B/s, or 128.
				jpd.AudioBitrate = jpd.AudioSize / jpd.AudioLen.TotalSeconds / 125
			End If
			RaiseEvent JobProgress(jpd)
		End Sub

		Friend Class kbWriteTask
			Friend Mixstream As kbSoxAudioSourceCrossfade
			Friend Text As String
			Friend IsXML As Boolean
			Friend SourceLen As Integer
			Friend AudioFile As String
			Friend CodecEXE As String
			Friend CodecArg As String
			Friend CodecStdinFormat As Integer
			Friend FullPipe As Boolean
			Friend Id3tag As kbID3TAG.id3tag
			Friend SoxArg As String
			Friend PostCommand As String
			Friend ProjKey As String
			''' <summary>
			''' -1 until a block index is assigned.
			''' </summary>
			Friend BlockIndex As Integer = -1
			Friend StdErr As Boolean
			Private shortFn As String
			''' <summary>
			''' The file name is worked out on the first read and cached.
			''' </summary>
			Friend ReadOnly Property ShortFileName As String
				Get
					If String.IsNullOrEmpty(shortFn) Then
						shortFn = IO.Path.GetFileName(AudioFile)
					End If
					Return shortFn
				End Get
			End Property
		End Class

		''' <summary>
		''' FIFO queue whose Enqueue raises ItemAdded for progress totals. Insert and Clear skip the
		''' event.
		''' </summary>
		Friend Class kbWriteJob
			Inherits Queue(Of kbWriteTask)
			Public Event ItemAdded(ByVal Item As kbWriteTask)
			''' <summary>
			''' Queue(Of T) cannot add at the front, so the queue is emptied and rebuilt with the
			''' new item first.
			''' </summary>
			Public Sub Insert(ByVal item As kbWriteTask)
				Dim items As kbWriteTask() = ToArray()
				MyBase.Clear()
				MyBase.Enqueue(item)
				For Each it As kbWriteTask In items
					MyBase.Enqueue(it)
				Next
			End Sub
			Public Shadows Sub Enqueue(ByVal item As kbWriteTask)
				MyBase.Enqueue(item)
				RaiseEvent ItemAdded(item)
			End Sub
			Public Shadows Sub Clear()
				MyBase.Clear()
			End Sub
		End Class

	End Class
End Namespace
