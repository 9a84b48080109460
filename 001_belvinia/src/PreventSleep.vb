Namespace belvinia
''' <summary>
''' Keeps the system awake while any task asks for it. Each task sets its own state by name; the
''' system may sleep again once every task is Idle. Settings.Performance.PreventSleepMode off
''' lets it sleep always. Where kernel32 has no SetThreadExecutionState the request is dropped.
''' </summary>
Friend Class PreventSleep
    Friend Enum TaskState
        Idle = 0
        ReqSystem = 1
    End Enum

    Private Const ES_CONTINUOUS As UInteger = &H80000000UI
    Private Const ES_SYSTEM_REQUIRED As UInteger = &H1UI
    Private Declare Function SetThreadExecutionState Lib "kernel32.dll" (ByVal esFlags As UInteger) As UInteger

    Private Shared Tasks As New Dictionary(Of String, TaskState)
    Private Shared Supported As Boolean = True

    Friend Shared Sub SetState(ByVal Task As String, ByVal State As TaskState)
        Dim awake As Boolean
        SyncLock Tasks
            Tasks(Task) = State
            awake = SettingsContainer.Settings.Performance.PreventSleepMode AndAlso Tasks.ContainsValue(TaskState.ReqSystem)
        End SyncLock
        If Not Supported Then Return
        Try
            SetThreadExecutionState(If(awake, ES_CONTINUOUS Or ES_SYSTEM_REQUIRED, ES_CONTINUOUS))
        Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
            Supported = False
        End Try
    End Sub
End Class
End Namespace
