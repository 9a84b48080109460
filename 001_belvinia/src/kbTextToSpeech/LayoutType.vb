' Same four layouts as TTSLayout, numbered 0 to 3 in the same order.
Namespace belvinia.kbTextToSpeech

Friend Enum LayoutType
	PlainText
	ELAN
	SSML
	SXML
End Enum
End Namespace
