' Runs batches of actions on background worker threads, with one pool per key. GetPool returns or
' creates the pool for a key in a shared registry. ForEachParallel (re)starts workers through
' UpdateThreads, wraps each item in a task tied to one CountdownEvent, queues the tasks and wakes
' the workers through the event. It then blocks until every task has signalled and rethrows any
' task failures together. Workers drain the queue and sleep on the event when it is empty, and
' ShutDown stops them before the thread array is replaced.
Imports System.Threading
Imports System.Collections.Concurrent
Imports System.Threading.Tasks
Namespace belvinia
Public Class kbTextThreadPool
    ''' <summary>
    ''' Predetermines number of threads.
    ''' </summary>
    Private maxthreads As Integer = 0
    Private Threads() As Thread
    Private TaskQueue As New ConcurrentQueue(Of ThreadedTask)()
    Private DoTheThing As New ManualResetEventSlim(False)

    ''' <summary>
    ''' Parameterless constructor - do not use
    ''' </summary>
    Private Sub New()
        MaxThreadCount = SettingsContainer.Settings.Performance.TextThreads
        ThreadPriorityClass = SettingsContainer.Settings.Performance.PriorityText
        EnableParallelization = True
    End Sub

    Public Property MaxThreadCount As Integer
    Public Property ThreadPriorityClass As System.Threading.ThreadPriority

    Friend Sub UpdateThreads()
        Dim num = MaxThreadCount
        ' Zero or negative settings fall back to the CPU thread count.
        If num <= 0 Then num = CPUinfo.CPUThreadCount
        Dim prio As Integer = ThreadPriorityClass
        Dim i As Integer
        ' A changed count stops all workers and starts new ones; an unchanged count only reapplies
        ' the priority.
        If num <> maxthreads Then
            ShutDown()
            ReDim Threads(num - 1)
            For i = 0 To num - 1
                Dim newthread = New Thread(AddressOf ThreadTask)
                newthread.Priority = prio
                ' Names are the pool key plus a 1-based index, e.g. key "txt" with two threads
                ' gives txt1 and txt2.
                newthread.Name = $"{Key}{i + 1}"
                newthread.IsBackground = True
                newthread.Start()
                Threads(i) = newthread
            Next
            maxthreads = num
        Else
            For i = 0 To num - 1
                Threads(i).Priority = prio
            Next
        End If
    End Sub
    Dim _exit As Boolean
    Private Sub ThreadTask()
        Dim task As ThreadedTask = Nothing
        Do While True
            If _exit Then Exit Do
            If TaskQueue.TryDequeue(task) Then
                Try
                    ' Cancelled tasks are skipped, and an InvalidOperationException from a task
                    ' cancelled in the meantime is swallowed; exceptions thrown by the action are
                    ' stored in the task, not raised here.
                    If Not task.IsCanceled Then task.RunSynchronously()
                Catch ex As InvalidOperationException When task.IsCanceled
                End Try
                ' Signalled for each dequeued task, whether it ran or not, so the waiting
                ' ForEachParallel call can finish.
                task.Countdown.Signal()
            Else
                If DoTheThing.IsSet Then
                    DoTheThing.Reset()
                End If
                ' The 5-second timeout makes an idle worker check the queue and the exit flag
                ' again even without a wake-up.
                DoTheThing.Wait(5000)
            End If
        Loop
    End Sub

    Friend Sub ShutDown()
        _exit = True
        Dim i As Integer
        ' Each worker is woken again every second until it has seen the exit flag and ended.
        For i = 0 To maxthreads - 1
            Do
                DoTheThing.Set()
            Loop Until Threads(i).Join(1000)
        Next
        maxthreads = 0
        _exit = False
    End Sub

    Public Shared Sub ShutDownAllregistred()
        For Each item In RegistredPools.Values
            item.ShutDown()
        Next
    End Sub

    Protected _key As String
    Public ReadOnly Property Key As String
        Get
            Return _key
        End Get
    End Property
    Public Shared RegistredPools As New Dictionary(Of String, kbTextThreadPool)
    Public Shared Function GetPool(ByVal key As String) As kbTextThreadPool
        Dim instance As kbTextThreadPool
        SyncLock RegistredPools
            If RegistredPools.ContainsKey(key) Then
                instance = RegistredPools(key)
            Else
                instance = New kbTextThreadPool
                instance._key = key
                RegistredPools.Add(key, instance)
            End If
            Return instance
        End SyncLock
    End Function

    Public Property EnableParallelization As Boolean

    Public Sub ForParallel(StartIndex As Integer, Count As Integer, Action As Action(Of Integer), Optional cancel As System.Threading.CancellationToken = Nothing)
        ForEachParallel(Enumerable.Range(StartIndex, Count), Action, cancel)
    End Sub

    Public Sub ForEachParallel(Of T)(Collection As IEnumerable(Of T), Action As Action(Of T), Optional cancel As System.Threading.CancellationToken = Nothing)
        If EnableParallelization Then
            UpdateThreads()
            ' Count enumerates the collection once more; an empty collection gives a
            ' CountdownEvent that is already set, so Wait returns at once.
            Dim countdown As New CountdownEvent(Collection.Count)
            Dim works As New List(Of ThreadedTask)
            For Each item In Collection
                Dim work = New ThreadedTask(Sub() Action(item), countdown, cancel)
                works.Add(work)
                TaskQueue.Enqueue(work)
            Next
            DoTheThing.Set()
            countdown.Wait()
            Dim errors As New List(Of Exception)
            For Each done In works
                If done.IsFaulted Then errors.AddRange(done.Exception.InnerExceptions)
            Next
            If errors.Count > 0 Then Throw New AggregateException(errors)
        Else
            ' Without parallelization the items run in order on the caller's thread, and a
            ' cancellation request ends the loop quietly, without an exception.
            For Each item In Collection
                If cancel.IsCancellationRequested Then Exit Sub
                Action(item)
            Next
        End If
    End Sub

    Private Class ThreadedTask
        Inherits Task
        Sub New(a As Action, countdown As CountdownEvent, Optional cancel As System.Threading.CancellationToken = Nothing)
            MyBase.New(a, cancel)
            Me.Countdown = countdown
        End Sub
        Public Property Countdown As CountdownEvent
    End Class

End Class
End Namespace
