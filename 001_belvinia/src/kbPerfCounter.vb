' Measures the current process's CPU share over a timed span by reading the "% Processor Time"
' counter at the start and at the end. Call StartCounter, then StopCounter, then read CpuUsage.
' Dispose releases the counter.
Imports System.Diagnostics

Namespace belvinia
Friend Class kbPerfCounter
    Implements IDisposable

    Friend Property PerformanceCounter As PerformanceCounter

    Dim Val1 As Long
    Dim Val2 As Long

    Dim Time1 As DateTime
    Dim Time2 As DateTime

    Dim ProcessTime As TimeSpan

    Private _CpuUsage As Single

    Sub New()
        ' The counter is opened read-only for the instance named after the current process name.
        PerformanceCounter = New Diagnostics.PerformanceCounter("Process", "% Processor Time", System.Diagnostics.Process.GetCurrentProcess.ProcessName, True)
    End Sub
    Public Sub StartCounter()
        Time1 = Now
        Val1 = PerformanceCounter.RawValue
        PerformanceCounter.NextValue()
    End Sub
    Public Sub StopCounter()
        Time2 = Now
        ProcessTime = Time2 - Time1
        Val2 = PerformanceCounter.RawValue


        Dim ProcCount As Integer = Math.Max(1, Environment.ProcessorCount)
        ' Treats the raw counter as 100-ns units, the same unit as TimeSpan ticks, so the ratio is
        ' the share of one core, which is then spread over all cores. For example, a rise of
        ' 20,000,000 over 10,000,000 ticks on 4 cores gives 2 / 4 = 0.5. A zero-tick span gives
        ' Infinity or NaN.
        _CpuUsage = CSng((Val2 - Val1) / ProcessTime.Ticks / ProcCount)
    End Sub
    Public ReadOnly Property CpuUsage As Single
        Get
            ' Readings above 1 are clamped to 1. A NaN reading passes through unchanged.
            Return Math.Min(_CpuUsage, 1.0F)
        End Get
    End Property


#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls
    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Later calls do nothing, because the flag is set whether or not disposing was true.
        ' Errors raised while disposing the counter are swallowed.
        If Not Me.disposedValue Then
            If disposing Then
                Try
                    PerformanceCounter.Dispose()
                Catch ex As Exception

                End Try
            End If
        End If
        Me.disposedValue = True
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
End Namespace
