' Speech backends to choose between: the .NET speech library or SAPI 5.
Imports belvinia.kbTTS

Namespace belvinia.kbTTS

    Friend Enum kbTTSApi
        DotNET
        SAPI5
    End Enum

End Namespace
