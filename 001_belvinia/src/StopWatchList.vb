' Collects named timings from a single Stopwatch. Each Mark stores the elapsed time with its
' description, and ToString lists them as "desc [milliseconds]".
Namespace belvinia
Friend Class StopWatchList
    Friend sw As New Stopwatch
    Friend Marks As New List(Of BenchMark)
    Friend Structure BenchMark
        Friend Time As TimeSpan
        Friend Desc As String
    End Structure
    Friend Sub Start()
        sw.Start()
    End Sub
    ''' <summary>
    ''' The time is measured from the last Start or Restart. Restart resets the clock to zero but
    ''' keeps the earlier marks.
    ''' </summary>
    Friend Sub Mark(ByVal t As String)
        Marks.Add(New BenchMark With {.Time = sw.Elapsed, .Desc = t})
    End Sub
    Friend Sub Restart()
        sw.Restart()
    End Sub
    Friend Sub [Stop]()
        sw.Stop()
    End Sub
    Public Overrides Function ToString() As String
        Dim sb As New Text.StringBuilder
        For Each m In Marks
            sb.AppendLine(m.Desc & " [" & m.Time.TotalMilliseconds & "]")
        Next
        Return sb.ToString
    End Function
End Class
End Namespace
