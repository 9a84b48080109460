Namespace belvinia
''' <summary>
''' Chapter search of the import dialog: splits the owner's project (a frmImport) into blocks at
''' the lines matched by the ticked patterns, optionally cutting long chapters by size or part
''' count (kbChapterSplitter). It starts from the import settings (ChapterSplitPatterns, SplitSize,
''' SplitCount, SplitMinimum, SplitMode); Запомнить keeps them, and the automatic split on import
''' (Settings.Import.SplitAuto: size, parts, minimum size, mode, then one pattern per line).
''' </summary>
Friend Class frmImportChapters

    Private ReadOnly Property Importer As frmImport
        Get
            Return TryCast(Owner, frmImport)
        End Get
    End Property

    Private Sub frmImportChapters_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Settings.Import
            nSize.Value = .SplitSize
            nParts.Value = .SplitCount
            nMinSize.Value = .SplitMinimum
            cMode.SelectedIndex = .SplitMode
            ListView1.Items.Clear()
            For Each p As CheckedListItem(Of String) In .ChapterSplitPatterns
                AddPattern(p.Value, p.Checked)
            Next
        End With
        tPatterns.Clear()
    End Sub

    Private Sub AddPattern(pattern As String, checked As Boolean)
        Dim it As ListViewItem = ListView1.Items.Add(pattern)
        it.SubItems.Add("")
        it.Checked = checked
    End Sub

    ''' <summary>The patterns typed in the box join the list, ticked.</summary>
    Private Sub AddNewPatterns()
        For Each line As String In tPatterns.Lines
            If Not String.IsNullOrWhiteSpace(line) Then AddPattern(line, True)
        Next
        tPatterns.Clear()
    End Sub

    Private Function GetSplitter() As kbChapterSplitter
        Dim sp As New kbChapterSplitter
        sp.size = nSize.Value
        sp.parts = nParts.Value
        sp.minsize = nMinSize.Value
        AddNewPatterns()
        For Each it As ListViewItem In ListView1.Items
            If it.Checked Then sp.Addpattern(it.Text, "")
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
        ' How often each ticked pattern matched, so the user sees which ones worked.
        For Each it As ListViewItem In ListView1.Items
            it.SubItems(1).Text = If(sp.MatchCount.ContainsKey(it.Text), sp.MatchCount(it.Text).ToString, "")
        Next
        lResult.Text = "Блоков: " & f.proJ.Blocks.Count
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        AddNewPatterns()
        Dim sb As New System.Text.StringBuilder
        sb.Append(CInt(nSize.Value)).Append(vbCrLf)
        sb.Append(CInt(nParts.Value)).Append(vbCrLf)
        sb.Append(CInt(nMinSize.Value)).Append(vbCrLf)
        sb.Append(cMode.SelectedIndex)
        With Settings.Import
            ' A pattern emptied in the list is dropped.
            .ChapterSplitPatterns.Clear()
            For Each it As ListViewItem In ListView1.Items
                If String.IsNullOrWhiteSpace(it.Text) Then Continue For
                .ChapterSplitPatterns.Add(it.Checked, it.Text)
                If it.Checked Then sb.Append(vbCrLf).Append(it.Text)
            Next
            .SplitSize = nSize.Value
            .SplitCount = nParts.Value
            .SplitMinimum = nMinSize.Value
            .SplitMode = cMode.SelectedIndex
            .SplitAuto = sb.ToString
        End With
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Close()
    End Sub

End Class
End Namespace
