' Keeps an in-memory list of timestamped log entries and records, per timer id, when Add was last
' called. Update appends text to the newest entry. ShowLogForm opens the shared log form on a
' background thread and waits until the form's Shown handler signals it.
Namespace belvinia
Friend Class frmLog
    Friend isshown As New Threading.ManualResetEventSlim(False)
    Private Sub frmLog_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Resetting here makes a later ShowLogForm wait again for the next Shown.
        isshown.Reset()
    End Sub

    Private Sub frmLog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    End Sub

    Private Sub frmLog_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        isshown.Set()
    End Sub
End Class

Friend Class kbLog
    Friend Class Entry
        Public Timestamp As Date
        Public Text As String
    End Class
    Private Shared _frmLog As frmLog
    Private Shared log As New List(Of Entry)
    Private Shared SW As New Dictionary(Of Integer, Date)
    Private Shared ReadOnly Property frmLog As frmLog
        Get
            ' Created lazily on first access and then shared.
            If _frmLog Is Nothing Then _frmLog = New frmLog
            Return _frmLog
        End Get
    End Property
    ''' <summary>
    ''' TimerId defaults to 0, so calls without an id share one timer.
    ''' </summary>
    Public Shared Sub Add(ByVal text As String, Optional ByVal NewLine As Boolean = True, Optional ByVal TimerId As Integer = Nothing)
        Dim msg As New Entry With {.Timestamp = Now, .Text = text}
        log.Add(msg)
        If SW.ContainsKey(TimerId) Then
            SW(TimerId) = msg.Timestamp
        Else
            SW.Add(TimerId, msg.Timestamp)
        End If
    End Sub
    Public Shared Sub Update(ByVal text As String, Optional ByVal TimerId As Integer = Nothing)
        ' Throws KeyNotFoundException unless Add was called with this TimerId.
        Dim delta As TimeSpan = Now.Subtract(SW(TimerId))
        ' Throws InvalidOperationException when no entry has been added.
        Dim lastEntry As Entry = log.Last
        lastEntry.Text &= text
    End Sub
    Private Shared Sub ShowLogForm()
        If frmLog.Visible = False Then
            ' ShowDialog runs its message loop on this new thread.
            Dim th As New Threading.Thread(Sub() frmLog.ShowDialog())
            th.IsBackground = True
            th.Start()
            ' Blocks the caller until the form's Shown handler sets the event.
            frmLog.isshown.Wait()
        End If
    End Sub
End Class
End Namespace
