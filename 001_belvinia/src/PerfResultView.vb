' Shows the benchmark results in ListView1 in virtual mode, so the list holds no items of its own.
' Its row count is kept equal to TextProcessing.Benchmark.PerfResults.Count, and each visible row
' is built from that list only when the ListView asks for it. The form subscribes to
' PerformanceReport on load and unsubscribes on closing, so the count stays current while the form
' is open.
Namespace belvinia
Class PerfResultView


    Private Sub PerfResultView_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The event is reached through the type, so removing the handler here stops reports from
        ' calling into this form after it is closed.
        RemoveHandler TextProcessing.Benchmark.PerformanceReport, AddressOf UpdateEventHandler
    End Sub

    Private ColRes As userinterface.ListviewColumnResizer
    Private Sub PerfResultView_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ColRes = New userinterface.ListviewColumnResizer(ListView1)
        ColRes.Auto = True
        ColRes.Resize(True)
        ' The form subscribes before it sets the count, so a report that arrives in between still
        ' refreshes the size.
        AddHandler TextProcessing.Benchmark.PerformanceReport, AddressOf UpdateEventHandler
        ListView1.VirtualListSize = TextProcessing.Benchmark.PerfResults.Count
    End Sub
    Private Sub UpdateEventHandler(ByVal sender As Object, ByVal e As TextProcessing.Benchmark.PerfReportEventArgs)
        ' A report can be raised on a worker thread, and the control may only be changed on the UI
        ' thread, so Invoke marshals the update there and blocks the caller until it is done.
        If ListView1.InvokeRequired Then
            ListView1.Invoke(New Action(Sub()
                                            ListView1.VirtualListSize = TextProcessing.Benchmark.PerfResults.Count
                                        End Sub))
        Else
            ListView1.VirtualListSize = TextProcessing.Benchmark.PerfResults.Count
        End If
    End Sub

    Private Sub ListView1_RetrieveVirtualItem(sender As Object, e As System.Windows.Forms.RetrieveVirtualItemEventArgs) Handles ListView1.RetrieveVirtualItem
        Dim lvi As New ListViewItem()
        ' The ListView only asks for indexes below VirtualListSize, which was taken from this
        ' list's Count; the subitems' order decides the column each value lands in.
        Dim bm As TextProcessing.Benchmark = TextProcessing.Benchmark.PerfResults(e.ItemIndex)
        lvi.Text = bm.Proj
        lvi.SubItems.Add(String.Format("{0:hh\:mm\:ss} -- {1:hh\:mm\:ss}  [{2:hh\:mm\:ss\.fff}]", bm.TimeStart, bm.TimeEnd, bm.Elapsed))
        lvi.SubItems.Add(bm.TextLength)
        lvi.SubItems.Add(bm.CharsPerSec.ToString("0.0"))
        lvi.SubItems.Add(bm.ChunkSize)
        lvi.SubItems.Add(bm.ChunkCount)
        lvi.SubItems.Add(bm.ThreadCount)
        lvi.SubItems.Add(bm.Priority)
        lvi.SubItems.Add(bm.CpuUsage.ToString("0.00%"))
        lvi.SubItems.Add(bm.RulesRegEx)
        lvi.SubItems.Add(bm.RulesSimple)
        e.Item = lvi
    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub

    Private Sub PerfResultView_Shown(sender As Object, e As EventArgs) Handles Me.Shown

    End Sub
End Class
End Namespace
