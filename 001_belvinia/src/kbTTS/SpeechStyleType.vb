' Lists speech styles that a passage can take, from text blocks and dialogue to formatting,
' brackets, notes, images and links. Each style carries a Russian display name in its Description
' attribute.
Imports System.ComponentModel

Namespace belvinia.kbTTS

    Public Enum SpeechStyleType
        ''' <summary>
        ''' Numbering starts at 1, so Block through Url run 1 to 17; an unassigned value of 0
        ''' matches no style.
        ''' </summary>
        <Description("Блок")> Block = 1
        <Description("Диалог")> Dialog
        <Description("Повествование")> Narration
        <Description("Прямая речь 1")> Direct
        <Description("Прямая речь 2")> DirectAlt
        <Description("Автор")> Author
        <Description("Иностранная речь")> Foreign
        <Description("Курсив")> Emphasis
        <Description("Полужирный")> Strong
        <Description("Подчеркнутый")> Underline
        <Description("Зачеркнутый")> Strike
        <Description("Примечание")> Note
        <Description("Кавычки")> Quote
        <Description("Круглые скобки")> Brackets
        <Description("Квадратные скобки")> SBrackets
        <Description("Иллюстрации")> Img
        <Description("URL ссылки")> Url

    End Enum

End Namespace
