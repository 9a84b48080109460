' Times a text-processing run and samples this process's CPU load over the same interval.
' Benchmark is a Stopwatch whose Start and Stop also drive a private PerfCounter that reads the
' process "% Processor Time" counter at both ends. Stop must follow Start: it finalises the
' figures, releases the counter, appends the run to the shared PerfResults list and raises the
' shared PerformanceReport event.
Namespace belvinia.TextProcessing

    Friend Class Benchmark
        Inherits Stopwatch

        Public Property TextLength As Long
        Public Property TimeStart As Date
        Public Property TimeEnd As Date
        Public Property CpuUsage As Single
        Public Property ChunkSize As Long
        Public Property ChunkCount As Long
        Public Property ThreadCount As Long
        Public ReadOnly Property CharsPerSec As Single
            Get
                ' 50,000 characters over 2.5 s gives 20,000; zero elapsed time yields Infinity or
                ' NaN rather than an exception.
                Return CSng(TextLength / Elapsed.TotalSeconds)
            End Get
        End Property
        Public Property Proj As String
        Public Property Optimize As Integer
        Public Property Priority As String
        Public Property RulesRegEx As Integer
        Public Property RulesSimple As Integer

        ''' <summary>
        ''' Released in Stop, so one Benchmark measures one interval.
        ''' </summary>
        Private PerfCounter As New PerfCounter
        ''' <summary>
        ''' Shared by all instances; Stop appends each finished run and nothing here removes
        ''' entries.
        ''' </summary>
        Friend Shared ReadOnly PerfResults As New List(Of Benchmark)

        Public Shadows Sub Start()
            TimeStart = Now
            ' The counter starts before the stopwatch and stops after it, so the CPU sample spans
            ' the timed interval.
            PerfCounter.StartCounter()
            MyBase.Start()
        End Sub
        Public Shadows Sub [Stop]()
            MyBase.Stop()
            TimeEnd = Now
            PerfCounter.StopCounter()
            CpuUsage = PerfCounter.CpuUsage
            PerfCounter.Dispose()
            PerfCounter = Nothing


            PerfResults.Add(Me)
            RaiseEvent PerformanceReport(Me, New PerfReportEventArgs With {.Result = Me})
        End Sub

        Public Shared Event PerformanceReport(ByVal sender As Object, ByVal e As PerfReportEventArgs)
        Friend Class PerfReportEventArgs : Inherits EventArgs
            Public Result As Benchmark
        End Class
    End Class

    Friend Class PerfCounter
        Implements IDisposable

        Private PerformanceCounter As Diagnostics.PerformanceCounter = Nothing

        Private Val1 As Long = 1
        Private Val2 As Long = 1
        Private Time1 As Date
        Private Time2 As Date
        Private ProcessTime As TimeSpan

        Private _CpuUsage As Single = 0

        Public Sub StartCounter()
            ' If the counter could not be created, start and stop do nothing and CpuUsage stays 0.
            If PerformanceCounter Is Nothing Then Exit Sub

            Time1 = Now
            Val1 = PerformanceCounter.RawValue
            PerformanceCounter.NextValue()
        End Sub

        Public Sub StopCounter()
            If PerformanceCounter Is Nothing Then Exit Sub

            Time2 = Now
            ProcessTime = Time2 - Time1
            Val2 = PerformanceCounter.RawValue
            Dim cores As Integer = Math.Max(1, Environment.ProcessorCount)
            ' The raw CPU-time delta is divided by wall-clock ticks and by cores: 40,000,000 over
            ' 20,000,000 ticks on 4 cores gives 0.5. A zero-length interval keeps the previous
            ' value.
            If ProcessTime.Ticks > 0 Then _CpuUsage = CSng((Val2 - Val1) / ProcessTime.Ticks / cores)
        End Sub

        Public ReadOnly Property CpuUsage As Single
            Get
                ' Capped at 1, so callers get a fraction from 0 to 1.
                Return Math.Min(_CpuUsage, 1)
            End Get
        End Property

        Public Sub New()
            Try
                PerformanceCounter = New Diagnostics.PerformanceCounter("Process", "% Processor Time", Diagnostics.Process.GetCurrentProcess.ProcessName, True)
            Catch ex As Exception
            End Try
        End Sub

        Private disposedValue As Boolean ' To detect redundant calls

        ' IDisposable
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                    Try
                        ' The Try also covers a counter that was never created, where this call on
                        ' Nothing would throw.
                        PerformanceCounter.Dispose()
                    Catch ex As Exception
                    End Try
                End If
            End If
            Me.disposedValue = True
        End Sub

#Region " IDisposable Support "
        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region
    End Class
End Namespace
