' Defines plugin contracts for processing a whole Draft or transforming a string. Implementers of
' both are initialized before use.
Namespace belvinia.TextProcessing

Namespace Plugins

''' <summary>
''' Each value is a single bit, so flags can be combined with Or and tested with And.
''' </summary>
Public Enum ProcessingFlags
	Multiline = 1
	SingleLine = 2
	TokenProcessor = 4
	SingleThreaded = 1024
	External = 16384
End Enum

Friend Interface iDraftProcessor
	Inherits iPlugin

	Sub Process(ByVal Draft As Draft)
	Sub Initialize()
	ReadOnly Property ProcessingFlags As ProcessingFlags

End Interface

Friend Interface iStringProcessor
	Inherits iPlugin

	Function Process(ByVal Text As String) As String
	Sub Initialize()

	Property Enabled As Boolean
End Interface

End Namespace
End Namespace
