Namespace belvinia
''' <summary>
''' kbProjectBlock.Status. 0 means the block has not been written yet; BlocksComplete counts
''' every other value.
''' </summary>
Friend Enum BlockStatus
    TextWritten = 1
End Enum
End Namespace
