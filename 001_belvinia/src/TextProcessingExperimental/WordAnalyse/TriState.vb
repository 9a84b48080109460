' Three-valued flag: Unknown is -1, so False is 0 and True is 1.
Namespace belvinia.TextProcessingExperimental.WordAnalyse
    Friend Enum TriState
        Unknown = -1
        [False]
        [True]
    End Enum

End Namespace
