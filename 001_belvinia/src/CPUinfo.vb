Namespace belvinia
''' <summary>
''' The processor count the thread pools fall back to when no thread count is set.
''' </summary>
Friend Class CPUinfo
    Public Shared ReadOnly Property CPUThreadCount As Integer
        Get
            Return Environment.ProcessorCount
        End Get
    End Property
End Class
End Namespace
