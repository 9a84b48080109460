Imports belvinia.TextProcessing
Imports belvinia.kbTextToSpeech

Namespace belvinia
''' <summary>
''' Reader: shows a prepared project's text laid out in paragraphs (kbParagraphSpeaker) and reads it
''' aloud paragraph after paragraph from the project's bookmark, with the voice, style and effects
''' of the settings, through the chain writing uses (with DSP on: SoX, then the VST mixer with the
''' background music) into the output device. Mix is that chain's mixer while it plays (kbVSTlist
''' opens plug-in settings on it). The bookmark is the paragraph being read; it is saved with the
''' project when reading stops, another project is opened or the window closes.
''' </summary>
Friend Class frmRead

    Friend Mix As kbAudioVSTmixer
    Private Proj As kbProject
    Private SavedMark As Integer
    Private Speaker As kbParagraphSpeaker
    Private WithEvents TTS As IkbTTSSynth
    Private Sox As kbAudioSoX
    Private Drain As Threading.Tasks.Task
    Private Output As kbAudioReadOutput
    Private Spoken As Integer

    ''' <summary>
    ''' Opens the reader on the project file, or empty when file is Nothing. Only a prepared
    ''' project (its text processed with the dictionaries) has paragraphs to read.
    ''' </summary>
    Friend Sub ShowProj(ByVal file As String)
        StopReading()
        SaveBookmark()
        Proj = Nothing
        Speaker = Nothing
        TextBox1.Clear()
        Text = "BelviNia - чтение"
        If Not String.IsNullOrEmpty(file) Then
            Dim p As kbProject = kbProject.LoadProj(file, True)
            If Not p.IsInvalid Then Text &= " - " & p.Info.Name
            If Not p.IsInvalid AndAlso p.Stat.Ready Then
                Proj = p
                SavedMark = p.BookMark
                ' All chapters in one prompt, each starting a paragraph of its own.
                Dim all As New Prompt
                For Each b As kbProject.kbProjectBlock In p.Blocks
                    If all.Count > 0 AndAlso all.Last.Type <> Token.TokenType.newline Then all.Add(New Token.NewLine)
                    If b.Prompt IsNot Nothing Then all.AddRange(b.Prompt)
                Next
                Speaker = New kbParagraphSpeaker With {.TTSLayout = LayoutConverter.GetLayoutConverter}
                Speaker.DisplayLayout = New LayoutConverterPlainText(Speaker.TTSLayout)
                Speaker.Prompt = all
                TextBox1.Text = Speaker.Text
                Speaker.CurrentIndex = p.BookMark
                ShowParagraph()
            ElseIf Not p.IsInvalid Then
                Text &= " (ожидает обработки)"
            End If
        End If
        UpdateButtons()
        If Not Visible Then Show()
        Activate()
    End Sub

    ''' <summary>Marks the current paragraph in the text; the bookmark follows it.</summary>
    Private Sub ShowParagraph()
        If Speaker Is Nothing OrElse Speaker.ParagraphCount = 0 Then Exit Sub
        Proj.BookMark = Speaker.CurrentIndex
        TextBox1.Select(Speaker.CurrentParagraph.DisplayIndex, Speaker.CurrentParagraph.DisplayLength)
        TextBox1.ScrollToCaret()
    End Sub

    Private Sub SaveBookmark()
        If Proj Is Nothing OrElse Proj.BookMark = SavedMark Then Exit Sub
        Proj.Save()
        SavedMark = Proj.BookMark
    End Sub

    Private Sub UpdateButtons()
        Dim canRead As Boolean = Speaker IsNot Nothing AndAlso Speaker.ParagraphCount > 0
        btnPlay.Enabled = canRead
        btnPrev.Enabled = canRead
        btnNext.Enabled = canRead
        btnStop.Enabled = TTS IsNot Nothing
        btnPlay.Text = If(TTS Is Nothing, "Читать", If(Output.Paused, "Продолжить", "Пауза"))
    End Sub

    ''' <summary>
    ''' Builds the chain as writing does (kbTTSWriter): the voice and format of the settings; with
    ''' DSP on, SoX with the effects, then the mixer with the plug-in chains and the background
    ''' music; the output device last.
    ''' </summary>
    Private Sub StartReading()
        Dim s As kbSettings = SettingsContainer.Settings
        If s.TTS.API = kbTTSApi.DotNET Then TTS = New kbTTSDotNet Else TTS = New kbTTSSpeechLib
        TTS.Format = s.TTS.TTSAudioFormat.GetFormat
        TTS.SetVoice(s.TTS.Engine)
        If s.Audio.EnableDSP Then
            Sox = NewSox()
            Mix = New kbAudioVSTmixer(Sox.OutputFormat.Clone, False)
            Mix.mix16bit = Not s.Audio.FloatProcessing
            If s.Audio.FloatProcessing Then
                Mix.VoicePlugins.AddFromString(s.Audio.VST.VSTvoice)
                Mix.MusicPlugins.AddFromString(s.Audio.VST.VSTdj)
                Mix.MasterPlugins.AddFromString(s.Audio.VST.VSTmaster)
            End If
            Mix.MixGain = s.Audio.SoX.Mixer.Gain
            If s.Audio.SoX.Mixer.Enabled AndAlso Not String.IsNullOrEmpty(s.Audio.SoX.Mixer.PLayList) Then
                Mix.Mixstream = New kbSoxAudioSourceCrossfade With {.FMT = Sox.OutputFormat.Clone, .FadeTime = s.Audio.SoX.Mixer.CrossFade, .FX = s.Audio.SoX.Mixer.FX}
                Mix.Mixstream.PlayList.PlayListString = s.Audio.SoX.Mixer.PLayList
                Mix.Mixstream.PlayList.Shuffle = s.Audio.SoX.Mixer.Shuffle
            End If
            Output = New kbAudioReadOutput(New kbWaveOut.WaveOutStream(0, Mix.OutputFormat))
            Mix.OutStream = Output
        Else
            Output = New kbAudioReadOutput(New kbWaveOut.WaveOutStream(0, TTS.Format))
            TTS.SetOutput(Output)
        End If
        SpeakParagraph()
    End Sub

    Private Function NewSox() As kbAudioSoX
        Dim s As kbSettings = SettingsContainer.Settings
        Return New kbAudioSoX(s.Audio.SoX.Arguments, TTS.Format, s.Audio.SoX.BufferLen, s.Audio.SoX.BufferLen, s.Audio.FloatProcessing, False, s.Performance.PrioritySox)
    End Function

    ''' <summary>
    ''' With DSP each paragraph goes through a SoX of its own, closed when the paragraph is spoken,
    ''' so that what SoX still holds has reached the device before the next paragraph is shown.
    ''' </summary>
    Private Sub SpeakParagraph()
        Spoken += 1
        ShowParagraph()
        If Mix IsNot Nothing Then
            If Sox Is Nothing Then Sox = NewSox()
            Sox.OutStream = Mix
            Sox.Start()
            TTS.SetOutput(Sox)
        End If
        TTS.Speak(Speaker.CurrentParagraph.TTSstring, SettingsContainer.Settings.TTS.XMLLayout)
        UpdateButtons()
    End Sub

    ''' <summary>
    ''' A spoken paragraph is followed by the next one once its audio has left SoX. A paragraph
    ''' left by Stop or previous/next ends unsuccessfully, or is over while the next one speaks,
    ''' and is not followed.
    ''' </summary>
    Private Sub TTS_Complete(ByVal Success As Boolean) Handles TTS.Complete
        If InvokeRequired Then
            BeginInvoke(New IkbTTSSynth.CompleteEventHandler(AddressOf TTS_Complete), Success)
        ElseIf Success AndAlso TTS IsNot Nothing AndAlso Not TTS.Speaking Then
            Dim s As kbAudioSoX = Sox, n As Integer = Spoken
            Drain = Threading.Tasks.Task.Run(Sub() If s IsNot Nothing Then s.Close())
            Drain.ContinueWith(Sub(t) BeginInvoke(New Action(Of Integer)(AddressOf NextParagraph), n))
        End If
    End Sub

    ''' <summary>After the last paragraph, reading stops.</summary>
    Private Sub NextParagraph(ByVal n As Integer)
        If TTS Is Nothing OrElse n <> Spoken Then Exit Sub
        Sox = Nothing
        Drain = Nothing
        If Speaker.CurrentIndex < Speaker.ParagraphCount - 1 Then
            Speaker.CurrentIndex += 1
            SpeakParagraph()
        Else
            StopReading()
        End If
    End Sub

    ''' <summary>Ends the paragraph being spoken at once: what is on its way to the device is dropped.</summary>
    Private Sub Silence()
        Spoken += 1
        Output.NullOut = True
        Output.Paused = False
        TTS.Cancel()
        If Sox IsNot Nothing Then Sox.Close()
        If Drain IsNot Nothing Then Threading.Tasks.Task.WaitAny(Drain)
        Sox = Nothing
        Drain = Nothing
        Output.NullOut = False
    End Sub

    ''' <summary>Stops reading: the chain is closed and the bookmark saved.</summary>
    Private Sub StopReading()
        If TTS IsNot Nothing Then
            Silence()
            TTS.Dispose()
            TTS = Nothing
            If Mix IsNot Nothing Then
                If Mix.Mixstream IsNot Nothing Then Mix.Mixstream.Close()
                Mix.Close()
            End If
            Output.OutStream.Close()
            Mix = Nothing
            Output = Nothing
            SaveBookmark()
        End If
        UpdateButtons()
    End Sub

    Private Sub btnPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlay.Click
        If TTS Is Nothing Then
            StartReading()
        Else
            Output.Paused = Not Output.Paused
            UpdateButtons()
        End If
    End Sub

    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        StopReading()
    End Sub

    Private Sub btnPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrev.Click, btnNext.Click
        Speaker.CurrentIndex += If(sender Is btnNext, 1, -1)
        If TTS Is Nothing Then
            ShowParagraph()
        Else
            Silence()
            SpeakParagraph()
        End If
    End Sub

    Private Sub frmRead_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        SettingsContainer.Settings.Forms.frmRead.Apply(Me)
        ' Quitting from the main window closes no other window: the reader is stopped and kept
        ' there, before the main window saves the settings.
        If MainWindowSync IsNot Nothing Then AddHandler MainWindowSync.FormClosing, AddressOf frmRead_FormClosing
    End Sub

    Private Sub frmRead_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.Cancel Then Exit Sub
        If MainWindowSync IsNot Nothing Then RemoveHandler MainWindowSync.FormClosing, AddressOf frmRead_FormClosing
        StopReading()
        SaveBookmark()
        SettingsContainer.Settings.Forms.frmRead.Save(Me)
    End Sub

End Class
End Namespace
