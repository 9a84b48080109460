' Categories of text blocks and speech styles, with a Description label for each member. Numbering
' starts at 1, so the 17 members run from 1 to 17, and 0, the value of an unset variable, names
' none of them.
Namespace belvinia.kbTextToSpeech

''' <summary>
''' Текстовые обозначения типов блоков и озвучек типа речи
''' </summary>
Public Enum SpeechStyleID
	<System.ComponentModel.Description("Блок")> [Block] = 1
	<System.ComponentModel.Description("Диалог")> [Dialog]
	<System.ComponentModel.Description("Повествование")> [Narration]
	''' <summary>
	''' Direct and DirectAlt are labeled direct speech 1 and 2, giving two separate styles for
	''' quoted speech.
	''' </summary>
	<System.ComponentModel.Description("Прямая речь 1")> [Direct]
	<System.ComponentModel.Description("Прямая речь 2")> [DirectAlt]
	<System.ComponentModel.Description("Автор")> [Author]
	<System.ComponentModel.Description("Иностранная речь")> [Foreign]
	''' <summary>
	''' Emphasis and Strong are labeled italic and bold, so the labels name the visual formatting
	''' rather than the member names.
	''' </summary>
	<System.ComponentModel.Description("Курсив")> [Emphasis]
	<System.ComponentModel.Description("Полужирный")> [Strong]
	<System.ComponentModel.Description("Подчеркнутый")> [Underline]
	<System.ComponentModel.Description("Зачеркнутый")> [Strike]
	<System.ComponentModel.Description("Примечание")> [Note]
	<System.ComponentModel.Description("Кавычки")> [Quote]
	''' <summary>
	''' Brackets means round brackets and SBrackets means square brackets.
	''' </summary>
	<System.ComponentModel.Description("Круглые скобки")> [Brackets]
	<System.ComponentModel.Description("Квадратные скобки")> [SBrackets]
	<System.ComponentModel.Description("Иллюстрации")> [Img]
	<System.ComponentModel.Description("URL ссылки")> [Url]
End Enum
End Namespace
