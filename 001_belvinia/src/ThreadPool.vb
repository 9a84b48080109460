' Runs work on a named set of dedicated background threads that all take tasks from one concurrent
' queue. GetPool creates or returns the pool for a key. ForEachParallel and ForParallel queue one
' task per item, block on a CountdownEvent until every task has signalled, and then rethrow any
' faults as one AggregateException. UpdateThreads runs before each dispatch, so changes to the
' thread count or priority take effect then. Idle workers wait on DoTheThing with a five-second
' timeout. ExecuteTask queues its task and returns without waiting.
Imports System.Threading
Imports System.Collections.Concurrent

Namespace belvinia
Public NotInheritable Class ThreadPool

    ''' <summary>
    ''' Holds the number of running threads, where 0 means none, so the first UpdateThreads always
    ''' creates them.
    ''' </summary>
    Private maxthreads As Integer = 0
    Private Threads() As Thread
    Private TaskQueue As New ConcurrentQueue(Of ThreadedTask)
    ''' <summary>
    ''' Producers set this event to wake idle workers, and a worker resets it when it finds the
    ''' queue empty.
    ''' </summary>
    Private DoTheThing As New ManualResetEventSlim(False)

    Friend Shared RegistredPools As New Dictionary(Of String, ThreadPool)

    ''' <summary>
    ''' Carries the CountdownEvent of the batch the task belongs to, so the worker can signal it
    ''' whatever the outcome of the task.
    ''' </summary>
    Private Class ThreadedTask : Inherits Task
        Public Sub New(ByVal a As Action, ByVal countdown As CountdownEvent, Optional ByVal cancel As CancellationToken = Nothing)
            MyBase.New(a, cancel)
            Me.Countdown = countdown
        End Sub
        Public Property Countdown As CountdownEvent
    End Class

    ''' <summary>
    ''' The private constructor means instances come only from GetPool, one for each key.
    ''' </summary>
    Private Sub New()

    End Sub

    Friend Property MaxThreadCount As Integer = SettingsContainer.Settings.Performance.TextThreads
    Friend Property ThreadPriorityClass As ThreadPriority = SettingsContainer.Settings.Performance.PriorityText

    Friend Sub UpdateThreads()
        Dim dm As Integer = Me.MaxThreadCount
        ' A count of 0 or less means one thread per CPU thread; for example, 0 on a CPU with 8
        ' threads gives 8.
        If dm <= 0 Then dm = CPUinfo.CPUThreadCount
        Dim TPR As Integer = Me.ThreadPriorityClass
        ' When the count is the same, the existing threads are kept and only their priority
        ' changes. When it differs, they are all stopped first and a new array is built.
        If dm = maxthreads Then
            For i As Integer = 0 To dm - 1
                Threads(i).Priority = TPR
            Next
        Else
            ShutDown()
            ReDim Threads(dm - 1)
            For i As Integer = 0 To dm - 1
                Dim tr As New Thread(AddressOf Me.ThreadTask)
                tr.Priority = TPR
                ' Names are the key plus a 1-based index, so key "X" gives "X1", "X2" and so on.
                tr.Name = String.Format("{0}{1}", Key, i + 1)
                tr.IsBackground = True
                tr.Start()
                Threads(i) = tr
            Next
            maxthreads = dm
        End If
    End Sub

    Private _exit As Boolean
    Private Sub ThreadTask()
        Dim tsk As ThreadedTask = Nothing
        While True
            ' The flag is checked only between tasks, so ShutDown waits for a running task to
            ' finish.
            If _exit Then Exit While
            If TaskQueue.TryDequeue(tsk) Then
                Try
                    ' RunSynchronously throws InvalidOperationException if the token is cancelled
                    ' after this check; that case is caught, while faults inside the action are
                    ' stored on the task.
                    If Not tsk.IsCanceled Then tsk.RunSynchronously()
                Catch ex As InvalidOperationException When tsk.IsCanceled
                End Try
                ' The worker signals after every task, including cancelled or faulted ones, so the
                ' waiting caller's count always reaches zero.
                tsk.Countdown.Signal()
            Else
                If DoTheThing.IsSet Then DoTheThing.Reset()
                ' The timeout makes the worker check the queue and _exit again even if no Set
                ' comes.
                DoTheThing.Wait(5000)
            End If
        End While
    End Sub
    Friend Sub ShutDown()
        _exit = True
        For i As Integer = 0 To maxthreads - 1
            ' An idle worker can reset the event right after a Set, so the Set is repeated until
            ' Join succeeds within one second.
            Do
                DoTheThing.Set()
            Loop Until Threads(i).Join(1000)
        Next
        ' This flag must be cleared again, or threads started next by UpdateThreads would exit at
        ' once; with no count left, the next UpdateThreads starts them instead of touching the
        ' ended ones.
        _exit = False
        maxthreads = 0
    End Sub
    Friend Shared Sub ShutDownAllregistred()
        For Each pp As ThreadPool In RegistredPools.Values
            pp.ShutDown()
        Next
    End Sub
    Protected _key As String
    Friend ReadOnly Property Key As String
        Get
            Return _key
        End Get
    End Property
    Friend Shared Function GetPool(ByVal key As String) As ThreadPool
        SyncLock RegistredPools
            If RegistredPools.ContainsKey(key) Then Return RegistredPools(key)
            Dim frm As New ThreadPool
            frm._key = key
            RegistredPools.Add(key, frm)
            Return frm
        End SyncLock
    End Function

    Friend Property EnableParallelization As Boolean = True
    Public Sub ForParallel(ByVal StartIndex As Integer,
                           ByVal Count As Integer,
                           ByVal Action As Action(Of Integer),
                           Optional ByVal cancel As CancellationToken = Nothing)
        ForEachParallel(Enumerable.Range(StartIndex, Count), Action, cancel)
    End Sub

    Public Sub ForEachParallel(Of T)(ByVal Collection As IEnumerable(Of T), ByVal Action As Action(Of T), Optional ByVal cancel As CancellationToken = Nothing)
        If EnableParallelization Then
            UpdateThreads()
            ' An empty collection gives a count of 0, so the CountdownEvent starts out set and
            ' Wait returns at once.
            Dim evnt As New CountdownEvent(Collection.Count)
            Dim tasks As New List(Of ThreadedTask)
            For Each i As T In Collection
                Dim tsk As New ThreadedTask(Sub() Action.Invoke(i), evnt, cancel)
                tasks.Add(tsk)
                TaskQueue.Enqueue(tsk)
            Next
            DoTheThing.Set()
            evnt.Wait()
            ' Cancelled tasks are not faulted, so they add no errors.
            Dim errors As List(Of Exception) = tasks.Where(Function(x) x.IsFaulted).SelectMany(Function(x) x.Exception.InnerExceptions).ToList()
            If errors.Count > 0 Then Throw New AggregateException(errors)
        Else
            ' On the sequential path, exceptions reach the caller directly and cancellation stops
            ' before the next item.
            For Each i As T In Collection
                If cancel.IsCancellationRequested Then Exit Sub
                Action.Invoke(i)
            Next
        End If
    End Sub
    ''' <summary>
    ''' When parallelization is on, the task is only queued and its outcome must be read from t
    ''' itself; when it is off, t runs on the calling thread before this returns.
    ''' </summary>
    Public Sub ExecuteTask(ByVal t As Task)
        If EnableParallelization Then
            UpdateThreads()
            Dim evnt As New CountdownEvent(1)
            Dim tsk As New ThreadedTask(Sub() t.RunSynchronously(), evnt)
            TaskQueue.Enqueue(tsk)
            DoTheThing.Set()
        Else
            t.RunSynchronously()
        End If
    End Sub
End Class
End Namespace
