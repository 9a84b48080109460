' Holds a project, the processor that works on it, a progress status and a cancellation source. It
' wraps them around an unstarted Task(Of kbProject) whose body passes this object to
' ProcessProject and returns the project. The owner must start Task itself.
Imports System.Runtime.CompilerServices
Imports System.Threading
Imports belvinia
Imports System.Threading.Tasks
Imports belvinia.Progress

Namespace belvinia.TextProcessing
Class ProjectTask
    Public Sub New(Proj As kbProject, Processor As ProjectProcessor)
        Me.Proj = Proj
        Me.Processor = Processor
        ' The task is created cold; the owner starts it, and a Task can be started only once.
        Me.Task = New Task(Of kbProject)(AddressOf process)

    End Sub
    Private _Proj As kbProject
    Private _Processor As ProjectProcessor
    Private _Progress As New PartitionedProgressStatus
    Private _Task As Task(Of kbProject)


    Public Property Proj() As kbProject
        Get
            Return Me._Proj
        End Get
        Set(ByVal value As kbProject)
            Me._Proj = value
        End Set
    End Property

    Public Property Processor() As ProjectProcessor
        Get
            Return Me._Processor
        End Get
        Set(ByVal value As ProjectProcessor)
            Me._Processor = value
        End Set
    End Property


    Public Property Progress() As PartitionedProgressStatus
        Get
            Return Me._Progress
        End Get
        Set(ByVal value As PartitionedProgressStatus)
            Me._Progress = value
        End Set
    End Property
    Public Property Task() As Task(Of kbProject)
        Get
            Return Me._Task
        End Get
        Set(ByVal value As Task(Of kbProject))
            Me._Task = value
        End Set
    End Property

    Sub Cancel()
        Me.Cancellation.Cancel()
    End Sub
    ''' <summary>
    ''' The token is not passed to the Task, so cancelling never moves it to the Canceled state. The
    ''' run ends only when ProcessProject returns.
    ''' </summary>
    Public ReadOnly Cancellation As New CancellationTokenSource
    Public Benchmark As Benchmark
    Private Function process() As kbProject

        ' Benchmark stays Nothing unless the setting is on, and the later Stop check relies on
        ' that.
        If SettingsContainer.Settings.Dic.BenchMark Then
            Benchmark = New Benchmark
            Benchmark.Start()

        End If

        Processor.ProcessProject(Me)

        If Benchmark IsNot Nothing Then Benchmark.Stop()
        Return Proj
    End Function

End Class
End Namespace
