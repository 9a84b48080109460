' Records one measured run of text processing. A caller fills the descriptive properties (text
' length, chunking, thread count, project, rule counts), then calls Start to stamp the wall-clock
' start and begin CPU sampling. It then calls Finish, which stamps the end, copies the CPU share
' from its PerfCounter and releases the counter. Finish also appends the instance to the shared
' PerfResults list and raises the shared PerformanceReport event, so listeners see each finished
' run without holding a reference to it.
Namespace belvinia.TextProcessingExperimental
''' <summary>
''' a simple class to measure and compare performances
''' </summary>
''' <remarks></remarks>
Friend Class Benchmark

    Private _TextLength As Long, _TimeStart As Date, _TimeEnd As Date, _CpuUsage As Single, _ChunkSize As Long, _ChunkCount As Long, _ThreadCount As Long
    Private _Proj As String, _Optimize As Integer, _Priority As String, _RulesRegEx As Integer, _RulesSimple As Integer

    ''' <summary>
    ''' Shared by all instances and appended to by Finish, one entry per completed run; nothing in
    ''' this class removes entries.
    ''' </summary>
    Friend Shared ReadOnly PerfResults As New Collections.Generic.List(Of Benchmark)


    ''' <summary>
    ''' Created with each Benchmark and released in Finish, so one instance measures a single
    ''' Start/Finish pair; calling Start or Finish again afterwards would reach the cleared field.
    ''' </summary>
    Private PerfCounter As New PerfCounter

    Public Property TextLength As Long
        Get
            Return _TextLength
        End Get
        Set(value As Long)
            _TextLength = value
        End Set
    End Property

    Public Property TimeStart As Date
        Get
            Return _TimeStart
        End Get
        Set(value As Date)
            _TimeStart = value
        End Set
    End Property

    Public Property TimeEnd As Date
        Get
            Return _TimeEnd
        End Get
        Set(value As Date)
            _TimeEnd = value
        End Set
    End Property

    Public Property CpuUsage As Single
        Get
            Return _CpuUsage
        End Get
        Set(value As Single)
            _CpuUsage = value
        End Set
    End Property

    Public Property ChunkSize As Long
        Get
            Return _ChunkSize
        End Get
        Set(value As Long)
            _ChunkSize = value
        End Set
    End Property

    Public Property ChunkCount As Long
        Get
            Return _ChunkCount
        End Get
        Set(value As Long)
            _ChunkCount = value
        End Set
    End Property

    Public Property ThreadCount As Long
        Get
            Return _ThreadCount
        End Get
        Set(value As Long)
            _ThreadCount = value
        End Set
    End Property

    Public ReadOnly Property ProcessTime As TimeSpan
        Get
            ' Wall-clock difference between the Start and Finish stamps, so it is only meaningful
            ' once both have run.
            Return TimeEnd - TimeStart
        End Get
    End Property
    Public ReadOnly Property CharsPerSec As Single
        Get
            ' Throughput from the two stamps, e.g. 50,000 characters over 2.5 seconds gives
            ' 20,000. The Long is divided as a Double before narrowing to Single, so a zero
            ' duration yields infinity or NaN instead of an exception.
            Return CSng(TextLength / ProcessTime.TotalSeconds)
        End Get
    End Property

    Public Property Proj As String
        Get
            Return _Proj
        End Get
        Set(value As String)
            _Proj = value
        End Set
    End Property

    Public Property Optimize As Integer
        Get
            Return _Optimize
        End Get
        Set(value As Integer)
            _Optimize = value
        End Set
    End Property

    Public Property Priority As String
        Get
            Return _Priority
        End Get
        Set(value As String)
            _Priority = value
        End Set
    End Property

    Public Property RulesRegEx As Integer
        Get
            Return _RulesRegEx
        End Get
        Set(value As Integer)
            _RulesRegEx = value
        End Set
    End Property

    Public Property RulesSimple As Integer
        Get
            Return _RulesSimple
        End Get
        Set(value As Integer)
            _RulesSimple = value
        End Set
    End Property

    Public Sub Start()

        TimeStart = Now
        PerfCounter.StartCounter()

    End Sub

    Public Sub Finish()

        TimeEnd = Now
        ' Order matters here: the counter is stopped and its CpuUsage copied before Dispose, after
        ' which the field is cleared.
        PerfCounter.StopCounter()
        CpuUsage = PerfCounter.CpuUsage
        PerfCounter.Dispose()
        PerfCounter = Nothing

        ' Added to the shared list before the event fires, so handlers already find this run in
        ' PerfResults.
        PerfResults.Add(Me)
        RaiseEvent PerformanceReport(Me, New PerfReportEventArgs With {.Result = Me})

    End Sub

    Friend Class PerfReportEventArgs : Inherits EventArgs
        Public Result As Benchmark
    End Class
    ''' <summary>
    ''' Shared event: handlers subscribe once on the class and receive every instance's report, with
    ''' sender and e.Result being the same Benchmark.
    ''' </summary>
    Public Shared Event PerformanceReport(sender As Object, e As PerfReportEventArgs)

End Class


End Namespace
