' Stands in for the SpVoice, SpObjectToken and SpeechVoiceSpeakFlags COM classes of the speech
' library interop (SpeechLib), which Mono lacks. Compiled into 001 beside its SpeechLib/*.vb
' interfaces; speaks through espeak-ng (StubSpeech.EspeakEngine in stubs.dll). The voices are
' espeak-ng's voices.
Imports System.Threading
Imports StubSpeech

Namespace SpeechLib

    <Flags>
    Public Enum SpeechVoiceSpeakFlags
        SVSFlagsAsync = 1
        SVSFPurgeBeforeSpeak = 2
        SVSFIsXML = 8
    End Enum

    ''' <summary>A voice token; its "Name" attribute is the voice name.</summary>
    Public Class SpObjectToken
        Friend ReadOnly Voice As EspeakVoice
        Friend Sub New(voice As EspeakVoice)
            Me.Voice = voice
        End Sub
        Public Function GetAttribute(AttributeName As String) As String
            If AttributeName = "Name" Then Return Voice.Name
            Return Nothing
        End Function
    End Class

    Friend Class SpObjectTokens
        Implements ISpeechObjectTokens
        Private ReadOnly _tokens As List(Of SpObjectToken)
        Friend Sub New(tokens As List(Of SpObjectToken))
            _tokens = tokens
        End Sub
        Public ReadOnly Property Count As Integer Implements ISpeechObjectTokens.Count
            Get
                Return _tokens.Count
            End Get
        End Property
        Public Function Item(Index As Integer) As SpObjectToken Implements ISpeechObjectTokens.Item
            Return _tokens(Index)
        End Function
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _tokens.GetEnumerator()
        End Function
    End Class

    ''' <summary>
    ''' Speak returns a stream number; Word and EndStream carry it. Audio goes to AudioOutputStream:
    ''' an SpCustomStream with a BaseStream gets raw PCM in its Format.Type, otherwise the default
    ''' audio device plays it. Events are raised on the creating thread's synchronization context when
    ''' it has one (the UI thread), otherwise on the speaking thread.
    ''' </summary>
    Public Class SpVoice
        Private ReadOnly _engine As New EspeakEngine
        Private ReadOnly _context As SynchronizationContext = SynchronizationContext.Current
        Private _streamNumber As Integer

        Public Event Word As _ISpeechVoiceEvents_WordEventHandler
        Public Event EndStream(StreamNumber As Integer, StreamPosition As Object)

        Public Property AudioOutputStream As ISpeechBaseStream = New SpCustomStream()
        Public Property Voice As SpObjectToken

        Public Sub New()
            AddHandler _engine.Word, AddressOf EngineWord
            AddHandler _engine.Finished, AddressOf EngineFinished
        End Sub

        Public Function GetVoices() As ISpeechObjectTokens
            Return New SpObjectTokens(EspeakEngine.Voices.Select(Function(v) New SpObjectToken(v)).ToList())
        End Function

        Public Function Speak(Text As String, Flags As SpeechVoiceSpeakFlags) As Integer
            If (Flags And SpeechVoiceSpeakFlags.SVSFPurgeBeforeSpeak) <> 0 Then _engine.CancelAll()
            ' SpeechAudioFormatType 4..39: 4 + 4 * rate index + 2 for 16 bits + 1 for stereo.
            Dim t As Integer = AudioOutputStream.Format.Type
            If t < 4 OrElse t > 39 Then t = SpeechAudioFormatType.SAFT22kHz16BitMono
            _engine.Hz = {8000, 11025, 12000, 16000, 22050, 24000, 32000, 44100, 48000}((t - 4) \ 4)
            _engine.Bits = If(((t - 4) And 2) <> 0, 16, 8)
            _engine.Channels = If(((t - 4) And 1) <> 0, 2, 1)
            _engine.Voice = If(Voice Is Nothing, Nothing, Voice.Voice)
            Dim custom = TryCast(AudioOutputStream, SpCustomStream)
            Dim target = If(custom Is Nothing, Nothing, custom.BaseStream)
            _engine.ToDevice = target Is Nothing
            _engine.Output = If(target Is Nothing, Nothing, Sub(b As Byte(), o As Integer, n As Integer)
                                                                 Dim slice(n - 1) As Byte
                                                                 Buffer.BlockCopy(b, o, slice, 0, n)
                                                                 target.Write(slice, n, IntPtr.Zero)
                                                             End Sub)
            Dim number = Interlocked.Increment(_streamNumber)
            Dim job = _engine.Enqueue(Text, (Flags And SpeechVoiceSpeakFlags.SVSFIsXML) <> 0, number)
            If (Flags And SpeechVoiceSpeakFlags.SVSFlagsAsync) = 0 Then job.Wait()
            Return number
        End Function

        Private Sub Raise(a As Action)
            If _context IsNot Nothing Then _context.Post(Sub(o) a(), Nothing) Else a()
        End Sub

        Private Sub EngineWord(job As EspeakJob, position As Integer, length As Integer, bytePosition As Long, audioPosition As TimeSpan)
            Raise(Sub() RaiseEvent Word(CInt(job.Tag), bytePosition, position, length))
        End Sub

        Private Sub EngineFinished(job As EspeakJob, bytePosition As Long)
            Raise(Sub() RaiseEvent EndStream(CInt(job.Tag), bytePosition))
        End Sub
    End Class
End Namespace
