' Lists output markup layouts for speech text, each with a Russian display name exposed through
' its Description attribute.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices

Imports belvinia.kbTTS

Namespace belvinia.TextProcessingExperimental

    Friend Enum TTSLayout
        <Description("Чистый текст")> PlainText
        <Description("ELAN")>ELAN
        <Description("SSML")>SSML
        <Description("SXML")>SXML
    End Enum


End Namespace
