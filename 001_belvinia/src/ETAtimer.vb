Namespace belvinia
''' <summary>
''' Estimates the time left for a job from marks of its progress. The speed is taken over the
''' marks of the last WindowDuration, so it follows the job's recent pace; Remaining is the rest
''' of the way to TargetValue at that speed, Estimated the whole time (Elapsed plus Remaining).
''' </summary>
Friend Class ETAtimer
    Public Property TargetValue As Double = 1
    Public Property WindowDuration As TimeSpan = New TimeSpan(0, 1, 0)

    Private sw As New Diagnostics.Stopwatch
    Private marks As New Queue(Of KeyValuePair(Of TimeSpan, Double))
    Private _remaining As TimeSpan = TimeSpan.Zero

    Public Sub Start()
        sw.Start()
    End Sub

    Public Sub StopAndReset()
        sw.Reset()
        marks.Clear()
        _remaining = TimeSpan.Zero
    End Sub

    ''' <summary>
    ''' Records that the job has reached Value now.
    ''' </summary>
    Public Sub Mark(ByVal Value As Double)
        Dim t As TimeSpan = sw.Elapsed
        marks.Enqueue(New KeyValuePair(Of TimeSpan, Double)(t, Value))
        ' The oldest mark inside the window stays as the start of the speed measure.
        While marks.Count > 2 AndAlso t - marks.ElementAt(1).Key >= WindowDuration
            marks.Dequeue()
        End While
        Dim first = marks.Peek
        Dim dv As Double = Value - first.Value
        Dim dt As TimeSpan = t - first.Key
        If Value >= TargetValue Then
            _remaining = TimeSpan.Zero
        ElseIf dv > 0 AndAlso dt > TimeSpan.Zero Then
            _remaining = TimeSpan.FromTicks(CLng(dt.Ticks * (TargetValue - Value) / dv))
        End If
    End Sub

    Public ReadOnly Property Elapsed As TimeSpan
        Get
            Return sw.Elapsed
        End Get
    End Property

    Public ReadOnly Property Remaining As TimeSpan
        Get
            Return _remaining
        End Get
    End Property

    Public ReadOnly Property Estimated As TimeSpan
        Get
            Return Elapsed + _remaining
        End Get
    End Property
End Class
End Namespace
