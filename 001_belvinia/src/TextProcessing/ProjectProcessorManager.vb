' Drives one ProjectTask at a time from the caller's thread. PrepareProject refreshes the
' dictionaries, builds the task, attaches a completion continuation, enables the 250 ms timer and
' only then starts the task. Timer ticks and Cancel both take the SyncEvent lock, so a progress
' notification already in flight finishes before cancellation is requested. Once cancellation is
' requested, the update and completion actions return without raising anything. Task, Progress and
' Cancel assume PrepareProject has already run.
Imports System.ComponentModel
Imports belvinia.Progress
Namespace belvinia.TextProcessing
''' <summary>
''' Runs one ProjectTask and reports on the sync object's thread: ProgressUpdate every 250 ms while
''' it runs, and ProcessComplete once at the end unless cancelled or failed.
''' </summary>
Class ProjectProcessorManager
    Sub New(syncobj As ISynchronizeInvoke)
        _SyncObj = syncobj
        upd = New SynchronizedTimer(syncobj, 250)
    End Sub
    Private _SyncObj As ISynchronizeInvoke
    Public ReadOnly Processor As New ProjectProcessor
    Private _Task As ProjectTask
    Private _key As String
    Public ReadOnly Property Task As ProjectTask
        Get
            Return _Task
        End Get
    End Property
    Public ReadOnly Property Key As String
        Get
            Return _key
        End Get
    End Property
    Public ReadOnly Property IsBusy As Boolean
        Get
            If Me.Task Is Nothing Then Return False
            ' Statuses ordered below RanToCompletion include Created, so a task that is prepared
            ' but not yet started still counts as busy. Completed, faulted and cancelled tasks do
            ' not.
            Return Me.Task.Task.Status < TaskStatus.RanToCompletion
        End Get
    End Property

    Public Sub Cancel()
        upd.Enabled = False
        SyncLock SyncEvent
            ' The token is not tied to the Task, so Wait blocks until the run returns by itself.
            ' The continuation then sees the request and stays silent.
            Me.Task.Cancellation.Cancel()
            Try
                Me.Task.Task.Wait()
            Catch ex As AggregateException
                ' The run's own failure is reported by the continuation, not by Cancel.
            End Try
        End SyncLock

    End Sub

    Public Sub PrepareProject(pj As kbProject, key As String)
        _key = key
        Processor.UpdateDictionaries()
        _Task = New ProjectTask(pj,
                                    Processor)
        Me.Task.Task.ContinueWith(Sub(t)
                                      upd.Enabled = False

                                      If Not Me.Task.Cancellation.IsCancellationRequested Then
                                          If t.IsFaulted Then
                                              Dim fault As AggregateException = t.Exception
                                              ' A failed run is rethrown asynchronously on the
                                              ' sync target's thread instead of being reported as
                                              ' completion.
                                              _SyncObj.BeginInvoke(New Action(Sub() Throw fault), Nothing)
                                              Return
                                          End If
                                          If _SyncObj.InvokeRequired Then
                                              _SyncObj.Invoke(RaiseComplete, Nothing)
                                          Else
                                              RaiseComplete.Invoke()
                                          End If
                                      End If
                                  End Sub)
        ' The timer is enabled before Start, so its first tick comes 250 ms after the run begins.
        upd.Enabled = True
        Me.Task.Task.Start()
    End Sub

    Public Event ProgressUpdate As EventHandler
    Public Event ProcessComplete As EventHandler
    Private WithEvents upd As SynchronizedTimer
    ''' <summary>
    ''' Handles the base Elapsed event, which the timer already marshals through its
    ''' SynchronizingObject.
    ''' </summary>
    Private Sub upd_Elapsed(sender As Object, e As System.Timers.ElapsedEventArgs) Handles upd.Elapsed
        SyncLock SyncEvent
            RaiseUpdate()
        End SyncLock

    End Sub

    Public ReadOnly Property Progress As WeightedProgressStatus
        Get
            Return Me.Task.Progress
        End Get
    End Property
    Private SyncEvent As New Object
    Private RaiseUpdate As New Action(Sub()

                                          If Task.Cancellation.IsCancellationRequested Then Return
                                          RaiseEvent ProgressUpdate(Me, New EventArgs)
                                      End Sub)
    Private RaiseComplete As New Action(Sub()
                                            If Task.Cancellation.IsCancellationRequested Then Return

                                            RaiseEvent ProcessComplete(Me, New EventArgs)
                                        End Sub)

End Class
End Namespace
