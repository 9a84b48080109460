' Lists four text markup layouts, whose Description attributes supply display labels. The
' numbering matches LayoutType's implicit 0 to 3.
Namespace belvinia.TextProcessing
Friend Enum TTSLayout
	<System.ComponentModel.Description("Чистый текст")> PlainText = 0
	<System.ComponentModel.Description("ELAN")> ELAN = 1
	<System.ComponentModel.Description("SSML")> SSML = 2
	<System.ComponentModel.Description("SXML")> SXML = 3
End Enum
End Namespace
