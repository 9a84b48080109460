' Gives a 30-second cancellable countdown before shutting down, suspending or hibernating the
' machine. ShutDown sets the action and label, starts the timer and blocks in a modal dialog. Each
' tick updates the seconds left and, at 30, runs the action and closes.
Namespace belvinia
Friend Class frmShutDown
    Friend Enum SDAction As Integer
        ShutDown = 0
        Suspend = 1
        Hibernate = 2
    End Enum

    Private SDcommand As Integer
    ''' <summary>
    ''' Set when the form is constructed, not when ShutDown is called, so any delay between the two
    ''' shortens the countdown.
    ''' </summary>
    Private StartTime As Date = Now

    Friend Sub ShutDown(ByRef OwnFrm As Form, ByVal k As SDAction)
        SDcommand = k
        Select Case SDcommand
            Case SDAction.ShutDown
                Label1.Text = "Выключение компьютера через:"
            Case SDAction.Suspend
                Label1.Text = "Переход в ждущий режим через:"
            Case SDAction.Hibernate
                Label1.Text = "Переход в спящий режим через:"
        End Select
        Label2.Text = "30 секунд..."
        Timer1.Enabled = True
        My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Exclamation)
        ShowDialog(OwnFrm)
    End Sub
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim sp As TimeSpan = Now.Subtract(StartTime)
        If sp.TotalSeconds >= 30 Then
            Timer1.Enabled = False
            Label2.Text = "0 секунд..."
            Select Case SDcommand
                Case SDAction.ShutDown
                    ' /t 00 makes the shutdown immediate, since the 30 seconds were already waited
                    ' here; /c attaches the message.
                    Process.Start("shutdown", "/s /t 00 /c ""BelviNia - выключение компьютера по окончании записи""")
                Case SDAction.Suspend
                    Pinvoke.SetSuspendState(False, True, True)
                Case SDAction.Hibernate
                    Pinvoke.SetSuspendState(True, True, True)
            End Select
            ' Closed first, so the modal loop ends and gives the owner back its input (Mono leaves it
            ' disabled when the dialog is only disposed).
            Close()
            Me.Dispose()
        Else
            ' Elapsed time is truncated to whole seconds: after 12.7 seconds Int gives 12 and the
            ' label shows 18.
            Label2.Text = (30 - Int(sp.TotalSeconds)) & " секунд..."
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Stopping the timer first keeps a pending tick from running the action after cancelling.
        Timer1.Enabled = False
        Close()
        Me.Dispose()
    End Sub
End Class
End Namespace
