Namespace belvinia
''' <summary>
''' Chapter search of the import dialog: splits the owner's project (a frmImport) into blocks at
''' the lines matched by the patterns, optionally cutting long chapters by size or part count
''' (kbChapterSplitter). The same values are the automatic split on import
''' (Settings.Import.SplitAuto: size, parts, minimum size, mode, then one pattern per line).
''' </summary>
Friend Class frmImportChapters

    Private ReadOnly Property Importer As frmImport
        Get
            Return TryCast(Owner, frmImport)
        End Get
    End Property

    Private Sub frmImportChapters_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim s As String() = Split(Settings.Import.SplitAuto, vbCrLf)
        ' Values that are missing or unreadable keep the dialog's defaults.
        Try
            If s.Length > 0 AndAlso s(0).Length > 0 Then nSize.Value = CInt(s(0))
            If s.Length > 1 AndAlso s(1).Length > 0 Then nParts.Value = CInt(s(1))
            If s.Length > 2 AndAlso s(2).Length > 0 Then nMinSize.Value = CInt(s(2))
            If s.Length > 3 AndAlso s(3).Length > 0 Then cMode.SelectedIndex = CInt(s(3))
        Catch ex As Exception
        End Try
        If cMode.SelectedIndex < 0 Then cMode.SelectedIndex = 1
        Dim pt As New System.Text.StringBuilder
        For i As Integer = 4 To s.Length - 1
            If Not String.IsNullOrEmpty(s(i)) Then pt.AppendLine(s(i))
        Next
        tPatterns.Text = pt.ToString
        ListView1.Items.Clear()
    End Sub

    Private Function GetSplitter() As kbChapterSplitter
        Dim sp As New kbChapterSplitter
        sp.size = nSize.Value
        sp.parts = nParts.Value
        sp.minsize = nMinSize.Value
        For Each line As String In tPatterns.Lines
            sp.Addpattern(line, "")
        Next
        ' Without patterns the existing chapters are kept and only cut by size or parts.
        sp.keep = sp.RegexPatterns.Count = 0
        Return sp
    End Function

    Private Sub btnSplit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSplit.Click
        Dim f As frmImport = Importer
        If f Is Nothing OrElse f.proJ Is Nothing Then Exit Sub
        Dim sp As kbChapterSplitter = GetSplitter()
        Cursor = Cursors.WaitCursor
        f.SplitByPatterns(sp)
        f.fillList()
        f.txtUpdTimer.Enabled = True
        Cursor = Cursors.Default
        ' How often each pattern matched, so the user sees which ones worked.
        ListView1.BeginUpdate()
        ListView1.Items.Clear()
        For Each kv As KeyValuePair(Of String, Integer) In sp.MatchCount
            ListView1.Items.Add(kv.Key).SubItems.Add(kv.Value.ToString)
        Next
        ListView1.EndUpdate()
        lResult.Text = "Блоков: " & f.proJ.Blocks.Count
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim sb As New System.Text.StringBuilder
        sb.Append(CInt(nSize.Value)).Append(vbCrLf)
        sb.Append(CInt(nParts.Value)).Append(vbCrLf)
        sb.Append(CInt(nMinSize.Value)).Append(vbCrLf)
        sb.Append(cMode.SelectedIndex)
        For Each line As String In tPatterns.Lines
            If Not String.IsNullOrWhiteSpace(line) Then sb.Append(vbCrLf).Append(line)
        Next
        Settings.Import.SplitAuto = sb.ToString
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Close()
    End Sub

End Class
End Namespace
