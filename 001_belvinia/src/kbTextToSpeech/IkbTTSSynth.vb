' Speech synthesizer contract with these parts: list voices, select one by its string, and speak
' plain or XML text. Speaking runs either asynchronously, reporting through Progress and then
' Complete, or synchronously. Output can be redirected to a stream. Implementers are disposable.
Namespace belvinia.kbTextToSpeech

Friend Interface IkbTTSSynth
	Inherits IDisposable

	Delegate Sub CompleteEventHandler(ByVal Success As Boolean)
	Delegate Sub ProgressEventHandler(ByVal e As kbTTSProgressInfo)

	Function GetVoices() As String()
	Function SetVoice(ByVal VoiceString As String) As Boolean
	Sub Speak(ByVal TextToSpeak As String, ByVal IsXML As Boolean)
	Sub SpeakSync(ByVal TextToSpeak As String, ByVal IsXML As Boolean)

	Event Complete As CompleteEventHandler
	Event Progress As ProgressEventHandler

	''' <summary>
	''' ByRef lets an implementation replace the caller's stream variable, not only write to it.
	''' </summary>
	Sub SetOutput(ByRef OutStream As IO.Stream)
	Sub Cancel()

	Property Format As kbTTSFMT
	ReadOnly Property Status As kbTTSStatus
	ReadOnly Property Speaking As Boolean
End Interface


End Namespace
