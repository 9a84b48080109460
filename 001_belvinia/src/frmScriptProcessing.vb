' Modal progress dialog: ShowScript hands it a progress object and starts a timer whose ticks poll
' that object and redraw the bar until the form closes.
Namespace belvinia
Friend Class frmScriptProcessing

    Private Progress As ScriptProgressStatus
    Private ProgressActive As List(Of ScriptProgressStatus)

    Friend Sub ShowScript(ByVal Progress As ScriptProgressStatus, ByVal owner As IWin32Window)
        Me.Progress = Progress
        Timer1.Enabled = True
        Me.ShowDialog(owner)
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As System.EventArgs) Handles Timer1.Tick
        ' With a target of zero no fraction can be computed, so the bar spins as a marquee.
        If Me.Progress.TargetValue = 0 Then
            Me.ProgressBar1.Style = ProgressBarStyle.Marquee
        Else
            Me.ProgressBar1.Style = ProgressBarStyle.Continuous
            ' Scales the summed progress to the bar range; for example, Maximum 100 with progress
            ' 30 of target 120 gives 25.
            Me.ProgressBar1.Value = CInt(Me.ProgressBar1.Maximum * (Me.Progress.ActiveProgress / Me.Progress.TargetValue))
        End If
    End Sub

    Private Sub frmScriptProcessing_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Timer1.Enabled = False
    End Sub

    Private Sub frmScriptProcessing_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        CenterFrm(Me)
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Me.Timer1.Enabled = False
        Me.Close()
    End Sub

End Class
End Namespace
