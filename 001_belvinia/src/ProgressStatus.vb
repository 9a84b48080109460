' Reports task progress as a fraction. ProgressEventArgs carries a ProgressStatus object to event
' handlers. CountProgressStatus computes Position divided by Count only when Progress is read,
' then caches the result. It resets that cache to NaN whenever Count or Position is set, so the
' next read recomputes it. ParallelizedProgressStatus adds up the progress of its parts, each
' multiplied by that part's Coeff, so the part weights set how much each contributes to the total.
Namespace belvinia

''' <summary>
''' событие отчета о прогрессе
''' </summary>
Public Class ProgressEventArgs
    Inherits EventArgs

    ''' <summary>
    ''' статус выполнения
    ''' </summary>
    Private _Progress As ProgressStatus
    Public Property Progress() As ProgressStatus
        Get
            Return _Progress
        End Get
        Set(ByVal value As ProgressStatus)
            _Progress = value
        End Set
    End Property

    Public Sub New(ByVal progress As ProgressStatus)
        Me.Progress = progress
    End Sub
End Class


''' <summary>
''' базовый класс описания статуса выполнения задачи
''' </summary>
Public MustInherit Class ProgressStatus
    MustOverride ReadOnly Property Progress() As Single
End Class

''' <summary>
''' Пошаговое выполнение
''' </summary>
Public Class CountProgressStatus
    Inherits ProgressStatus

    ''' <summary>
    ''' количество шагов
    ''' </summary>
    Private _Count As Integer
    Public Property Count() As Integer
        Get
            Return _Count
        End Get
        Set(ByVal value As Integer)
            ' Clears the cached fraction so the next Progress read divides again with the new
            ' Count.
            _Progress = Single.NaN
            _Count = value
        End Set
    End Property


    ''' <summary>
    ''' Текущий шаг
    ''' </summary>
    Private _position As Integer
    Public Property Position() As Integer
        Get
            Return _position
        End Get
        Set(ByVal value As Integer)
            ' Same cache reset as Count, so stepping Position never returns a stale fraction.
            _Progress = Single.NaN
            _position = value
        End Set
    End Property

    ''' <summary>
    ''' кэш текущего процента выполнения
    ''' </summary>
    Private _Progress As Single = Single.NaN
    Public Overrides ReadOnly Property Progress() As Single
        Get
            ' NaN marks the cache as stale; it is the field's initial value and the value both
            ' setters write.
            If Single.IsNaN(_Progress) Then
                ' A zero Count gives 0 instead of dividing by zero, which would yield NaN or
                ' infinity and keep the cache stale forever.
                If Me.Count = 0 Then
                    _Progress = 0
                Else
                    ' Uses floating division, e.g. Position 3 and Count 12 give 0.25; nothing
                    ' clamps it, so a Position beyond Count gives more than 1.
                    _Progress = Me.Position / Me.Count
                End If

            End If
            Return _Progress
        End Get
    End Property

    Public Sub New()
        MyBase.New
    End Sub

    Public Sub New(ByVal count As Integer)
        MyBase.New
        Me.Count = count
    End Sub

    ''' <summary>
    ''' Weight of this part inside ParallelizedProgressStatus; the default of 1 counts the part
    ''' fully.
    ''' </summary>
    Private _Coeff As Single = 1
    Public Property Coeff() As Single
        Get
            Return _Coeff
        End Get
        Set(ByVal value As Single)
            _Coeff = value
        End Set
    End Property
End Class

Public Class ParallelizedProgressStatus
    Inherits ProgressStatus

    Private _PartitialProgress As New List(Of CountProgressStatus)
    Public Property PartitialProgress() As List(Of CountProgressStatus)
        Get
            Return _PartitialProgress
        End Get
        Set(ByVal value As List(Of CountProgressStatus))
            _PartitialProgress = value
        End Set
    End Property

    Public Overrides ReadOnly Property Progress() As Single
        Get
            ' An empty part list reports 0 rather than looping over nothing.
            If PartitialProgress.Count = 0 Then
                Return 0
            End If

            Dim Total As Single = 0
            For Each p As CountProgressStatus In PartitialProgress
                ' Example: two parts with Coeff 0.5 at progress 1.0 and 0.5 give 0.5 + 0.25 =
                ' 0.75; weights that do not sum to 1 can push the total past 1.
                Total += p.Progress * p.Coeff
            Next
            Return Total
        End Get
    End Property
End Class

End Namespace
