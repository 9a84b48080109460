' Synthesis back ends. DotNET is 0 and is the default when unset.
Namespace belvinia.kbTextToSpeech

Friend Enum kbTTSApi
	DotNET
	SAPI5
End Enum

End Namespace
