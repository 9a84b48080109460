' Stands in for System.Speech.Synthesis (absent from Mono): SpeechSynthesizer and the types its callers
' use, speaking through espeak-ng (StubSpeech.EspeakEngine). The installed voices are espeak-ng's voices.
Imports System.Collections.ObjectModel
Imports System.Threading
Imports StubSpeech

Namespace System.Speech.Synthesis

    Public Enum SynthesizerState
        Ready
        Speaking
        Paused
    End Enum

    Public Class VoiceInfo
        Public ReadOnly Property Name As String
        Friend Sub New(name As String)
            Me.Name = name
        End Sub
    End Class

    Public Class InstalledVoice
        Public ReadOnly Property VoiceInfo As VoiceInfo
        Friend Sub New(info As VoiceInfo)
            VoiceInfo = info
        End Sub
    End Class

    ''' <summary>A queued text, returned by the Async forms.</summary>
    Public Class Prompt
        Friend Job As EspeakJob
        Public ReadOnly Property IsCompleted As Boolean
            Get
                Return Job IsNot Nothing AndAlso Job.IsCompleted
            End Get
        End Property
    End Class

    Public Class SpeakProgressEventArgs
        Inherits EventArgs
        ''' <summary>Position and length of the word in the text given to Speak.</summary>
        Public ReadOnly Property CharacterPosition As Integer
        Public ReadOnly Property CharacterCount As Integer
        ''' <summary>Audio time already produced when the word starts.</summary>
        Public ReadOnly Property AudioPosition As TimeSpan
        Friend Sub New(position As Integer, count As Integer, audio As TimeSpan)
            CharacterPosition = position
            CharacterCount = count
            AudioPosition = audio
        End Sub
    End Class

    ''' <summary>Cancelled, Error, and the Prompt as UserState.</summary>
    Public Class SpeakCompletedEventArgs
        Inherits ComponentModel.AsyncCompletedEventArgs
        Friend Sub New(prompt As Prompt, cancelled As Boolean, err As Exception)
            MyBase.New(err, cancelled, prompt)
        End Sub
    End Class

    ''' <summary>
    ''' Speaks with espeak-ng. Without an output set it plays on the default audio device. Events are
    ''' raised on the creating thread's synchronization context when it has one (the UI thread),
    ''' otherwise on the speaking thread. SpeakCompleted is raised for the Async forms only.
    ''' </summary>
    Public Class SpeechSynthesizer
        Implements IDisposable

        Private ReadOnly _engine As New EspeakEngine
        Private ReadOnly _context As SynchronizationContext = SynchronizationContext.Current

        Public Event SpeakProgress As EventHandler(Of SpeakProgressEventArgs)
        Public Event SpeakCompleted As EventHandler(Of SpeakCompletedEventArgs)

        Public Sub New()
            AddHandler _engine.Word, AddressOf EngineWord
            AddHandler _engine.Finished, AddressOf EngineFinished
        End Sub

        Public Function GetInstalledVoices() As ReadOnlyCollection(Of InstalledVoice)
            Return EspeakEngine.Voices.Select(Function(v) New InstalledVoice(New VoiceInfo(v.Name))).ToList().AsReadOnly()
        End Function

        Public Sub SelectVoice(name As String)
            Dim v = EspeakEngine.Voices.FirstOrDefault(Function(x) x.Name = name)
            If v Is Nothing Then Throw New ArgumentException("No installed voice is named """ & name & """.", "name")
            _engine.Voice = v
        End Sub

        ''' <summary>Raw PCM in the given format (no header) is written to the stream.</summary>
        Public Sub SetOutputToAudioStream(audioDestination As IO.Stream, formatInfo As AudioFormat.SpeechAudioFormatInfo)
            _engine.Hz = formatInfo.SamplesPerSecond
            _engine.Bits = formatInfo.BitsPerSample
            _engine.Channels = formatInfo.ChannelCount
            _engine.Output = AddressOf audioDestination.Write
            _engine.ToDevice = False
        End Sub

        Public Sub SetOutputToNull()
            _engine.Output = Nothing
            _engine.ToDevice = False
        End Sub

        Public ReadOnly Property State As SynthesizerState
            Get
                If _engine.Paused Then Return SynthesizerState.Paused
                Return If(_engine.Busy, SynthesizerState.Speaking, SynthesizerState.Ready)
            End Get
        End Property

        Public Sub Speak(textToSpeak As String)
            _engine.Enqueue(textToSpeak, False, Nothing).Wait()
        End Sub

        Public Sub SpeakSsml(textToSpeak As String)
            _engine.Enqueue(textToSpeak, True, Nothing).Wait()
        End Sub

        Public Function SpeakAsync(textToSpeak As String) As Prompt
            Dim p As New Prompt
            p.Job = _engine.Enqueue(textToSpeak, False, p)
            Return p
        End Function

        Public Function SpeakSsmlAsync(textToSpeak As String) As Prompt
            Dim p As New Prompt
            p.Job = _engine.Enqueue(textToSpeak, True, p)
            Return p
        End Function

        Public Sub SpeakAsyncCancel(prompt As Prompt)
            If prompt IsNot Nothing Then _engine.Cancel(prompt.Job)
        End Sub

        Public Sub SpeakAsyncCancelAll()
            _engine.CancelAll()
        End Sub

        Public Sub Pause()
            _engine.Pause()
        End Sub

        Public Sub [Resume]()
            _engine.Resume()
        End Sub

        Private Sub Raise(a As Action)
            If _context IsNot Nothing Then _context.Post(Sub(o) a(), Nothing) Else a()
        End Sub

        Private Sub EngineWord(job As EspeakJob, position As Integer, length As Integer, bytePosition As Long, audioPosition As TimeSpan)
            Dim e As New SpeakProgressEventArgs(position, length, audioPosition)
            Raise(Sub() RaiseEvent SpeakProgress(Me, e))
        End Sub

        Private Sub EngineFinished(job As EspeakJob, bytePosition As Long)
            Dim p = TryCast(job.Tag, Prompt)
            If p Is Nothing Then Return
            Dim e As New SpeakCompletedEventArgs(p, job.Cancelled, job.Error)
            Raise(Sub() RaiseEvent SpeakCompleted(Me, e))
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _engine.Dispose()
        End Sub
    End Class
End Namespace
