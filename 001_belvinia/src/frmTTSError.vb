Namespace belvinia
''' <summary>
''' Report of a speech engine failure (kbTextToSpeech.Initialize.ShowErr): the error report with
''' its own heading. The user goes on without the voice or ends the program; the caller reads
''' ExitApp after ShowErr returns.
''' </summary>
Friend Class frmTTSError
    Inherits frmMyError

    Public Sub New()
        Label1.Text = "Ошибка речевого синтезатора. Проверьте установленные голоса и настройки синтеза речи."
        Text = "BelviNia - ошибка синтеза речи"
    End Sub

End Class
End Namespace
