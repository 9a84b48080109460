' Wraps System.Timers.Timer so that each tick runs on the thread behind an ISynchronizeInvoke
' target, where it raises ElaspsedSync and then calls ElapsedAction. All three constructors leave
' the timer disabled, store the sync target and hook ElapsedHandler, so a caller must set Enabled
' to start it.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices

Namespace belvinia
Class SynchronizedTimer
    Inherits Timers.Timer
    Public Property ElapsedAction As Action
        Get
            Return _ElapsedAction
        End Get
        Set(value As Action)
            _ElapsedAction = value
        End Set
    End Property
    Private _ElapsedAction As Action
    Sub New(Sync As ISynchronizeInvoke)
        MyBase.Enabled = False
        MyBase.SynchronizingObject = Sync
        AddHandler MyBase.Elapsed, AddressOf ElapsedHandler
    End Sub
    Sub New(Sync As ISynchronizeInvoke, Interval As Double)
        MyBase.New(Interval)
        MyBase.Enabled = False
        MyBase.SynchronizingObject = Sync
        AddHandler MyBase.Elapsed, AddressOf ElapsedHandler
    End Sub
    Sub New(Sync As ISynchronizeInvoke, Interval As Double, ElapsedAction As Action)
        MyBase.New(Interval)
        MyBase.Enabled = False
        MyBase.SynchronizingObject = Sync
        AddHandler MyBase.Elapsed, AddressOf ElapsedHandler
        Me.ElapsedAction = ElapsedAction
    End Sub

    Public Event ElaspsedSync(sender As Object, e As System.Timers.ElapsedEventArgs)
    ''' <summary>
    ''' Turns the timer off while the callback runs and then restores whatever Enabled was before,
    ''' so a slow callback cannot have more ticks queued behind it.
    ''' </summary>
    Private Sub ElapsedHandler(sender As Object, e As System.Timers.ElapsedEventArgs)
        'with default event handling Systems.Timers.Timer schedules async events on timer thread
        'this will disable timers until current event is complete
        Dim tenabled As Boolean = Me.Enabled
        Me.Enabled = False
        ' When called off the target thread, the handler re-enters itself through Invoke. That
        ' inner call sees Enabled already False and restores False, and the outer call then
        ' restores the original state.
        If (MyBase.SynchronizingObject Is Nothing OrElse Not MyBase.SynchronizingObject.InvokeRequired) Then
            RaiseEvent ElaspsedSync(sender, e)
            If ElapsedAction IsNot Nothing Then ElapsedAction.Invoke()
        Else
            'we are on the wrong thread
            'raise this event from UI thread
            MyBase.SynchronizingObject.Invoke(
               New Action(Sub() ElapsedHandler(sender, e)), Nothing)
        End If
        Me.Enabled = tenabled
    End Sub
End Class

End Namespace
