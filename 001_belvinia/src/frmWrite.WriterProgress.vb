' Reacts to writer events for the write form. Per-file events keep a list view of in-progress
' files, keyed by full path. Each finished file is queued as a project key and block index pair
' and added to the statistics. Job progress updates the tray, the taskbar, the progress bar, the
' time and size labels, and each library project's progress. SaveWrittenStat later marks the
' queued blocks as text-written, both in the saved projects and in the in-memory library, then
' empties the queue.
Imports belvinia.kbTextToSpeech
Imports VB = Microsoft.VisualBasic
Imports BelviNia.ProjectProperties
Imports BelviNia.TextProcessing

Namespace belvinia
Partial Friend Class frmWrite
    Inherits System.Windows.Forms.Form

#Region "kbWrite"

    Friend Shared derp As Boolean = True

    Private Function ShortenFN(FN As String)
        ' Case-insensitive prefix match on the folder with one trailing separator, e.g.
        ' "C:\Out\a.mp3" becomes "a.mp3" when the folder is "C:\Out" or "C:\Out\".
        Dim folder As String = Settings.Write.OutputFolder
        ' The separator is added so that a folder "C:\Out" does not also strip "C:\Outer\a.mp3"
        ' down to "er\a.mp3".
        If Not folder.EndsWith(IO.Path.DirectorySeparatorChar) Then folder &= IO.Path.DirectorySeparatorChar
        If FN.ToLower.StartsWith(folder.ToLower) Then
            Return FN.Substring(folder.Length)
        End If
        Return FN
    End Function

    Private Sub KBW_FileAdded(FileName As String)
        ' The item key is the full path, so later progress and completion events can find the
        ' item, while the shortened name is only display text.
        ListStat.Items.Add(FileName, ShortenFN(FileName), -1).StateImageIndex = 1
    End Sub

    Private Sub KBW_FileProgress(FileName As String, FileProgress As Integer)
        ' The string indexer returns Nothing for an unknown key, so the guard skips files that
        ' were never added or were already removed.
        Dim lvItem As ListViewItem = ListStat.Items.Item(FileName)
        If lvItem IsNot Nothing Then
            lvItem.StateImageIndex = 0
            lvItem.Text = ShortenFN(FileName) & " [" & FileProgress & "%]"
        End If
    End Sub

    Private Sub KBW_FileComplete(FileName As String, ProjK As String, BlockIndex As Integer, SourceLen As Integer, bytes As Long, time As TimeSpan)
        ListStat.Items.RemoveByKey(FileName)
        WrittenStat.Add(New String() {ProjK, BlockIndex})
        ' Bytes become MiB, e.g. 3145728 bytes gives 3.0, and the final 1 counts one file.
        kbStats.Add(kbLibrary.Libb(ProjK), time, bytes / (1024 ^ 2), CULng(SourceLen), 1UL)
    End Sub

#End Region

    Private Sub KBW_JobProgress(ByVal e As kbTTSWriter.JobProgressData)
        ' Progress is a fraction, so 0.456 becomes 45.
        Dim totprog As Integer = Int(e.Progress * 100)
        TrayProgress(totprog)
        Try
            If w7tb.Supported Then w7tb.Progress(totprog, 100)
        Catch ex As Exception
        End Try
        ' The bar is scaled to its own Maximum rather than to a percentage.
        ProgressBar2.Value = Int(e.Progress * ProgressBar2.Maximum)
        LTimeRemaining.Text = TimeFormat(e.TimeRemaining)
        LTimeElapsed.Text = TimeFormat(e.TimeElapsed)
        LTimePredict.Text = TimeFormat(e.TimeEstimated)
        LAudioLen.Text = TimeFormat(e.AudioLen)
        LAudioSize.Text = Format(e.AudioSize / (1024 ^ 2), "0.00")
        lBitrate.Text = e.AudioBitrate & " kbps"
        LWriteSpeed.Text = e.WriteSpeed.ToString("0.00")

        For Each kp As String In e.ProjStates.Keys
            If kbLibrary.Libb.ContainsKey(kp) Then
                Dim WChar As UInt32 = e.ProjStates(kp).WrittenChars
                For Each t_chars As UInt32 In e.ProjStates(kp).TempChars
                    WChar += t_chars
                Next
                ' Written plus temporary chars over the total, e.g. (400 + 100) / 1000 gives 50,
                ' clamped to 0–100 below.
                Dim prog As Single = (WChar / e.ProjStates(kp).TotalChars) * 100
                If prog < 0 Then
                    prog = 0
                ElseIf prog > 100 Then
                    prog = 100
                End If
                kbLibrary.Libb(kp).Progress = prog
                LibRedraw(kbLibrary.Libb(kp).lIndex)
            End If
        Next

    End Sub

    Private Sub SaveWrittenStat()
        Dim bIndex As Integer
        Dim bProj As String = ""
        Dim tProj As kbProject = Nothing
        For Each stat As String() In WrittenStat
            Try
                ' A project is loaded once per run of consecutive entries with the same key and
                ' saved when the key changes, e.g. A, A, B loads and saves A once and B once.
                If bProj <> stat(0) Then
                    If tProj IsNot Nothing Then tProj.Save()
                    tProj = Nothing
                    bProj = stat(0)
                    tProj = kbProject.LoadProj(bProj, True)
                End If
                bIndex = CType(stat(1), Integer)
                tProj.Blocks(bIndex).Status = BlockStatus.TextWritten
                kbLibrary.Libb(bProj).Blocks(bIndex).Status = BlockStatus.TextWritten
            Catch ex As Exception
            End Try
        Next
        If tProj IsNot Nothing Then tProj.Save()
        ' Clearing stops a later call from applying the same blocks again.
        WrittenStat.Clear()
    End Sub

End Class
End Namespace
