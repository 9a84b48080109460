Namespace belvinia.kbTextToSpeech
''' <summary>Вызывается при ошибке в речевом синтезе
''' Обычно передаётся окружение или функция</summary>
Public Class Initialize
    ''' <summary>
    ''' Shows the error form. The application ends if the user chooses to exit there.
    ''' </summary>
    Friend Shared Sub ShowErr(ByVal t As String, ByVal context As String)
        Dim e As New frmTTSError
        My.Forms.SplashScreen1.Visible = False
        e.ShowErr(t, context, Now)
        If e.ExitApp Then End
        e.Dispose()
    End Sub
End Class
End Namespace
