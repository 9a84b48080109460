' Keeps a registry of speech synthesizers and turns their status into a plain-text report.
' Register ignores Nothing and repeats, and GetBriefInfo lists each synthesizer's engine, text
' format, the span being read and the text around it.
Namespace belvinia.kbTextToSpeech
Module DebugCollector
    Friend ttsdebug As New List(Of IkbTTSSynth)
    Sub Register(s As IkbTTSSynth)
        If s IsNot Nothing AndAlso Not ttsdebug.Contains(s) Then ttsdebug.Add(s)
    End Sub
    Sub UnRegister(s As IkbTTSSynth)
        If s IsNot Nothing AndAlso ttsdebug.Contains(s) Then ttsdebug.Remove(s)
    End Sub
    Friend Function GetBriefInfo() As String
        Dim sb As New System.Text.StringBuilder
        sb.AppendLine()
        sb.AppendLine()
        sb.AppendLine("TTS Debug Status:")
        Dim start As Integer
        Dim en As Integer
        Dim text As String
        For Each s As IkbTTSSynth In ttsdebug
            sb.AppendLine(s.Status.Engine)
            sb.AppendLine(s.Status.TextFormat)
            sb.AppendLine("---------------")

            ' The reading span must lie inside the status text, or Substring throws.
            text = s.Status.Text.Substring(s.Status.ReadingPosition, s.Status.ReadingLength)
            sb.AppendLine(text)
            sb.AppendLine("*")
            ' Context reaches up to 1000 characters on either side of the span, clamped to the
            ' text: position 50 and length 10 in a 2000-character text give characters 0 to 1060.
            en = Math.Min(s.Status.TextLength, s.Status.ReadingPosition + s.Status.ReadingLength + 1000)
            start = Math.Max(s.Status.ReadingPosition - 1000, 0)
            text = s.Status.Text.Substring(start, en - start)
            sb.AppendLine(text)
            sb.AppendLine("---------------")
            sb.AppendLine()
        Next
        Return sb.ToString
    End Function


End Module
End Namespace
