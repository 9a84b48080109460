' Extends the script engine's progress status with a set of child tasks whose values are summed
' with its own.
Imports kbScriptEngine

Namespace belvinia
Friend Class ScriptProgressStatus
    Inherits kbScriptEngine.ProgressStatus

    Public Sub New(ByVal TargetValue As UInteger)
        MyBase.New(TargetValue)
    End Sub

    Public Sub New()

    End Sub

    Public ReadOnly Property ActiveProgress As UInteger
        Get
            Dim Result As UInteger = Me.Value
            ' The lock is on the set itself, so code that adds or removes tasks must lock the same
            ' set to avoid changes during enumeration.
            SyncLock Me.ActiveTasks
                For Each Progress As kbScriptEngine.ProgressStatus In Me.ActiveTasks
                    Result += Progress.Value
                Next
            End SyncLock
            Return Result
        End Get
    End Property

    Public ReadOnly ActiveTasks As New HashSet(Of ProgressStatus)

End Class
End Namespace
