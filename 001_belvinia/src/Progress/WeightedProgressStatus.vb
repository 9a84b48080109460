' Progress values are fractions scaled by Coeff. A countdown divides Value by TargetValue and
' caches the ratio until either changes. A partition sums its parts' already-weighted values, so
' parts may nest.
Imports System.Collections.Concurrent

Namespace belvinia.Progress
Public MustInherit Class WeightedProgressStatus
    Public MustOverride ReadOnly Property Progress As Single
    Public Overridable Property Coeff As Single = 1
End Class
Public Class CountdownProgressStatus
    Inherits WeightedProgressStatus
    Private _Count As Integer
    Private _position As Integer
    ''' <summary>
    ''' NaN marks the cached ratio as stale. Coeff is applied after the cache, so changing Coeff
    ''' needs no invalidation.
    ''' </summary>
    Private _Progress As Single = Single.NaN
    Public Property TargetValue As Integer
        Get
            Return _Count
        End Get
        Set(value As Integer)
            _Progress = Single.NaN
            _Count = value
        End Set
    End Property
    Public Property Value As Integer
        Get
            Return _position
        End Get
        Set(value As Integer)
            _Progress = Single.NaN
            _position = value
        End Set
    End Property
    Public Overrides ReadOnly Property Progress As Single
        Get
            ' For example, TargetValue 4 and Value 3 give 0.75, and with Coeff 0.5 the result is
            ' 0.375. TargetValue 0 yields 0 instead of dividing by zero.
            If Single.IsNaN(_Progress) Then
                If Me.TargetValue = 0 Then
                    _Progress = 0
                Else
                    _Progress = Me.Value / Me.TargetValue
                End If
            End If
            Return _Progress * Coeff
        End Get
    End Property
    Public Sub New()
    End Sub
    Public Sub New(ByVal count As Integer)
        Me.TargetValue = count
    End Sub
End Class

Public Class PartitionedProgressStatus
    Inherits WeightedProgressStatus
    ''' <summary>
    ''' A ConcurrentBag lets parts be added from several threads. Weights are not normalised, so the
    ''' total reaches 1 only if the parts' Coeff values sum to 1.
    ''' </summary>
    Public Property PartitialProgress As New ConcurrentBag(Of WeightedProgressStatus)
    Public Overrides ReadOnly Property Progress As Single
        Get
            If PartitialProgress.Count = 0 Then
                Return 0
            End If
            Dim s As Single = 0
            ' Items may be any WeightedProgressStatus, including nested partitions.
            ' Example: two parts with Coeff 0.5 at 40% and 100% sum to
            ' 0.7.
            For Each progressuse As WeightedProgressStatus In PartitialProgress
                s += progressuse.Progress
            Next
            Return s * Coeff
        End Get
    End Property
End Class
End Namespace
