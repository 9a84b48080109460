' Three-valued flag that puts Unknown at -1, apart from False and True.
Namespace belvinia.TextProcessing.WordAnalyse

Friend Enum TriState
	Unknown = -1
	[False] = 0
	[True] = 1
End Enum
End Namespace
