Namespace belvinia.TextProcessingExperimental
''' <summary>
''' this class is used to measure cpu usage for speed / cpu power tests except during optimization
''' </summary>
''' <remarks></remarks>
Friend Class PerfCounter : Implements IDisposable

    Friend Property PerformanceCounter As PerformanceCounter

    Sub New()

        ' A read-only counter for this process, looked up by process name.
        PerformanceCounter = New PerformanceCounter("Process", "% Processor Time", Process.GetCurrentProcess.ProcessName, True)

    End Sub

    Private Val1 As Long, Val2 As Long, Time1 As Date, Time2 As Date, ProcessTime As TimeSpan

    Public Sub StartCounter()

        Time1 = Now
        Val1 = PerformanceCounter.RawValue
        ' The first NextValue of a counter returns 0. This call only primes it, and the usage
        ' itself comes from RawValue.
        PerformanceCounter.NextValue()

    End Sub

    Public Sub StopCounter()

        Time2 = Now
        ProcessTime = Time2 - Time1

        Val2 = PerformanceCounter.RawValue


        Dim cores As Integer = Math.Max(1, Environment.ProcessorCount) ' since we are using ALL cores, it is cpu-usage = 1 - (1/cores) increase = 1.
        ' RawValue counts processor time in 100-nanosecond units, the same unit as TimeSpan.Ticks.
        ' Example: 4 s of processor time over 2 s on 4 cores gives 4 / 2 / 4 = 0.5.
        If ProcessTime.Ticks > 0 Then _CpuUsage = CSng((Val2 - Val1) / ProcessTime.Ticks / cores)


    End Sub

    Private _CpuUsage As Single

    Public ReadOnly Property CpuUsage As Single
        Get
            ' Values above 1, including Infinity from a zero elapsed time, are reported as 1.
            Return Math.Min(_CpuUsage, 1.0!)
        End Get
    End Property

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                Try
                    ' Errors while releasing the counter are ignored, so Dispose never throws.
                    PerformanceCounter.Dispose()
                Catch ex As Exception

                End Try
            End If
        End If
        ' Set outside the check, so later calls do nothing.
        Me.disposedValue = True
    End Sub


    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
End Namespace
