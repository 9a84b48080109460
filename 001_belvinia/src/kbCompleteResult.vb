' Four outcome values. Nope is 0, which is what an unset variable holds.
Namespace belvinia

Friend Enum kbCompleteResult
	Nope
	OpenFolder
	OpenLastFolder
	OpenPlaylist
End Enum

End Namespace
