' Event handlers for the dictionary rule editor form. They cover reordering the rule list, sending
' whole-word rules to the analysis window as a same-root word list, filter options and presets,
' in-place editing of list cells, deleting rules, and a favourites menu for dictionaries. The full
' rule list is dicEdB, and each ruleElement's index field holds its position there. dicEd is
' indexed by dicList row, so double-click editing maps a row to dicEd and then, through index, to
' dicEdB. Any change to the order or membership of dicEdB is followed by renumbering index and
' calling FilterList to rebuild the shown rows. DicChanged marks the affected dictionary file as
' modified.
Imports System.Text.RegularExpressions

Namespace belvinia
Partial Friend Class frmDiced
    Inherits System.Windows.Forms.Form

    Private Sub tSortT_Click(sender As System.Object, e As System.EventArgs) Handles tSortT.Click
        ' Reorders dicEdB by giving each rule a string key and letting SortedList order the keys.
        ' A key starts with DicFile, so rules stay grouped by file. Next comes "1-" for rules, or
        ' "2-" for comments that are not followed by a rule of the same file. After "1-", simple
        ' rules get a two-digit group "00".."09" and regex rules get "10".
        Dim newList As New SortedList(Of String, ruleElement)
        Dim key As Integer
        For Each r As ruleElement In dicEdB
            Dim b As String = String.Empty
            If r.IsComment Then
                ' For a comment, scan forward past any run of consecutive comments to the rule
                ' they precede; the comment then borrows that rule's key.
                Dim i As Integer = dicEdB.IndexOf(r)
                While i < dicEdB.Count AndAlso dicEdB(i).IsComment
                    i += 1
                End While
                ' The borrowed key gets a trailing apostrophe, so the comment sorts next to the
                ' rule it annotates rather than colliding with it.
                If i < dicEdB.Count AndAlso dicEdB(i).DicFile = r.DicFile Then
                    Dim r2 As ruleElement = dicEdB(i)
                    If r2.RuleType = ruleElement.RuleElementType.RegEx Then
                        b = r2.DicFile & "1-10" & r2.Replacement.Replace("<", "").Replace(">", "") & "'"
                    ElseIf r2.RuleType = ruleElement.RuleElementType.Simple Then
                        ' Groups by WrdType result in the order 3, 1, 2, 0, other, giving pairs
                        ' 00/01, 02/03, 04/05, 06/07, 08/09. The even code is for case-sensitive
                        ' rules and the odd code for insensitive ones. Example: a case-insensitive
                        ' rule "*кот" in file "a" with WrdType 1 becomes "a1-03кот".
                        Dim ti As Integer = DicFunctions.WrdType(r2.Pattern)
                        b = r2.Pattern
                        ' Leading and trailing asterisks are dropped so that wildcard rules sort
                        ' alphabetically among plain words.
                        If b.StartsWith("*") Then b = b.Substring(1)
                        If b.EndsWith("*") Then b = b.Substring(0, b.Length - 1)
                        Select Case ti
                            Case 3
                                If r2.CaseSens Then b = "00" & b Else b = "01" & b
                            Case 1
                                If r2.CaseSens Then b = "02" & b Else b = "03" & b
                            Case 2
                                If r2.CaseSens Then b = "04" & b Else b = "05" & b
                            Case 0
                                If r2.CaseSens Then b = "06" & b Else b = "07" & b
                            Case Else
                                If r2.CaseSens Then b = "08" & b Else b = "09" & b
                        End Select

                        b = r2.DicFile & "1-" & b & "'"
                    End If
                Else
                    ' A trailing comment, or one followed by another file's rule, gets a running
                    ' six-digit counter. This keeps such comments in their original relative order
                    ' after all "1-" rules of the file.
                    b = r.DicFile & "2-" & key.ToString("000000")
                    key += 1
                End If
            ElseIf r.RuleType = ruleElement.RuleElementType.RegEx Then
                ' Regex rules sort by their replacement with angle brackets removed, after every
                ' simple-rule group because "10" follows "0X".
                b = r.DicFile & "1-10" & r.Replacement.Replace("<", "").Replace(">", "")
            ElseIf r.RuleType = ruleElement.RuleElementType.Simple Then
                Dim ti As Integer
                ti = DicFunctions.WrdType(r.Pattern)
                b = r.Pattern
                If b.StartsWith("*") Then b = b.Substring(1)
                If b.EndsWith("*") Then b = b.Substring(0, b.Length - 1)
                Select Case ti
                    Case 3
                        If r.CaseSens Then b = "00" & b Else b = "01" & b
                    Case 1
                        If r.CaseSens Then b = "02" & b Else b = "03" & b
                    Case 2
                        If r.CaseSens Then b = "04" & b Else b = "05" & b
                    Case 0
                        If r.CaseSens Then b = "06" & b Else b = "07" & b
                    Case Else
                        If r.CaseSens Then b = "08" & b Else b = "09" & b
                End Select
                b = r.DicFile & "1-" & b
            End If
            ' SortedList.Add throws on a duplicate key, so equal keys are made unique by appending
            ' underscores. Later duplicates sort after earlier ones.
            While newList.ContainsKey(b) : b &= "_" : End While
            newList.Add(b, r)
            ' Every file is marked changed, because the new order is part of what is saved.
            DicChanged(r.DicFile)
        Next
        ' dicEdB is refilled in key order, then each index is rewritten so that later lookups by
        ' index (in-place editing) hit the right rule.
        dicEdB.Clear()
        For i As Integer = 0 To newList.Count - 1 'sorting
            dicEdB.Add(newList.Values(i))
        Next
        For i As Integer = 0 To dicEdB.Count - 1 'sorting
            dicEdB(i).index = i
        Next
        FilterList()
    End Sub

    Private Sub ToolStripButton3_Click(sender As System.Object, e As System.EventArgs) Handles tRoots.Click
        ' Asks for confirmation only when the analysis window already holds words, because it is
        ' about to be cleared.
        If frmDicAn.Analyser IsNot Nothing AndAlso frmDicAn.Analyser.Words.Count > 0 Then
            If MessageBox.Show("Список слов словарного анализа будет очищен!" & vbCrLf & "Продолжить?", "BelviNia", MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.No Then Exit Sub
        End If
        If frmDicAn.Panel1.Visible Then frmDicAn.clear() Else frmDicAn.Show(Me)
        ' Puts the analysis window into a fixed same-root mode and locks the preset, pattern and
        ' refresh controls, so the list built below is not replaced.
        With frmDicAn
            .tFindRoots.Checked = True
            .tPresets.SelectedIndex = 1
            .tPresets.Enabled = False
            .tPresets.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
            .tPresets.Text = "Однокоренные слова"
            .tPattern.Enabled = False
            .tDicRefresh.Enabled = False
        End With

        Dim wrc As New System.Text.StringBuilder
        Dim inList As New List(Of String)
        For i As Integer = 0 To dicEdB.Count - 1
            ' Only simple rules that are single whole words are taken: no leading or trailing
            ' asterisk and no space.
            If dicEdB(i).RuleType = ruleElement.RuleElementType.Simple AndAlso Not dicEdB(i).Pattern.StartsWith("*") AndAlso Not dicEdB(i).Pattern.EndsWith("*") AndAlso Not dicEdB(i).Pattern.Contains(" ") Then
                inList.Add(dicEdB(i).Pattern)
                wrc.AppendLine(dicEdB(i).Pattern)
            End If
        Next
        ' inWords holds one word per line. This lets the ^ and $ anchors in mRoots match per line
        ' in multiline mode.
        Dim inWords As String = wrc.ToString
        Dim values As New Dictionary(Of String, Integer)
        For Each wrd As String In inList
            Dim count As Integer = mRoots(wrd, inWords)
            ' A pattern that occurs in several rules is counted once, keeping its first count.
            If Not values.ContainsKey(wrd) Then values.Add(wrd, count)
        Next
        For Each wrd As String In values.Keys
            frmDicAn.Analyser.Words.Add(New belvinia.TextProcessing.WordAnalyse.word With {.kr = wrd, .wordcount = values(wrd), .DicState = TextProcessing.WordAnalyse.TriState.False, .DicResult = wrd})
        Next
        With frmDicAn
            ' The window's list is refreshed only after all words have been added.
            .filterList(False)
        End With
    End Sub

    ''' <summary>
    ''' Counts how many lines of inWords begin with the same root as wrd. Words shorter than 3
    ''' characters count as 1. If the whole word prefixes more than one line (its own line always
    ''' matches), that count is returned. Otherwise a Russian ending is cut off and lines starting
    ''' with the remaining stem are counted. If no ending can be cut, the result is 1.
    ''' </summary>
    Private Function mRoots(ByRef wrd As String, ByVal inWords As String) As Integer
        If wrd.Length < 3 Then
            Return 1
        Else
            Dim rex As String
            Dim mat As Match
            Dim matches As MatchCollection
            Dim wrdr As String = Regex.Escape(wrd)
            rex = "^" & wrdr & ".*$"
            mRoots = 0
            matches = Regex.Matches(inWords, rex, RegexOptions.Multiline)
            If matches.Count > 1 Then Return matches.Count
            ' The greedy ".{4,}" keeps the longest prefix of at least four characters that is
            ' followed by a listed ending at a word boundary. Only the ending is matched
            ' case-insensitively. Example: "столом" fails at "столо"+"м" but succeeds at
            ' "стол"+"ом", so the stem is "стол".
            mat = Regex.Match(wrdr, ".{4,}(?=(?i)(а|я|у|ом|ым|е|ы|й|ов|ам|ах|ой|ей|ль|ля|лю|лем|ле|ли|ью)\b)")
            If Not mat.Success Then Return 1
            ' mat.Value comes from the escaped word, so it can be placed straight into the
            ' pattern.
            rex = "^" & mat.Value & ".*$"
            matches = Regex.Matches(inWords, rex, RegexOptions.Multiline)
            Return matches.Count
        End If
    End Function

    Private Sub tFilterNegative_Click(sender As System.Object, e As System.EventArgs) Handles tFilterNegative.Click
        ' Inverts the filter result, stores the choice in settings and re-filters at once.
        SettingsContainer.Settings.DicEd.FilterNegative = Not SettingsContainer.Settings.DicEd.FilterNegative
        tFilterNegative.Checked = SettingsContainer.Settings.DicEd.FilterNegative
        FilterList()
    End Sub

    Private Sub tFilterSearchIn_Click(sender As System.Object, e As System.EventArgs) Handles tFilterSearchIn.Click

    End Sub

    Private Sub tFilterSearchIn_DropDownItemClicked(sender As System.Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tFilterSearchIn.DropDownItemClicked
        ' The clicked item's Tag gives the search target: 0 for pattern, 1 for replacement, and
        ' any other value for both columns.
        SettingsContainer.Settings.DicEd.SearchIn = CInt(e.ClickedItem.Tag)
        updColumnHeaderIcons()
        FilterList()
    End Sub

    ''' <summary>
    ''' Shows the search icon in the header of each column that the filter text is searched in. With
    ''' empty filter text, the image list is detached and no header shows an icon.
    ''' </summary>
    Private Sub updColumnHeaderIcons()
        If filterText.Text.Length = 0 Then
            dicList.SmallImageList = Nothing
            ColumnHeader2.ImageIndex = -1 : ColumnHeader2.TextAlign = ColumnHeader2.TextAlign
            ColumnHeader1.ImageIndex = -1 : ColumnHeader1.TextAlign = ColumnHeader1.TextAlign
        Else
            If SettingsContainer.Settings.DicEd.SearchIn = 0 Then
                dicList.SmallImageList = ImageListColumnHeaders
                ColumnHeader2.ImageIndex = -1 : ColumnHeader2.TextAlign = ColumnHeader2.TextAlign
                ColumnHeader1.ImageIndex = 0
            ElseIf SettingsContainer.Settings.DicEd.SearchIn = 1 Then
                dicList.SmallImageList = ImageListColumnHeaders
                ColumnHeader1.ImageIndex = -1 : ColumnHeader1.TextAlign = ColumnHeader1.TextAlign
                ColumnHeader2.ImageIndex = 0
            Else
                dicList.SmallImageList = ImageListColumnHeaders
                ColumnHeader1.ImageIndex = 0
                ColumnHeader2.ImageIndex = 0
            End If
        End If
    End Sub

    Private Sub tFilterSearchIn_DropDownOpening(sender As System.Object, e As System.EventArgs) Handles tFilterSearchIn.DropDownOpening
        ' Checks the menu item that matches the stored setting before the menu appears.
        If SettingsContainer.Settings.DicEd.SearchIn = 0 Then
            tSearchInPattern.Checked = True
        ElseIf SettingsContainer.Settings.DicEd.SearchIn = 1 Then
            tSearchInResult.Checked = True
        Else
            tSearchInRule.Checked = True
        End If
    End Sub

    Private Sub fPresetLoad()
        ' Presets are stored as a single CRLF-separated string, and each line becomes one item of
        ' the filter combo box.
        filterText.Items.Clear()
        Dim ff() As String = Split(SettingsContainer.Settings.DicEd.FilterPresets, vbCrLf)
        For Each fi As String In ff
            filterText.Items.Add(fi)
        Next
    End Sub

    Private Sub fPresetSave()
        ' Reverse of fPresetLoad: joins the combo items back into one CRLF-separated string.
        Dim ff(filterText.Items.Count - 1) As String
        filterText.Items.CopyTo(ff, 0)
        Dim fp As String = Join(ff, vbCrLf)
        SettingsContainer.Settings.DicEd.FilterPresets = fp
    End Sub

    Private Sub fPresetEdit_Click(sender As System.Object, e As System.EventArgs) Handles fPresetEdit.Click
        Dim ip As New frmInputFilterPresets
        ip.TextBox1.Text = SettingsContainer.Settings.DicEd.FilterPresets
        ' The dialog's text is applied only when its Result is True. The form is disposed
        ' explicitly because ShowDialog does not dispose it.
        ip.ShowDialog(Me)
        If ip.Result Then
            SettingsContainer.Settings.DicEd.FilterPresets = ip.TextBox1.Text
            fPresetLoad()
        End If
        ip.Dispose()
    End Sub

    Private Sub ToolStripFilter_ItemClicked(sender As System.Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs)

    End Sub

    Private Sub ToolStripFilter_SizeChanged(sender As System.Object, e As System.EventArgs) Handles ToolStripFilter.SizeChanged
        ' Starts from the strip's usable width and subtracts every visible or overflowed item,
        ' filterText included. The remainder is added to filterText. Example: usable width 495
        ' with items totalling 420 gives sw = 75, so the box grows by 75; a negative remainder
        ' shrinks it.
        Dim sw As Integer = ToolStripFilter.Bounds.Width - ToolStripFilter.Padding.Horizontal - 1 ' substituting the fixed right-margin where I can't see it (0, 0 and -1 work)
        For Each item As ToolStripItem In ToolStripFilter.Items
            If item.Visible Or item.IsOnOverflow Then sw = sw - (item.Width + item.Margin.Horizontal)
        Next
        filterText.Width += sw
    End Sub

    Private Sub tFilter_Click(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub cAutoSave_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cAutoSave.CheckedChanged
        ' Auto-save and filter auto-copy exclude each other. Clearing the other option here, and
        ' in tFilterAutoCopy_Click, keeps at most one of them on.
        If cAutoSave.Checked Then
            tFilterAutoCopy.Checked = False
            sbtnSaveRule.Image = ImageList1.Images(11)
        Else
            sbtnSaveRule.Image = ImageList1.Images(0)
        End If
    End Sub

    Private Sub cAutoSave_Click(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub tFilterAutoCopy_Click(sender As System.Object, e As System.EventArgs) Handles tFilterAutoCopy.Click
        If tFilterAutoCopy.Checked Then
            cAutoSave.Checked = False
            ' On switching auto-copy on, the current filter text is copied into both the pattern
            ' and the replacement fields right away.
            tbPattern = filterText.Text
            TextBox2.Text = filterText.Text
        End If
        SettingsContainer.Settings.DicEd.FilterCopy = tFilterAutoCopy.Checked
    End Sub

    Private Sub dicList_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles dicList.MouseDoubleClick
        ' Opens the in-place editor over the double-clicked cell. Tag stores {position in dicEdB,
        ' column}, where column 0 is the pattern and 1 is the replacement.
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        Dim sel As ListViewItem = dicList.GetItemAt(e.X, e.Y)
        If sel Is Nothing Then Exit Sub
        Dim fi As Integer = dicEd(sel.Index).index
        If sel.SubItems(1).Bounds.Contains(e.Location) Then
            ' Cell bounds are relative to dicList, so the list's location is added to place the
            ' editor in the list's parent coordinates.
            tInPlaceEdit.Location = sel.SubItems(1).Bounds.Location + dicList.Location + New Point(2, -1)
            tInPlaceEdit.Size = sel.SubItems(1).Bounds.Size
            tInPlaceEdit.Height += 1
            tInPlaceEdit.Text = sel.SubItems(1).Text
            tInPlaceEdit.Tag = New Integer() {fi, 1}
        ElseIf sel.SubItems(2).Bounds.Contains(e.Location) Then
            ' The third column is not editable in place.
            Exit Sub
        Else
            tInPlaceEdit.Location = sel.Bounds.Location + dicList.Location + New Point(2, -1)
            tInPlaceEdit.Width = sel.SubItems(1).Bounds.Left - sel.Bounds.Left
            tInPlaceEdit.Height = sel.SubItems(1).Bounds.Height + 1
            tInPlaceEdit.Text = sel.Text
            tInPlaceEdit.Tag = New Integer() {fi, 0}
        End If
        tInPlaceEdit.Visible = True
        tInPlaceEdit.Focus()
    End Sub

    Private Sub tInPlaceEdit_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tInPlaceEdit.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            tInPlaceEdited()
        ElseIf e.KeyCode = Keys.Escape Then
            e.SuppressKeyPress = True
            ' Clearing Tag before hiding makes the LostFocus commit that follows see no pending
            ' edit, so Escape discards the text.
            tInPlaceEdit.Tag = Nothing : tInPlaceEdit.Visible = False : dicList.Focus()
        ElseIf e.KeyCode = Keys.Insert Then 'Замена на эквивалент тега <> при включённом режиме regex
            ' Only the replacement column (Tag(1) = 1) gets bracket insertion.
            If tInPlaceEdit.Tag(1) = 1 Then
                If e.Alt Then tInPlaceEdit.SelectedText = ">" Else tInPlaceEdit.SelectedText = "<"
            End If
        End If
    End Sub

    Private Sub tInPlaceEdited()
        ' Tag is Nothing when no edit is pending or the edit was already committed or cancelled.
        ' This stops the Enter and LostFocus paths from applying an edit twice.
        If tInPlaceEdit.Tag Is Nothing Then Exit Sub
        Dim re As ruleElement
        Dim chn As Boolean
        ' The rule is looked up by its dicEdB position saved at double-click time, which relies on
        ' index having been renumbered after the last reorder or delete.
        re = dicEdB(tInPlaceEdit.Tag(0))
        If tInPlaceEdit.Tag(1) = 0 Then
            chn = Not (re.Pattern = tInPlaceEdit.Text)
            re.Pattern = tInPlaceEdit.Text
            tbPattern = tInPlaceEdit.Text
        ElseIf tInPlaceEdit.Tag(1) = 1 Then
            chn = Not (re.Replacement = tInPlaceEdit.Text)
            re.Replacement = tInPlaceEdit.Text
            TextBox2.Text = tInPlaceEdit.Text
        End If
        ' The file is marked changed only when the text actually differs.
        If chn Then DicChanged(re.DicFile)
        re = Nothing
        ' Tag is cleared before hiding. Hiding and moving focus raise LostFocus, which re-enters
        ' this method and then exits at once.
        tInPlaceEdit.Tag = Nothing : tInPlaceEdit.Visible = False : dicList.Focus()
    End Sub

    Private Sub tInPlaceEdit_LostFocus(sender As Object, e As System.EventArgs) Handles tInPlaceEdit.LostFocus
        tInPlaceEdited()
    End Sub

    Private Sub tInPlaceEdit_TextChanged(sender As Object, e As System.EventArgs) Handles tInPlaceEdit.TextChanged

    End Sub

    Private Sub btnCopyPat_MouseEnter(sender As Object, e As System.EventArgs) Handles btnCopyPat.MouseEnter
        ' On hover, the "=" caption is swapped for the picture; MouseLeave swaps it back.
        btnCopyPat.Image = PictureBox1.Image : btnCopyPat.Text = ""
    End Sub

    Private Sub btnCopyPat_MouseLeave(sender As Object, e As System.EventArgs) Handles btnCopyPat.MouseLeave
        btnCopyPat.Image = Nothing : btnCopyPat.Text = "="
    End Sub

    Private Sub ToolStripMenuItem3_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem3.Click

    End Sub

    Private Sub ToolStripMenuItem3_DropDownItemClicked(sender As System.Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStripMenuItem3.DropDownItemClicked
        SettingsContainer.Settings.DicEd.FilterAlign = CInt(e.ClickedItem.Tag)
        ' Docks the filter strip at the top or bottom, and moves the list's Top so it clears a
        ' strip docked at the top.
        If SettingsContainer.Settings.DicEd.FilterAlign = FilterAlignment.Top Then
            ToolStripFilter.Dock = DockStyle.Top
            dicList.Top = 56
        Else
            ToolStripFilter.Dock = DockStyle.Bottom
            dicList.Top = 28
        End If
    End Sub

    Private Sub ToolStripMenuItem3_DropDownOpening(sender As Object, e As System.EventArgs) Handles ToolStripMenuItem3.DropDownOpening
        If SettingsContainer.Settings.DicEd.FilterAlign = FilterAlignment.Top Then
            tFilterShowTop.Checked = True
        Else
            tFilterShowBottom.Checked = True
        End If
    End Sub

    Private Sub rMenu_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles rMenu.Opening
        ' Delete, copy and cut need a selected row; paste needs text on the clipboard.
        rmDelete.Enabled = (dicList.SelectedIndices.Count > 0)
        rmCopy.Enabled = rmDelete.Enabled
        rmCut.Enabled = rmDelete.Enabled
        rmPaste.Enabled = Clipboard.ContainsText
    End Sub

    Private Sub rmDelete_Click(sender As System.Object, e As System.EventArgs) Handles rmDelete.Click
        ' Rows are resolved through dicEd, while rules are removed from dicEdB. The rows shown are
        ' rebuilt only by FilterList at the end.
        For Each ind As Integer In dicList.SelectedIndices
            DicChanged(dicEd(ind).DicFile)
            dicEdB.Remove(dicEd(ind))
        Next
        For i As Integer = 0 To dicEdB.Count - 1 'sorting
            dicEdB(i).index = i
        Next
        ' The remembered row is clamped to the last rule when it is out of range. Selecting it is
        ' wrapped in Try because the list can be empty.
        If rIndex >= dicEdB.Count Or rIndex < 0 Then rIndex = dicEdB.Count - 1
        Try
            dicList.Items(rIndex).Selected = True
        Catch ex As Exception
        End Try
        FilterList()
    End Sub

    Private Sub tVoice_Click(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub Button5_Click_1(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        ' Normalises the pattern of every shown simple rule: angle brackets are removed, and ё/Ё
        ' become е/Е. Each such rule's file is marked changed, even when nothing was replaced.
        For Each r As ruleElement In dicEd
            If r.RuleType = ruleElement.RuleElementType.Simple Then
                r.Pattern = r.Pattern.Replace("<", "").Replace(">", "")
                r.Pattern = Replace(r.Pattern, "ё", "е")
                r.Pattern = Replace(r.Pattern, "Ё", "Е")
                DicChanged(r.DicFile)
            End If
        Next
    End Sub

    Private Sub tClearFilter_Click(sender As System.Object, e As System.EventArgs) Handles tClearFilter.Click
        ' Runs the delayed filter tick directly, so clearing takes effect without waiting for the
        ' timer.
        filterText.Text = "" : filterDelayTimer_Tick(filterDelayTimer, New EventArgs)
    End Sub

    Private Sub SplitContainer1_SplitterMoved(sender As Object, e As System.Windows.Forms.SplitterEventArgs)

    End Sub

    Private Sub tSpeed_Click(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub tDel_Click(sender As System.Object, e As System.EventArgs) Handles tDel.Click
        If dicList.SelectedIndices.Count = 0 Then Exit Sub
        If MessageBox.Show("Удалить выбранные правила?", "BelviNia", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.Cancel Then Exit Sub
        ' Redraw of the list is suspended while rules are removed and the rows are rebuilt by
        ' FilterList.
        dicList.BeginUpdate()
        For Each ind As Integer In dicList.SelectedIndices
            Dim re As ruleElement = dicEd(ind)
            dicEdB.Remove(re)
            DicChanged(re.DicFile)
        Next
        For i As Integer = 0 To dicEdB.Count - 1 'sorting
            dicEdB(i).index = i
        Next
        FilterList()
        dicList.EndUpdate()
    End Sub

    Private Sub CheckComment_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckComment.CheckedChanged
        ' Regex highlighting is only offered for regex rules that are not comments.
        CheckRegexHL.Enabled = CheckRegEx.Checked And Not CheckComment.Checked
        ' In comment mode, the regex and case options are disabled and both text fields turn
        ' green. Otherwise Button3 is enabled only for non-regex rules.
        If CheckComment.Checked Then
            CheckRegEx.Enabled = False
            CheckCaseSens.Enabled = False
            Button3.Enabled = False
            SplitContainer1.Panel2Collapsed = False
            FastColoredTextBox1.ForeColor = Color.Green
            TextBox2.ForeColor = Color.Green
        Else
            CheckRegEx.Enabled = True
            CheckCaseSens.Enabled = True
            Button3.Enabled = Not CheckRegEx.Checked
            SplitContainer1.Panel2Collapsed = False
            FastColoredTextBox1.ForeColor = Control.DefaultForeColor
            TextBox2.ForeColor = Control.DefaultForeColor
        End If

    End Sub

    Private Sub tFilterComments_Click(sender As System.Object, e As System.EventArgs) Handles tFilterComments.Click
        ' Toggles hiding of comment rules, stores it and re-filters.
        SettingsContainer.Settings.DicEd.HideComments = Not SettingsContainer.Settings.DicEd.HideComments
        tFilterComments.Checked = SettingsContainer.Settings.DicEd.HideComments
        FilterList()
    End Sub

    Private Sub tSearchInPattern_Click(sender As System.Object, e As System.EventArgs) Handles tSearchInPattern.Click
    End Sub

    Private Sub tFilterCount_Click(sender As System.Object, e As System.EventArgs) Handles tFilterCount.Click
    End Sub

#Region "Фильтрация по словарям"


    Private Sub ToolStripDropDownButton1_Click(sender As System.Object, e As System.EventArgs) Handles tFAV.Click
    End Sub

    Private Sub ToolStripDropDownButton1_DropDownItemClicked(sender As System.Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tFAV.DropDownItemClicked
        ' Item tags hold lower-case dictionary names, and the match against combo items ignores
        ' case. An empty tag selects nothing.
        Dim a As String = e.ClickedItem.Tag.ToString.ToLower
        If String.IsNullOrEmpty(a) Then Exit Sub
        For i As Integer = 0 To comboDic.Items.Count - 1
            If a = comboDic.Items.Item(i).ToString.ToLower Then comboDic.SelectedIndex = i : Exit For
        Next
    End Sub

    Private Sub ToolStripDropDownButton1_DropDownOpening(sender As Object, e As System.EventArgs) Handles tFAV.DropDownOpening
        ' Rebuilds the favourites menu each time it opens. Favorites is a comma-separated list of
        ' dictionary names, compared in lower case.
        tFAV.DropDownItems.Clear()


        Dim isFav As Boolean = False

        If Not String.IsNullOrEmpty(SettingsContainer.Settings.DicEd.Favorites) Then
            Dim fv() As String = Split(SettingsContainer.Settings.DicEd.Favorites.ToLower, ",")
            Dim currentText As String = comboDic.Text.ToLower
            isFav = fv.Contains(currentText)


            For Each c As String In comboDic.Items
                Dim cLow As String = c.ToLower
                If fv.Contains(cLow) Then
                    Dim ddItem As ToolStripMenuItem = Nothing
                    ' Menu items are cached in FavList by lower-case name, so the same item
                    ' objects are reused across openings.
                    If FavList.TryGetValue(cLow, ddItem) = False Then
                        ddItem = New ToolStripMenuItem(c)
                        ddItem.Tag = cLow
                        FavList.Add(cLow, ddItem)
                    End If
                    ' The dictionary currently selected in comboDic is shown in bold.
                    If cLow = currentText Then
                        ddItem.Font = New Font(ddItem.Font, FontStyle.Bold)
                    Else
                        ddItem.Font = tFavAdd.Font
                    End If
                    tFAV.DropDownItems.Add(ddItem)
                End If
            Next
        End If

        ' The separator and the add/remove commands always come last. Only one of add or remove is
        ' visible, depending on whether the current dictionary is already a favourite.
        tFAV.DropDownItems.AddRange(New ToolStripItem() {Me.tFavSeparator, Me.tFavAdd, Me.tFavRemove})
        Me.tFavAdd.Visible = Not isFav
        Me.tFavRemove.Visible = isFav
    End Sub

    Private Sub tFavAdd_Click(sender As System.Object, e As System.EventArgs) Handles tFavAdd.Click
        ' Appends with a leading comma, so a previously empty setting gains an empty first entry.
        ' tFavRemove_Click drops such empty entries.
        SettingsContainer.Settings.DicEd.Favorites &= "," & comboDic.Text
    End Sub

    Private Sub tFavRemove_Click(sender As System.Object, e As System.EventArgs) Handles tFavRemove.Click
        Dim fv() As String = Split(SettingsContainer.Settings.DicEd.Favorites, ",")
        Dim lrm As New List(Of String)
        lrm.AddRange(fv)
        For i As Integer = lrm.Count - 1 To 0 Step -1
            ' Iterates backwards so that RemoveAt does not shift entries not yet checked. Every
            ' case-insensitive match of the current dictionary is removed, along with any empty
            ' entries.
            If String.IsNullOrEmpty(lrm(i)) OrElse lrm(i).ToLower = comboDic.Text.ToLower Then lrm.RemoveAt(i)
        Next
        SettingsContainer.Settings.DicEd.Favorites = Join(lrm.ToArray, ",")

    End Sub


#End Region

End Class
End Namespace
