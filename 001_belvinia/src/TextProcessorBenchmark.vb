' Holds the measurements and settings of one text-processing run: text size, start and end times,
' CPU usage, chunking and thread figures, plus rule counts. Duration and throughput are derived
' from the stored values.
Namespace belvinia
Friend Class TextProcessorBenchmark

    Property TextLength As Long
    Property TimeStart As DateTime
    Property TimeEnd As DateTime
    Property CpuUsage As Single
    Property ChunkSize As Long
    Property ChunkCount As Long
    Property ThreadCount As Long
    Public ReadOnly Property ProcessTime As TimeSpan
        Get
            Return TimeEnd - TimeStart
        End Get
    End Property
    Public ReadOnly Property CharsPerSec As Single
        Get
            ' Divides TextLength by the elapsed seconds in floating point. For example, 1,000,000
            ' characters over 2 seconds gives 500,000. A zero duration yields Infinity, or NaN
            ' when TextLength is also zero, rather than an error.
            Return CSng(TextLength / ProcessTime.TotalSeconds)
        End Get
    End Property

    Property Proj As String
    Property Optimize As Integer
    Property Priority As String
    Property RulesRegEx As Integer
    Property RulesSimple As Integer

End Class
End Namespace
