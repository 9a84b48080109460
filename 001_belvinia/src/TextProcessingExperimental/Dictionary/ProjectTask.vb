' Wraps one project run in a Task that is created but not started, so the caller must start it.
' When started, it optionally times the run, passes itself to the processor, and returns the
' project. The processor can read Proj, report through Progress and check Cancellation. The token
' is not passed to the Task, so Cancel only signals it.
Imports System.Threading

Namespace belvinia.TextProcessingExperimental.Dictionary
Class ProjectTask
    Public Property Proj As kbProject
    Public Property Processor As ProjectProcessor
    Public Property Progress As New ParallelizedProgressStatus
    Public Property Task As Task(Of kbProject)
    Public ReadOnly Cancellation As New CancellationTokenSource
    Public Benchmark As Benchmark
    Sub New(Proj As kbProject, Processor As ProjectProcessor)
        Me.Proj = Proj
        Me.Processor = Processor
        Me.Task = New Task(Of kbProject)(AddressOf process)
    End Sub
    Public Sub Cancel()
        Cancellation.Cancel()
    End Sub
    Private Function process() As kbProject
        If SettingsContainer.Settings.Dic.BenchMark Then
            Benchmark = New Benchmark
            Benchmark.Start()
        End If
        Processor.ProcessProject(Me)
        If Benchmark IsNot Nothing Then
            Benchmark.Finish()
        End If
        Return Proj
    End Function
End Class
End Namespace
