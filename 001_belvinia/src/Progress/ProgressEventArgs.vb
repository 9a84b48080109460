' Event data carrying one WeightedProgressStatus for the receiver to read.
Namespace belvinia.Progress
Public Class ProgressEventArgs
    Inherits EventArgs
    Public Property Progress As WeightedProgressStatus
    Public Sub New(ByVal progress As WeightedProgressStatus)
        Me.Progress = progress
    End Sub
End Class
End Namespace
