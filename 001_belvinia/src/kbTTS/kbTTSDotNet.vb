' Wraps the System.Speech SpeechSynthesizer behind IkbTTSSynth: callers pick a voice, can route
' audio to a stream in the Format settings, then speak plain text or SSML, either asynchronously
' or blocking. Each speak call records the text in Status and registers with DebugCollector, and
' completion, cancellation and disposal unregister it. SpeakCompleted becomes the Complete event,
' and SpeakProgress, when settings enable it, becomes Progress plus Status reading positions. The
' chosen voice and output stream are kept so Cancel can rebuild a fresh synthesizer with the same
' setup.
Imports System.Speech
Imports System.Speech.Recognition
Imports System.Speech.Synthesis
Imports System.Threading
Imports System.ComponentModel
Imports System.IO

Imports System.Speech.AudioFormat
Namespace belvinia.kbTTS
''' <summary>
''' This is a voice synthesizer class. There is currently just one module (using Microsoft Windows TTS engine), but adaption for others is possible (simply see kbTTSNULL or kbTTSDotNet to find out how).
''' </summary>
Friend Class kbTTSDotNet
    Implements IkbTTSSynth
    Implements IDisposable

    Public ReadOnly Property Status As New kbTTSStatus Implements IkbTTSSynth.Status

    Public ReadOnly Property Speaking As Boolean Implements IkbTTSSynth.Speaking
        Get
            Return tts.State = SynthesizerState.Speaking
        End Get
    End Property

    ''' <summary>
    ''' Declared WithEvents, so assigning a new synthesizer in Cancel moves the Handles subscription
    ''' for SpeakCompleted to it; the SpeakProgress handler is attached with AddHandler, is not
    ''' moved, and is added again there.
    ''' </summary>
    Private WithEvents tts As SpeechSynthesizer = New SpeechSynthesizer()

    Private _fmt As kbTTSFMT
    Property Format As kbTTSFMT Implements IkbTTSSynth.Format
        Get
            ' Lazily defaults to 16000 Hz, 16-bit, mono on first read when nothing was assigned.
            If _fmt Is Nothing Then
                _fmt = New kbTTSFMT(16000, 16, 1)
            End If
            Return _fmt
        End Get
        Set(ByVal value As kbTTSFMT)
            _fmt = value
        End Set
    End Property


    Public Event Complete As IkbTTSSynth.CompleteEventHandler Implements IkbTTSSynth.Complete
    Friend Event Progress As IkbTTSSynth.ProgressEventHandler

    Function GetVoices() As String() Implements IkbTTSSynth.GetVoices
        Dim list As New List(Of String)
        For Each item In tts.GetInstalledVoices
            list.Add(item.VoiceInfo.Name)
        Next
        Return list.ToArray
    End Function

    Private _voice As String
    ''' <summary>
    ''' Selects voice
    ''' </summary>
    ''' <param name="VoiceString">"Microsoft TTS Name of voice"</param>
    ''' <returns>True = Success | False = Unable to assign voice</returns>
    Function SetVoice(ByVal VoiceString As String) As Boolean Implements IkbTTSSynth.SetVoice
        ' Stored before SelectVoice so Cancel can reapply it to a replacement synthesizer, even
        ' when this selection fails and False is returned.
        _voice = VoiceString
        Try
            tts.SelectVoice(VoiceString)
            Status.Engine = VoiceString
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private safecancel As Boolean = False
    Public Sub Speak(ByVal TextToSpeak As String, ByVal IsXML As Boolean) Implements IkbTTSSynth.Speak
        If String.IsNullOrEmpty(TextToSpeak) Then TextToSpeak = " "
        _textLength = TextToSpeak.Length
        ' Only SSML that contains a voice element takes the replace-the-synthesizer path in
        ' Cancel; everything else is cancelled in place.
        safecancel = IsXML AndAlso TextToSpeak.Contains("<voice")
        Status.Text = TextToSpeak
        Status.TextFormat = IIf(IsXML, "SSML", "plain text / engine specific")
        DebugCollector.Register(Me)
        If IsXML Then
            tts.SpeakSsmlAsync(TextToSpeak)
        Else
            tts.SpeakAsync(TextToSpeak)
        End If
    End Sub

    Public Sub SpeakSync(ByVal TextToSpeak As String, ByVal IsXML As Boolean) Implements IkbTTSSynth.SpeakSync
        If String.IsNullOrEmpty(TextToSpeak) Then TextToSpeak = " "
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

    ''' <summary>
    ''' Assigns output to stream in selected format
    ''' </summary>
    ''' <param name="Outstream">Output stream</param>
    Private _outstream As Stream
    Public Sub SetOutput(ByRef Outstream As Stream) Implements IkbTTSSynth.SetOutput
        ' The integer Format fields are cast straight to the AudioBitsPerSample and AudioChannel
        ' enumerations, so Bt and Ch must hold values those enumerations define.
        Dim fmt As New SpeechAudioFormatInfo(Format.Hz, CType(Format.Bt, AudioBitsPerSample), CType(Format.Ch, AudioChannel))
        tts.SetOutputToAudioStream(Outstream, fmt)
        ' Kept so Cancel can attach the same stream to a replacement synthesizer.
        _outstream = Outstream
    End Sub

    ''' <summary>
    ''' Cancels read/synth operation, if supoorted
    ''' </summary>
    Public Sub Cancel() Implements IkbTTSSynth.Cancel
        If safecancel Then
            ' The old synthesizer is paused and then disposed on a low-priority background thread,
            ' so Cancel does not wait for the disposal; the new instance gets the progress
            ' handler, voice and output stream again.
            tts.Pause()
            Dim thr As New Thread(AddressOf Dispose_Safe)
            thr.Priority = ThreadPriority.Lowest
            thr.IsBackground = True
            thr.Start(tts)
            tts = New SpeechSynthesizer
            If Not SettingsContainer.Settings.TTS.DisableSpeakProgress Then AddHandler tts.SpeakProgress, AddressOf tts_SpeakProgress
            SetVoice(_voice)
            If _outstream IsNot Nothing Then SetOutput(_outstream)
        Else
            ' Buffered audio is flushed to the output stream before the pending async speech is
            ' cancelled.
            If _outstream IsNot Nothing Then _outstream.Flush()
            tts.SpeakAsyncCancelAll()
        End If
        DebugCollector.UnRegister(Me)
    End Sub

    Private _textLength As Integer

    Private Sub tts_SpeakCompleted(ByVal sender As Object, ByVal e As System.Speech.Synthesis.SpeakCompletedEventArgs) Handles tts.SpeakCompleted
        Dim Completed As Boolean
        ' Not binds tighter than And, so the result is True only when the operation was neither
        ' cancelled nor failed.
        Completed = Not e.Cancelled And IsNothing(e.Error)
        RaiseEvent Complete(Completed)
        DebugCollector.UnRegister(Me)
    End Sub

    Private Sub tts_SpeakProgress(sender As Object, e As SpeakProgressEventArgs)
        Dim e2 As New kbTTSProgressInfo
        e2.Position = e.CharacterPosition
        e2.AudioLength = e.AudioPosition
        ' Length is the whole text length from the last speak call, whereas Status.ReadingLength
        ' gets the character count of the word being spoken.
        e2.Length = _textLength
        RaiseEvent Progress(e2)

        Status.ReadingPosition = e.CharacterPosition
        Status.ReadingLength = e.CharacterCount
    End Sub


    Public Sub New()
        ' The progress handler is attached by hand and only when settings allow it; Cancel repeats
        ' the same check for a replacement synthesizer.
        If Not SettingsContainer.Settings.TTS.DisableSpeakProgress Then
            AddHandler tts.SpeakProgress, AddressOf tts_SpeakProgress
        End If
    End Sub

    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Overloads Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                If Not tts Is Nothing Then
                    tts.Dispose()
                End If
            End If

            DebugCollector.UnRegister(Me)
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Takes Object to fit a parameterized thread start; Cancel passes the replaced synthesizer
    ''' here.
    ''' </summary>
    Private Sub Dispose_Safe(ByVal synth As Object)
        CType(synth, SpeechSynthesizer).Dispose()
    End Sub
#End Region

End Class
End Namespace
