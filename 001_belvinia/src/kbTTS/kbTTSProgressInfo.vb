' Carries one progress report: character position, total text length and elapsed audio time.
Namespace belvinia.kbTTS
Friend Class kbTTSProgressInfo

    Public Property Position As Integer
    Public Property Length As Integer
    Public Property AudioLength As TimeSpan

End Class
End Namespace
