' Wraps System.Speech's SpeechSynthesizer behind the IkbTTSSynth interface. It turns its
' SpeakCompleted and SpeakProgress events into Complete and Progress events, and copies the
' current text, voice and reading position into a kbTTSStatus object. Every public member first
' checks the TroubleShootDisableDotNetManaged setting, because when it is on the constructor never
' creates the synthesizer, so these members return empty or False results instead. Voices named in
' the TroubleShootBlacklistNet setting, one per CRLF-separated line, are hidden from GetVoices and
' refused by SetVoice. The chosen voice and output stream are remembered so that Cancel can
' rebuild the synthesizer and restore both.
Imports System.Speech.Synthesis
Imports System.Speech.AudioFormat
Imports System.Threading
Imports System.IO

Namespace belvinia.kbTextToSpeech
    Class kbTTSDotNet
        Implements IkbTTSSynth

        ''' <summary>
        ''' Shared state record updated by SetVoice, Speak, SpeakSync and the progress handler;
        ''' other code reads it through Status.
        ''' </summary>
        Private _Status As New kbTTSStatus

        Public ReadOnly Property Status() As kbTTSStatus Implements IkbTTSSynth.Status
            Get
                Return _Status
            End Get
        End Property

        Public ReadOnly Property Speaking() As Boolean Implements IkbTTSSynth.Speaking
            Get
                ' The guard matters because tts is Nothing when the setting was on at
                ' construction, so reading its State would fail.
                If Not SettingsContainer.Settings.TTS.TroubleShootDisableDotNetManaged Then
                    Return tts.State = SynthesizerState.Speaking
                Else
                    Return False
                End If
            End Get
        End Property

        Private WithEvents tts As SpeechSynthesizer
        Private _fmt As kbTTSFMT
        Public Property Format() As kbTTSFMT Implements IkbTTSSynth.Format
            Get
                ' Created lazily as 16000 Hz, 16-bit, mono on first read; SetOutput reads it at
                ' call time, so a different format must be assigned before SetOutput is called.
                If _fmt Is Nothing Then
                    _fmt = New kbTTSFMT(16000, 16, 1)
                End If
                Return _fmt
            End Get
            Set(value As kbTTSFMT)
                _fmt = value
            End Set
        End Property

        Public Event Complete As IkbTTSSynth.CompleteEventHandler Implements IkbTTSSynth.Complete
        Friend Event Progress As IkbTTSSynth.ProgressEventHandler Implements IkbTTSSynth.Progress
        Private _voice As String
        Public Function GetVoices() As String() Implements IkbTTSSynth.GetVoices
            If SettingsContainer.Settings.TTS.TroubleShootDisableDotNetManaged Then Return (New String() {})
            Dim ReturnedVoices As New List(Of String)
            Dim bVoices As New List(Of String)
            ' Blacklist entries are compared with installed voice names by exact, case-sensitive
            ' string equality.
            bVoices.AddRange(Split(SettingsContainer.Settings.TTS.TroubleShootBlacklistNet, vbCrLf))
            Try
                For Each v In tts.GetInstalledVoices
                    Dim vi As String = v.VoiceInfo.Name
                    If Not bVoices.Contains(vi) Then
                        ReturnedVoices.Add(v.VoiceInfo.Name)
                    End If
                Next
            Catch ex As Exception
                ' On failure the error dialog is shown, and any names collected before the
                ' exception are still returned.
                showerr(ex.ToString)
            End Try
            Return ReturnedVoices.ToArray
        End Function
        Private Shared _CachedVoices As String()
        ''' <summary>
        ''' Filled once per process from a throwaway instance; after that the same array is returned
        ''' even if the installed voices or the blacklist change.
        ''' </summary>
        Friend Shared ReadOnly Property CachedVoices() As String()
            Get
                If SettingsContainer.Settings.TTS.TroubleShootDisableDotNetManaged Then Return (New String() {})
                If _CachedVoices Is Nothing Then
                    ' On the first read CacheVoices fills the field and control falls through to
                    ' the final Return.
                    CacheVoices()
                Else
                    Return _CachedVoices
                End If
                Return _CachedVoices
            End Get
        End Property
        Private Shared Sub CacheVoices()
            Dim TempVoices As New kbTTSDotNet
            _CachedVoices = TempVoices.GetVoices()
            TempVoices.Dispose()
            TempVoices = Nothing
        End Sub
        Private Sub showerr(ByVal ex As String)
            Initialize.ShowErr(ex, "System.Speech.Synthesis")
        End Sub
        Public Function SetVoice(ByVal VoiceString As String) As Boolean Implements IkbTTSSynth.SetVoice
            If SettingsContainer.Settings.TTS.TroubleShootDisableDotNetManaged Then Return False
            Dim bVoices As New List(Of String)
            bVoices.AddRange(Split(SettingsContainer.Settings.TTS.TroubleShootBlacklistNet, vbCrLf))
            ' A blacklisted name is rejected before anything is stored, so the previous voice
            ' stays in effect.
            If bVoices.Contains(VoiceString) Then Return False
            ' Remembered before SelectVoice so that Cancel can reapply it on a fresh synthesizer;
            ' it is stored even if the selection then fails.
            _voice = VoiceString
            Try
                tts.SelectVoice(VoiceString)
                Status.Engine = VoiceString
                ' Status.Engine changes only after SelectVoice succeeds; any exception from it
                ' becomes a False result.
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
        Private _textLength As Integer
        Public Sub Speak(ByVal TextToSpeak As String, ByVal IsXML As Boolean) Implements IkbTTSSynth.Speak
            If SettingsContainer.Settings.TTS.TroubleShootDisableDotNetManaged Then Return
            ' Empty or Nothing text becomes a single space, so _textLength is at least 1 and the
            ' engine is always handed a string.
            If String.IsNullOrEmpty(TextToSpeak) Then
                TextToSpeak = " "
            End If
            _textLength = TextToSpeak.Length
            ' SSML that contains a voice element makes Cancel rebuild the synthesizer instead of
            ' calling SpeakAsyncCancelAll; each Speak call resets the flag.
            safecancel = (IsXML AndAlso TextToSpeak.Contains("<voice"))
            Status.Text = TextToSpeak
            Status.TextFormat = IIf(IsXML, "SSML", "plain text / engine specific")
            ' The registration is undone by tts_SpeakCompleted, Cancel or Dispose.
            DebugCollector.Register(Me)
            If IsXML Then
                tts.SpeakSsmlAsync(TextToSpeak)
            Else
                tts.SpeakAsync(TextToSpeak)
            End If
        End Sub
        ''' <summary>
        ''' Blocks until speaking ends, then unregisters; it leaves safecancel as the last Speak
        ''' call set it.
        ''' </summary>
        Public Sub SpeakSync(ByVal TextToSpeak As String, ByVal IsXML As Boolean) Implements IkbTTSSynth.SpeakSync
            If SettingsContainer.Settings.TTS.TroubleShootDisableDotNetManaged Then Return
            If String.IsNullOrEmpty(TextToSpeak) Then
                TextToSpeak = " "
            End If
            _textLength = TextToSpeak.Length
            Status.Text = TextToSpeak
            Status.TextFormat = IIf(IsXML, "SSML", "plain text / engine specific")
            DebugCollector.Register(Me)
            If IsXML Then
                tts.SpeakSsml(TextToSpeak)
            Else
                tts.Speak(TextToSpeak)
            End If
            DebugCollector.UnRegister(Me)
        End Sub
        Private _outstream As IO.Stream
        Public Sub SetOutput(ByRef Outstream As Stream) Implements IkbTTSSynth.SetOutput
            If SettingsContainer.Settings.TTS.TroubleShootDisableDotNetManaged Then Return
            ' The stream format is built from Format at this moment; the default writes 16000 Hz,
            ' 16-bit, mono audio to the stream.
            Dim sfmt = New SpeechAudioFormatInfo(Format.Hz, Format.Bt, Format.Ch)
            tts.SetOutputToAudioStream(Outstream, sfmt)
            ' Kept so that Cancel can point a rebuilt synthesizer at the same stream.
            _outstream = Outstream
        End Sub
        Private safecancel As Boolean = False
        Public Sub Cancel() Implements IkbTTSSynth.Cancel
            If SettingsContainer.Settings.TTS.TroubleShootDisableDotNetManaged Then Return
            ' The old synthesizer is paused, replaced, and disposed on a low-priority background
            ' thread, so Cancel does not wait for disposal. Assigning the WithEvents field rewires
            ' SpeakCompleted to the new instance. SpeakProgress is attached to it with AddHandler,
            ' as in New.
            If safecancel Then
                Dim ttstmp = tts
                ttstmp.Pause()
                tts = New SpeechSynthesizer
                If Not SettingsContainer.Settings.TTS.DisableSpeakProgress Then
                    AddHandler tts.SpeakProgress, AddressOf tts_SpeakProgress
                End If
                Dim t = New System.Threading.Thread(Sub() ttstmp.Dispose()) With {.Priority = ThreadPriority.Lowest, .IsBackground = True}
                t.Start()
                ' A new SpeechSynthesizer starts with its own default voice and output, so the
                ' remembered voice and stream are reapplied to keep later Speak calls going to the
                ' same place.
                SetVoice(_voice)
                If _outstream IsNot Nothing Then
                    SetOutput(_outstream)
                End If
            Else
                If _outstream IsNot Nothing Then
                    ' Pending data is flushed to the stream before the queued speech is dropped.
                    _outstream.Flush()
                End If
                tts.SpeakAsyncCancelAll()
            End If
            DebugCollector.UnRegister(Me)
        End Sub
        Private Sub tts_SpeakCompleted(ByVal sender As Object, ByVal e As System.Speech.Synthesis.SpeakCompletedEventArgs) Handles tts.SpeakCompleted
            ' True only when the utterance was neither cancelled nor ended with an error; a
            ' completion caused by cancelling reports False.
            RaiseEvent Complete(Not e.Cancelled And IsNothing(e.Error))
            DebugCollector.UnRegister(Me)
        End Sub
        Private Sub tts_SpeakProgress(ByVal sender As Object, ByVal e As System.Speech.Synthesis.SpeakProgressEventArgs)
            ' Position is the character offset reached and Length is the full text length from the
            ' last Speak, so offset 50 of a 200-character text means a quarter is spoken;
            ' AudioLength carries the audio position.
            Dim p As New kbTTSProgressInfo With {.Position = e.CharacterPosition, .AudioLength = e.AudioPosition, .Length = _textLength}
            RaiseEvent Progress(p)
            ' Status keeps the offset and length of the word currently being spoken.
            Status.ReadingPosition = e.CharacterPosition
            Status.ReadingLength = e.CharacterCount
        End Sub
        Public Sub New()
            If SettingsContainer.Settings.TTS.TroubleShootDisableDotNetManaged Then Return
            tts = New SpeechSynthesizer
            ' Progress is only wired when DisableSpeakProgress is off; otherwise Progress never
            ' fires and the reading position in Status is never updated.
            If Not SettingsContainer.Settings.TTS.DisableSpeakProgress Then
                AddHandler tts.SpeakProgress, AddressOf tts_SpeakProgress
            End If
        End Sub
        Private disposedValue As Boolean        ' Для определения избыточных вызовов

        ' IDisposable
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not Me.disposedValue Then
                DebugCollector.UnRegister(Me)
                If disposing Then
                    ' The field is cleared before disposal, so members reached afterwards see
                    ' Nothing rather than a disposed synthesizer.
                    Dim ttstmp = tts
                    tts = Nothing
                    If ttstmp IsNot Nothing Then ttstmp.Dispose()
                End If
            End If
            ' Set after the first call as well, so repeated Dispose calls do nothing more.
            Me.disposedValue = True
        End Sub
        Public Sub Dispose() Implements System.IDisposable.Dispose
            ' Не изменяйте этот код. Разместите код очистки выше в методе Dispose(disposing As Boolean).
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

    End Class
End Namespace
