' Text layouts known to the synthesizer layer, with the same members as TTSLayout.
Imports belvinia.kbTTS

Namespace belvinia.kbTTS

    Friend Enum LayoutType
        PlainText
        ELAN
        SSML
        SXML
    End Enum

End Namespace
