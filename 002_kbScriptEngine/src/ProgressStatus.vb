''' <summary>
''' Carries progress for a script run as EventArgs: Value counts work done against a TargetValue
''' fixed at construction, and ProgressStatusMT adds a lazily created list of per-part
''' ProgressStatus objects for work split into pieces.
''' </summary>
Public Class ProgressStatus
    Inherits EventArgs
    Public Property Value As UInteger

    Protected _TargetValue As UInteger
    Public ReadOnly Property TargetValue As UInteger
        Get
            Return _TargetValue
        End Get
    End Property

    Public Sub New(ByVal TargetValue As UInteger)
        Me._TargetValue = TargetValue
    End Sub

    Public Sub New()
    End Sub
End Class

Public Class ProgressStatusMT
    Inherits ProgressStatus

    Public Sub New(ByVal TargetValue As UInteger)
        Me._TargetValue = TargetValue
    End Sub

    Public Sub New()
    End Sub

    Private _PartialProgress As List(Of ProgressStatus)
    Public ReadOnly Property PartialProgress As List(Of ProgressStatus)
        Get
            If Me._PartialProgress Is Nothing Then
                Me._PartialProgress = New List(Of ProgressStatus)
            End If
            Return Me._PartialProgress
        End Get
    End Property

    ''' <summary>
    ''' Returns a new, empty ProgressStatus with TargetValue zero; the caller decides whether to add
    ''' it to PartialProgress.
    ''' </summary>
    Public Function CreatePart() As ProgressStatus
        Dim tmp As New ProgressStatus
        Return tmp
    End Function
End Class
