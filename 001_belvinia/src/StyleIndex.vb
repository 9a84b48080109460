Namespace belvinia
''' <summary>
''' Style mask for the text editor's ClearStyle: All clears every style, the same as
''' UInt16.MaxValue.
''' </summary>
Friend Enum StyleIndex As UShort
    All = UShort.MaxValue
End Enum
End Namespace
