' Encoder choices. Lame is 0 and is the default when unset.
Namespace belvinia.kbSettingsElements
Friend Enum Codec
	Lame = 0
	AAC = 1
	Custom = 2
End Enum
End Namespace
