' Builds and runs the form's audio-writing jobs: writeProj turns a project's selected blocks into
' encoder tasks, queues them on the shared KBW writer and can start it. The writer reports back
' through the handlers attached when it is created; KBW_JobComplete resets project states, tray
' and taskbar progress, updates the speech-rate average from tRatio, then runs the success-only
' follow-ups. LastFolder and LastPlayList are set during writeProj and read at completion. KBW is
' created lazily and set to Nothing when a job ends, so each new job gets a writer built from the
' settings current at that time.
Imports System.IO
Imports belvinia.TextProcessing
Imports belvinia.kbTextToSpeech
Imports belvinia.kbID3TAG
Imports belvinia.kbSettingsElements
Imports belvinia.SettingsContainer

Namespace belvinia
Partial Friend Class frmWrite
    Inherits Form

    ''' <summary>
    ''' Runs when the writer finishes. State is reset first, UI progress second and statistics
    ''' third; the dialog, follow-up command and shutdown action come last so that they see a fully
    ''' idle form.
    ''' </summary>
    Private Sub KBW_JobComplete(ByVal Success As Boolean)
        SaveWrittenStat()
        ListStat.Items.Clear()
        ' Dropping the writer makes the next writeProj build a new kbTTSWriter and attach the
        ' handlers again.
        KBW = Nothing
        ' Every project still marked Writing returns to Ready with zero progress, whether the job
        ' succeeded or not.
        For Each Pr As kbProject In kbLibrary.Libb.Values
            If Pr.status = kbProject.ProjectStatus.Writing Then
                Pr.status = kbProject.ProjectStatus.Ready
                Pr.Progress = 0
            End If
        Next
        ListView1.Refresh()

        btnStop.Enabled = False

        ' A value outside 0..100 makes TrayProgress show the idle icon.
        TrayProgress(-1)

        Dim tLen As Double 'Общее время записанных текстов
        If Success Then
            ProgressBar2.Value = ProgressBar2.Maximum
            FlashTaskBar()
        Else
            ProgressBar2.Value = 0
            Try
                ' On failure the taskbar progress is cleared. On success the bar is left full and
                ' FlashTaskBar is called instead.
                If w7tb.Supported Then w7tb.ProgressState(Win7TaskBar.TBPFLAG.TBPF_NOPROGRESS)
            Catch ex As Exception

            End Try
        End If
        LTimeRemaining.Text = "00:00:00"

        Try
            ' The stored speed is the mean of the collected ratios, e.g. entries 10 and 14 give 24
            ' / 2 = 12. Clearing the list keeps the next job's average separate. The Count check
            ' prevents a division by zero.
            If tRatio.Count > 0 Then
                For Each n In tRatio
                    tLen += n
                Next
                Settings.TTS.AverageCharsPerSecond = tLen / tRatio.Count
                tRatio.Clear()
            End If
        Catch ex As Exception
        End Try

        PreventSleep.SetState("write", PreventSleep.TaskState.Idle)
        ' The balloon, completion dialog, follow-up command and shutdown action
        ' all run only after a successful job.
        If Not Success Then Return
        If Settings.TrayNotify And Settings.ShowInTray Then TrayIcon.ShowBalloonTip(1000, "BelviNia", "Запись аудиофайлов завершена", ToolTipIcon.Info)
        If aa.ShowMsg Then
            If Me.WindowState = FormWindowState.Minimized Then Me.WindowState = FormWindowState.Normal
            Me.Activate()
            ' Both folder choices ignore a failure to launch the target.
            Select Case frmComplete.ShowCompleteDialog(Me)
                Case kbCompleteResult.OpenFolder : Try : Process.Start(Settings.Write.OutputFolder) : Catch ex As Exception : End Try
                Case kbCompleteResult.OpenLastFolder : Try : Process.Start(LastFolder) : Catch ex As Exception : End Try
            End Select
        End If
        ' RunCmd 1 opens the output folder, 2 the last written folder and 3 the last playlist.
        ' Value 4 runs auto.cmd from the application folder. Any other value does nothing.
        If aa.RunCmd = 1 Then
            Try : Process.Start(Settings.Write.OutputFolder) : Catch ex As Exception : End Try
        ElseIf aa.RunCmd = 2 Then
            Try : Process.Start(LastFolder) : Catch ex As Exception : End Try
        ElseIf aa.RunCmd = 3 Then
            Try : Process.Start(LastPlayList) : Catch ex As Exception : End Try
        ElseIf aa.RunCmd = 4 Then ' auto.cmd %outputfolder% %writefolder% %playlistfolder%
            Try
                Dim pr As New Process
                pr.StartInfo.FileName = Path.Combine(kbDataFolder.appPath, "auto.cmd")
                ' Each argument is wrapped in double quotes so paths with spaces reach the script
                ' as single arguments, in the order output folder, last folder, last playlist.
                pr.StartInfo.Arguments = """" & Settings.Write.OutputFolder & """ """ & LastFolder & """ """ & LastPlayList & """"
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.WindowStyle = ProcessWindowStyle.Minimized
                pr.Start()
            Catch ex As Exception
            End Try
        End If
        'Выполняем действие после проигрывания (завершение программы, выкл., перезагр, сон, гибернация) ---
        If aa.ShutDown = 1 Then
            ' The shutdown action is checked after the follow-up commands, so folders and scripts
            ' are launched before the form closes or the system goes down. ShutDown 1 only closes
            ' this form.
            Close()
        ElseIf aa.ShutDown = 2 Then
            frmShutDown.ShutDown(Me, frmShutDown.SDAction.ShutDown)
        ElseIf aa.ShutDown = 3 Then
            frmShutDown.ShutDown(Me, frmShutDown.SDAction.Suspend)
        ElseIf aa.ShutDown = 4 Then
            frmShutDown.ShutDown(Me, frmShutDown.SDAction.Hibernate)
        End If
    End Sub

    ''' <summary>
    ''' e = 0 does nothing here except drop the list entry and notify. Logging needs e &gt; 0 and
    ''' the Timeout.Log setting.
    ''' </summary>
    Private Sub KBW_FileWriteTimeOut(ByVal Filename As String, ByVal e As Integer) 'Обработка тайм-аута KBW
        'e = 1 вызывается при записи во время перезапуска потока
        'e = 2 вызывается, когда файл записан не полностью
        'e = 3 когда файл удален

        If e > 0 And Settings.TTS.Timeout.Log Then 'запись лога
            ' The log file sits beside the audio file and is opened in append mode, so entries
            ' from repeated timeouts pile up.
            Dim LogFolder As String = Path.Combine(Path.GetDirectoryName(Filename), "log.txt")
            Dim streamW As New StreamWriter(LogFolder, True)
            streamW.Write("[" & Now.ToString & "] Тайм-аут потока записи. ")
            If e = 1 Then streamW.Write("Перезапуск: ")
            If e = 2 Then streamW.Write("Файл записан не полностью: ")
            If e = 3 Then streamW.Write("Файл удален: ")
            streamW.WriteLine(Path.GetFileName(Filename))
            streamW.Close()
        End If

        ' On a restart (e = 1) the file is still being written, so its row stays. For the other
        ' codes the row keyed by the file name is removed.
        If e <> 1 Then ListStat.Items.RemoveByKey(Filename)
        If Settings.TTS.Timeout.Notify Then
            If e = 1 Then
                ShowTrayNotify("Тайм-аут асинхронной записи, перезапуск: " & vbCrLf & Filename, ToolTipIcon.Warning)
            ElseIf e = 3 Then
                ShowTrayNotify("Тайм-аут асинхронной записи, файл удален: " & vbCrLf & Filename, ToolTipIcon.Warning)
            ElseIf e = 2 Then
                ShowTrayNotify("Тайм-аут асинхронной записи, файл записан не полностью: " & vbCrLf & Filename, ToolTipIcon.Warning)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns False when no writer exists, so callers need no null check.
    ''' </summary>
    Private ReadOnly Property KBWActive As Boolean
        Get
            If KBW Is Nothing Then Return False
            Return KBW.Active
        End Get
    End Property

#Region "--- Запись ---"


    ''' <summary>
    ''' Начинает запись аудиофайлов проекта
    ''' </summary>
    ''' <param name="pFile">Проект для начала записи</param>
    ''' <param name="SelectedBlocks">Выделенные блоки для записи, по умолчанию Nothing. Если Nothing, то все блоки.</param>
    ''' <param name="OutFolder">Папка, куда будут записываться аудиофайлы</param>
    ''' <param name="WriteSettings">Настройки записи, по умолчанию используются настроки из Settings.Write</param>
    ''' <remarks>Следует устанавливать явно OutFolder и WriteSettings, т.к. настройки возможно будут не актуальны</remarks>
    Friend Sub writeProj(ByVal pFile As String, Optional ByVal SelectedBlocks As BitArray = Nothing, Optional ByVal OutFolder As String = Nothing, Optional ByVal WriteSettings As WriteSettings = Nothing, Optional ByVal AutoStart As Boolean = True)

        ' The writer is created once per job with the current engine, API, format and thread
        ' count. Its handlers are attached only here, so a writer is never subscribed twice.
        If KBW Is Nothing Then
            Dim sFMT As kbTTSFMT = Settings.TTS.TTSAudioFormat.GetFormat
            KBW = New kbTTSWriter(Settings.TTS.Engine, Settings.TTS.API, sFMT, Settings.Audio.WriteThreads, Me)
            AddHandler KBW.FileAdded, AddressOf KBW_FileAdded
            AddHandler KBW.FileProgress, AddressOf KBW_FileProgress
            AddHandler KBW.FileComplete, AddressOf KBW_FileComplete
            AddHandler KBW.JobProgress, AddressOf KBW_JobProgress
            AddHandler KBW.JobComplete, AddressOf KBW_JobComplete
            AddHandler KBW.FileWriteTimeOut, AddressOf KBW_FileWriteTimeOut
        End If
        ' Without explicit settings the global Settings.Write is used.
        If WriteSettings Is Nothing Then WriteSettings = Settings.Write
        Dim pro As New kbProject(pFile, True)
        ' An invalid project ends the call silently.
        If pro.IsInvalid Then Return

        ' A project whose stored dictionary hash differs from the current one has a stale cache.
        ' With UpdateCache 1 the user is asked; any other non-zero value rebuilds without asking.
        If Settings.Dic.UpdateCache > 0 AndAlso pro.Stat.DictHash <> Dictionary.DictionaryHash.CalculateHash Then
            If Settings.Dic.UpdateCache = 1 Then
                Select Case MessageBox.Show("Кэш проекта устарел." & vbCrLf & "Обновить?", "BelviNia", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation)
                    Case Windows.Forms.DialogResult.Yes
                        pro.Stat.Ready = False
                        pro.Save()
                        kbLibrary.Libb(pFile).Stat.Ready = False
                        kbLibrary.Libb(pFile).status = kbProject.ProjectStatus.Init
                        ' The project is marked not ready, saved and queued in pQueue under its
                        ' full file name, without duplicates, for DiQ to process. writeProj
                        ' returns without writing.
                        If Not pQueue.ContainsKey(pro.FullFileName) Then pQueue.Add(pro.FullFileName, New WriteTask(pro, WriteSettings))
                        DiQ()
                        Return
                    ' No continues with the stale cache, Cancel abandons the call, and the
                    ' remaining results also fall through to writing.
                    Case Windows.Forms.DialogResult.No
                    Case Windows.Forms.DialogResult.Cancel : pro.Dispose() : Return
                    Case Windows.Forms.DialogResult.Abort, Windows.Forms.DialogResult.Retry, Windows.Forms.DialogResult.Ignore
                    Case Else
                End Select
            Else
                pro.Stat.Ready = False
                pro.Save()
                kbLibrary.Libb(pFile).Stat.Ready = False
                kbLibrary.Libb(pFile).status = kbProject.ProjectStatus.Init
                If Not pQueue.ContainsKey(pro.FullFileName) Then pQueue.Add(pro.FullFileName, New WriteTask(pro, WriteSettings))
                DiQ()
                Return
            End If
        End If

        ' The target format is the TTS format at 16 bits, with rate and channels overridden only
        ' when DSP and the matching option are both on. For example, 22050 Hz mono with resampling
        ' to 44100 becomes 44100 Hz mono.
        Dim destHz As Integer = Settings.TTS.TTSAudioFormat.Hz, destCh As Integer = Settings.TTS.TTSAudioFormat.Ch, destBt As Integer = 16
        If Settings.Audio.EnableDSP And Settings.Audio.SoX.Resample.Enabled Then destHz = Settings.Audio.SoX.Resample.Frequency
        If Settings.Audio.EnableDSP And Settings.Audio.SoX.Channels.Enabled Then destCh = Settings.Audio.SoX.Channels.Value

        Dim tReplacer As New kbTagReplacer(pro, 0, New kbTTSFMT(destHz, destBt, destCh), WriteSettings.Translit)

        ' With no explicit selection, the inclusive range pStartBlock..pEndBlock is selected. For
        ' example, 2..4 in a six-block project sets bits 2, 3 and 4.
        If SelectedBlocks Is Nothing Then
            SelectedBlocks = New BitArray(pro.Blocks.Count, False)
            For a As Integer = pro.pStartBlock To pro.pEndBlock
                SelectedBlocks(a) = True
            Next
        End If
        Dim cmd1 As String = Nothing, cmd2 As String = Nothing, AudioFile As String = Nothing, codecEXE As String = Nothing, ID3 As String = Nothing, NDcovers As Boolean = False, CoverFile As String = "", ThumbFile As String = "", Pcommand As String = Nothing, tmpThumb As New MemoryImage

        ' When no folder is passed, the folder name is built from the folder pattern through the
        ' tag replacer, transliterated if enabled.
        If String.IsNullOrEmpty(OutFolder) Then
            OutFolder = tReplacer.ReplaceTags(WriteSettings.FolderPattern, True)
            If WriteSettings.Translit Then OutFolder = Translit(OutFolder)
            OutFolder = pro(tReplacer)
        End If
        ' The playlist name comes from the folder's last segment, e.g. "...\Title" gives "Title".
        ' It falls back to "playlist" when that segment is blank.
        Dim PlName As String = validFileName(Path.GetFileName(OutFolder))
        PlName = Replace(PlName, "\", " ")
        If String.IsNullOrWhiteSpace(PlName) Then PlName = "playlist"

        ' An empty pattern result falls back to the configured output folder.
        If String.IsNullOrEmpty(OutFolder) Then OutFolder = WriteSettings.OutputFolder

        ' The length check runs before any directory is created.
        If OutFolder.Length >= 248 Then
            MessageBox.Show("Невозможно создать каталог для записи аудиофайлов:" & vbCrLf & ControlChars.Quote & OutFolder & ControlChars.Quote & vbCrLf & "Слишком длинный путь или имя файла. Полное имя файла должно содержать меньше 260 знаков, а имя каталога - меньше 248 знаков." & vbCrLf & "Проверьте настройки программы", "BelviNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        If Not Directory.Exists(OutFolder) Then
            Directory.CreateDirectory(OutFolder)
        ElseIf WriteSettings.ClearOutputFolder Then
            For Each fil In My.Computer.FileSystem.GetFiles(OutFolder, FileIO.SearchOption.SearchAllSubDirectories, "*.*")
                Try : My.Computer.FileSystem.DeleteFile(fil, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently) : Catch ex As Exception : End Try
            Next
        End If
        LastFolder = OutFolder
        ' The project cover is preferred for the thumbnail, then the default cover. With neither,
        ' tmpThumb is Nothing and no thumbnail file is made.
        If Settings.Images.thumbProj AndAlso Not pro.Info.Cover.IsEmpty Then
            tmpThumb = kbCover.CreateThumb(pro.Info.Cover.Image)
        ElseIf Settings.Images.thumbDefault Then
            tmpThumb = kbCover.CreateThumb(kbCover.DefCover.Image)
        Else
            tmpThumb = Nothing
        End If
        If Not tmpThumb Is Nothing Then
            ThumbFile = Path.Combine(tmpPath, validFileName(pro.Info.Name) & "_thumb")
            ThumbFile = UniqueFileName(ThumbFile, "jpg")
            ' Only non-Codec.Lame codecs need the thumbnail on disk. For Codec.Lame it is attached
            ' in memory to the id3tag. NDcovers then enables the cover step in the AAC tag
            ' command.
            If Settings.Audio.Codec <> Codec.Lame Then tmpThumb.SaveToFile(ThumbFile)
            If Settings.Audio.Codec <> Codec.Lame Then NDcovers = True
            tReplacer.ThumbnailFilename = ThumbFile
        End If

        If WriteSettings.CopyCover Then
            CoverFile = OutFolder & "\cover.jpg"
            If Not pro.Info.Cover.IsEmpty Then
                CoverFile = pro.Info.Cover.SaveToFile(CoverFile, True)
            ElseIf Not kbCover.DefCover Is Nothing Then
                kbCover.DefCover.SaveToFile(CoverFile, True)
            End If
        End If
        If WriteSettings.CopyPictures Then
            ' Pictures are copied when there are several images, or a single one that is not the
            ' cover. A lone cover image produces no Images folder.
            If pro.Info.Images.Count > 1 OrElse pro.Info.Images.Count = 1 AndAlso pro.Info.Images.Keys(0) <> pro.Info.CoverID Then
                Directory.CreateDirectory(OutFolder & "\Images")
                For Each Pic In pro.Info.Images
                    Pic.Value.SaveToFile(OutFolder & "\Images\" & ZeroAlignToMax(Pic.Value.Index, pro.Info.Images.Count), True)
                Next
            End If
        End If

        Dim PLW As PlayListWriter
        If WriteSettings.PlayListFormat > 0 Then
            ' LastPlayList is taken from the writer's resulting file name, which completion
            ' actions 3 and 4 use.
            PLW = New PlayListWriter(OutFolder & "\" & PlName, WriteSettings.PlayListFormat, pro.Blocks.Count)
            LastPlayList = PLW.Filename
        Else
            PLW = Nothing
        End If
        Dim HLW As New kbHyperLinksWriter

        ' Per the codec comments, 1 feeds the encoder a wav stream and 0 raw samples. Custom
        ' codecs take the value from their settings.
        Dim pipeformat As Integer
        Select Case Settings.Audio.Codec
            Case Codec.Lame
                codecEXE = Lame_EXE.Filename
                Dim mp3A As New LameParam
                mp3A.Arguments = Settings.Audio.MP3.Arguments
                ' The encoder's own tag switches are turned off; tags for this codec are carried
                ' by the id3tag object attached to each task.
                With mp3A.lkeys
                    .ta.Enabled = False
                    .tt.Enabled = False
                    .tn.Enabled = False
                    .ty.Enabled = False
                    .tc.Enabled = False
                    .ti.Enabled = False
                    .tl.Enabled = False
                    .id1.Enabled = False
                    .id2.Enabled = False
                End With
                If Lame_EXE.Version >= 300960100000 Then
                    pipeformat = 1 'Новейшие версии лейм принимают входные потоки в формате wav, по стандарту
                Else
                    pipeformat = 0 'Старые версии используют RAW-данные, поэтом задаём их параметры вручную
                    ' Raw input carries no header, so rate, bit width and mode are passed
                    ' explicitly from the target format: joint stereo for two channels, mono
                    ' otherwise.
                    With mp3A.lkeys
                        .x.Enabled = True

                        .r.Enabled = True
                        .s.Enabled = True
                        .s.Value = tReplacer.FMT.Hz
                        .bitwidth.Enabled = True
                        .bitwidth.Value = tReplacer.FMT.Bt
                        .m.Enabled = True
                        If tReplacer.FMT.Ch = 2 Then
                            .m.Value = "j"
                        Else
                            .m.Value = "m"
                        End If
                    End With
                End If
                cmd1 = mp3A.Arguments

            Case Codec.AAC
                codecEXE = Application.StartupPath & "\enc\neroAacEnc.exe"
                Dim aacA As New AacParam
                aacA.parse(Settings.Audio.AAC.Arguments)
                ' The AAC argument string is parsed, the ignorelength switch is forced on, and the
                ' string is rebuilt.
                aacA.lkeys.ignorelength.Enabled = True
                cmd1 = aacA.getstring
                pipeformat = 1 'NeroAAC работает только с потоком формата wav
            Case Codec.Custom
                codecEXE = Settings.Audio.Custom.EXE
                cmd1 = Settings.Audio.Custom.Arguments
                pipeformat = Settings.Audio.Custom.Stream
        End Select

        ' skip stays True when every selected file already exists and overwriting is off. No task
        ' is then enqueued and the writer is not started.
        Dim skip As Boolean = True 'Показатель того, что ни один из файлов не записан
        ListStat.BeginUpdate()
        Dim LWrite As LayoutConverter = LayoutConverter.GetLayoutConverter
        LWrite.HyperLinkWriter = HLW
        For b As Integer = 0 To pro.Blocks.Count - 1
            If Not SelectedBlocks.Item(b) Then Continue For
            tReplacer.Blockindex = b
            Dim newWTask As New kbTTSWriter.kbWriteTask
            newWTask.SourceLen = pro.Blocks(b).Text.Length
            newWTask.ProjKey = pro.FullFileName
            newWTask.BlockIndex = b
            ' Each block must already have a prepared prompt. Otherwise an exception leaves
            ' writeProj partway through.
            If pro.Blocks(b).Prompt Is Nothing Then Throw New Exception("prompt is not ready")
            LWrite.TagRep = tReplacer
            Dim azz As String = LWrite.Convert(pro.Blocks(b).Prompt, 0)
            newWTask.Text = azz
            newWTask.IsXML = Settings.TTS.XMLLayout
            newWTask.CodecStdinFormat = pipeformat
            newWTask.SoxArg = IIf(Settings.Audio.EnableDSP, Settings.Audio.SoX.Arguments, "")
            ' Blockindex is set before the pattern is expanded, so block-dependent tags resolve
            ' for this block.
            AudioFile = tReplacer.ReplaceTags(WriteSettings.FileNamePattern)
            If WriteSettings.Translit Then AudioFile = Translit(AudioFile)
            AudioFile = Path.Combine(OutFolder, validFileName(AudioFile))
            ' The 250-character limit applies before the codec extension is appended below.
            AudioFile = TrimLongFileName(AudioFile, 250, True)
            ' Holding Alt also saves the converted prompt text as UTF-8 next to the audio file.
            If My.Computer.Keyboard.AltKeyDown Then File.WriteAllText(AudioFile & ".txt", azz, System.Text.Encoding.UTF8)
            Select Case Settings.Audio.Codec
                Case Codec.Lame
                    AudioFile &= ".mp3"
                    If WriteSettings.OverWriteFiles OrElse Not File.Exists(AudioFile) Then
                        tReplacer.FileName = AudioFile
                        ' FileName is set on the replacer before the arguments are expanded, so
                        ' tags that refer to the output file resolve to this block's file. The two
                        ' dashes are appended after expansion.
                        cmd2 = tReplacer.ReplaceTags(cmd1) & " - -"
                        newWTask.AudioFile = AudioFile
                        newWTask.CodecEXE = codecEXE
                        newWTask.CodecArg = cmd2
                        Dim Id3pattern As String = tReplacer.ReplaceTags(Settings.Audio.MP3.Tags)
                        Dim tag As New id3tag(Id3pattern)
                        If tag.UseCover Then tag.Cover = tmpThumb
                        tag.v1.Genre = Id3v1tag.Id3v1_genre.Speech
                        tag.v1.Comment = "http://tts-audiobooks.example "
                        tag.v2.URL = "http://tts-audiobooks.example "
                        tag.v2.Comment = "BelviNia v" & VersionString
                        tag.v2.Genre = "Speech"
                        newWTask.Id3tag = tag
                        newWTask.FullPipe = True
                        newWTask.StdErr = False
                        KBW.Job.Enqueue(newWTask)
                        skip = False
                    End If
                Case Codec.AAC
                    AudioFile &= ".m4a"
                    If WriteSettings.OverWriteFiles OrElse Not File.Exists(AudioFile) Then
                        tReplacer.FileName = AudioFile
                        tReplacer.EscapeChars = True
                        cmd2 = cmd1 & " -if - -of " & """" & AudioFile & """"
                        Dim Tarr() As String = Split(Settings.Audio.AAC.Tags, "|")
                        ID3 = ""
                        Try
                            ' The AAC tag setting needs at least five "|"-separated fields: title,
                            ' artist, album, then two flags. For example "A|B||x|" gives title A,
                            ' artist B, no album, track numbers and no cover.
                            If Tarr.Length >= 5 Then
                                If Tarr(0).Length Then ID3 &= "-meta:title=" & ControlChars.Quote & Tarr(0) & ControlChars.Quote & " "
                                If Tarr(1).Length Then ID3 &= "-meta:artist=" & ControlChars.Quote & Tarr(1) & ControlChars.Quote & " "
                                If Tarr(2).Length Then ID3 &= "-meta:album=" & ControlChars.Quote & Tarr(2) & ControlChars.Quote & " "
                                ' Tags are expanded before the track part is added, so track
                                ' numbers are inserted literally. Block 0 of 12 becomes track "1"
                                ' of totaltracks "12".
                                ID3 = tReplacer.ReplaceTags(ID3)
                                If Tarr(3).Length Then ID3 &= "-meta:track=""" & b + 1 & """ -meta:totaltracks=""" & pro.Blocks.Count & """ "
                                If NDcovers AndAlso Tarr(4).Length Then ID3 &= "-write-nd-covers -add-cover:front:" & ControlChars.Quote & ThumbFile & ControlChars.Quote
                                ' The collected options become a PostCommand that calls the
                                ' tagging tool on the finished file. An empty result leaves
                                ' PostCommand empty.
                                If ID3.Length Then ID3 = Application.StartupPath & "\enc\neroAacTag.exe """ & AudioFile & """ " & Trim(ID3)
                            End If
                        Catch ex As Exception

                        End Try
                        newWTask.CodecEXE = codecEXE
                        newWTask.CodecArg = cmd2
                        newWTask.AudioFile = AudioFile
                        newWTask.PostCommand = ID3
                        newWTask.FullPipe = False
                        newWTask.StdErr = False
                        KBW.Job.Enqueue(newWTask)
                        skip = False
                    End If

                Case Codec.Custom
                    AudioFile &= "." & Settings.Audio.Custom.Extension
                    If WriteSettings.OverWriteFiles OrElse Not File.Exists(AudioFile) Then
                        tReplacer.FileName = AudioFile
                        tReplacer.EscapeChars = True
                        cmd2 = tReplacer.ReplaceTags(cmd1)
                        Pcommand = Settings.Audio.Custom.Postcmd
                        ' A blank post-command becomes an empty string; otherwise its tags are
                        ' expanded for this file.
                        If String.IsNullOrWhiteSpace(Pcommand) Then
                            Pcommand = ""
                        Else
                            Pcommand = tReplacer.ReplaceTags(Pcommand)
                        End If
                        newWTask.CodecEXE = codecEXE
                        newWTask.CodecArg = cmd2
                        newWTask.AudioFile = AudioFile
                        newWTask.PostCommand = Pcommand
                        newWTask.FullPipe = Settings.Audio.Custom.OutputStream > 0
                        newWTask.StdErr = Settings.Audio.Custom.ReadStdErr
                        KBW.Job.Enqueue(newWTask)
                        skip = False
                    End If
            End Select
            ' Every selected block is listed in the playlist, including files kept because they
            ' already existed.
            If WriteSettings.PlayListFormat > 0 Then PLW.AddFile(Path.GetFileName(AudioFile), pro.Blocks(b).Name)
        Next
        ' The playlist is closed only after all blocks have been added.
        If Not PLW Is Nothing Then PLW.Close()
        ' links.html is written only when enabled and the layout converter collected at least one
        ' link during the loop.
        If WriteSettings.WriteHyperlinks AndAlso HLW.Links.Count > 0 Then
            HLW.WriteHTML(Path.Combine(OutFolder, "links.html"), tReplacer)
        End If

        If Not skip Then
            PreventSleep.SetState("write", PreventSleep.TaskState.ReqSystem)
        End If

        ' When nothing needs writing, the library entry goes straight to Ready at 100% and its row
        ' is redrawn.
        If skip Then kbLibrary.Libb(pFile).Progress = 100 : kbLibrary.Libb(pFile).status = kbProject.ProjectStatus.Ready : LibRedraw(kbLibrary.Libb(pFile).lIndex)
        ' With AutoStart False the tasks stay in KBW.Job and KBW.Start is not called here.
        If Not skip AndAlso AutoStart Then 'Проверяем пропуск, если все файлы уже записаны
            KBW.Start()
            btnStop.Enabled = True
            Try
                If w7tb.Supported Then w7tb.ProgressState(Win7TaskBar.TBPFLAG.TBPF_NORMAL)
            Catch ex As Exception

            End Try
        End If

        ListStat.EndUpdate()

    End Sub

#End Region

#Region "Сообщения в трее"

    ''' <summary>
    ''' A value outside 0..100, such as the -1 sent at job end, restores the idle icon and plain
    ''' tooltip.
    ''' </summary>
    Friend Sub TrayProgress(ByVal Progr As Integer)
        If Not Settings.ShowInTray Then Exit Sub
        Try
            If Progr >= 0 And Progr <= 100 Then
                TrayIcon.Text = "BelviNia: запись [" & Progr & "%]"
                ' Progress maps onto icons "_0" to "_14" by rounding Progr × 14 / 100, e.g. 50
                ' gives 7 and 100 gives 14. Tag holds the shown index, so the icon is reloaded
                ' only when the index changes.
                Dim idx As Integer = Progr * 14 / 100
                If TrayIcon.Tag = idx Then Exit Sub
                TrayIcon.Tag = idx
                TrayIcon.Icon = My.Resources.ResourceManager.GetObject("_" & idx)
            Else
                TrayIcon.Text = "BelviNia"
                If TrayIcon.Tag = -1 Then Exit Sub
                TrayIcon.Tag = -1
                TrayIcon.Icon = My.Resources._idle
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region

    Private Sub frmWrite_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' FlashCount is reset each time the window is activated.
        FlashCount = -1
    End Sub

    Friend Sub frmWrite_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The library's event is shared: a closed window must not go on preparing its projects.
        RemoveHandler kbLibrary.LibUpdated, AddressOf LibUpdated
        ' Saving settings here also saves the AverageCharsPerSecond recalculated at the end of
        ' each job.
        SettingsContainer.SaveSettings()
        ClearTempDir()
        WebClient.ClearOldCache()

    End Sub

End Class
End Namespace
