Imports System.Threading
Imports System.Threading.Tasks

Namespace belvinia
''' <summary>
''' Loads the chosen projects in the background (frmWrite: lmDebug, btnProj) and opens each one in
''' frmProjDebug, its text beside the dictionary output. While projects load this window lists
''' them; AbortAll (on closing the main window) drops what is still waiting.
''' </summary>
Friend Class frmProjLoader

    Private Pending As New Queue(Of String)
    Private Loader As Task
    Private Abort As Boolean = False

    Friend Sub ShowProj(ByVal files() As String)
        If files Is Nothing OrElse files.Length = 0 Then Exit Sub
        Abort = False
        SyncLock Pending
            For Each f As String In files
                If Not Pending.Contains(f) Then
                    Pending.Enqueue(f)
                    ListBox1.Items.Add(IO.Path.GetFileName(f))
                End If
            Next
        End SyncLock
        If Not Visible Then Show()
        If Loader Is Nothing OrElse Loader.IsCompleted Then
            Loader = Task.Factory.StartNew(AddressOf LoadPending)
        End If
    End Sub

    Private Sub LoadPending()
        Do
            Dim f As String
            SyncLock Pending
                If Abort OrElse Pending.Count = 0 Then Exit Do
                f = Pending.Dequeue
            End SyncLock
            Dim p As kbProject = kbProject.LoadProj(f, True)
            If Abort Then Exit Do
            Try
                BeginInvoke(New Action(Of String, kbProject)(AddressOf Loaded), f, p)
            Catch ex As InvalidOperationException
                ' The window is gone; nothing is left to show.
                Exit Do
            End Try
        Loop
    End Sub

    Private Sub Loaded(ByVal f As String, ByVal p As kbProject)
        If ListBox1.Items.Count > 0 Then ListBox1.Items.RemoveAt(0)
        If p IsNot Nothing AndAlso Not p.IsInvalid Then
            Dim dbg As New frmProjDebug
            dbg.Text = IO.Path.GetFileName(f)
            dbg.Show()
            dbg.ShowProj(p)
        Else
            MessageBox.Show("Не удалось загрузить проект:" & vbCrLf & f, "BelviNia", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        If ListBox1.Items.Count = 0 Then Hide()
    End Sub

    ''' <summary>
    ''' Drops the projects still waiting and hides the window. A project being read finishes
    ''' reading but is not shown.
    ''' </summary>
    Friend Sub AbortAll()
        Abort = True
        SyncLock Pending
            Pending.Clear()
        End SyncLock
        ListBox1.Items.Clear()
        Hide()
    End Sub

    Private Sub btnAbort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbort.Click
        AbortAll()
    End Sub

    Private Sub frmProjLoader_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            AbortAll()
        End If
    End Sub

End Class
End Namespace
