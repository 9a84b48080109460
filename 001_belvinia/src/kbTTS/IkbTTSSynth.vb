' Contract for a disposable speech synthesizer. It lists and selects voices and speaks plain or
' XML text. It can redirect audio to a stream, cancel, expose format and status, and raise
' Complete with a success flag.
Imports belvinia.kbTTS
Namespace belvinia.kbTTS
Friend interface IkbTTSSynth
    inherits IDisposable

    Function GetVoices() As String()
    Function SetVoice(ByVal VoiceString As String) As Boolean
    Sub Speak(ByVal TextToSpeak As String, ByVal IsXML As Boolean)
    Sub SpeakSync(ByVal TextToSpeak As String, ByVal IsXML As Boolean)
    Event Complete(ByVal Success As Boolean)

    Sub SetOutput(ByRef OutStream As IO.Stream)

    Sub Cancel()

    Property Format() As kbTTSFMT

    ReadOnly Property Status() As kbTTSStatus
    ReadOnly Property Speaking() As Boolean

    Delegate Sub ProgressEventHandler(ByVal e As kbTTSProgressInfo)
End Interface
End Namespace
