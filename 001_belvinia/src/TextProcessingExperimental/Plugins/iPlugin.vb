' Declares the flag values and the contract each text-processing plugin fulfils: it reports its
' flags and processes a Draft.
Namespace belvinia.TextProcessingExperimental.Plugins

    Public Enum ProcessingFlags
        Multiline = 0
        SingleLine = 1
        TokenProcessor = 2
        SingleThreaded = 1024
    End Enum

    Public Interface iTextProcessingPlugin

        ReadOnly Property ProcessingFlags() as ProcessingFlags
        sub Process(ByVal Processing as Draft)

    End Interface

End Namespace
