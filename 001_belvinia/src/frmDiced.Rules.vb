' Drives the dictionary rule editor: a virtual ListView shows the filtered list dicEd, while adds,
' edits and deletes go to the full list dicEdB, whose elements carry their own position in the
' index field. rIndex names the current rule by that dicEdB position, so each insert or delete
' renumbers every index and then calls FilterList to rebuild the view. Selecting a row copies the
' rule into the pattern editor, TextBox2 and the check boxes; with cAutoSave on, later edits flow
' back through SaveRule. Touched files are reported to DicChanged, and the save, switch, new and
' open paths prune or prompt over ChangedFile before reloading.
Imports System.Text.RegularExpressions
Imports FastColoredTextBoxNS
Imports kbScriptEngine

Namespace belvinia
Partial Friend Class frmDiced
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Supplies rows on demand for the virtual list; requests past the end of dicEd get no item.
    ''' </summary>
    Private Sub dicList_RetrieveVirtualItem(ByVal sender As Object, ByVal e As System.Windows.Forms.RetrieveVirtualItemEventArgs) Handles dicList.RetrieveVirtualItem
        If e.ItemIndex > dicEd.Count - 1 Then Return
        Dim lvi As ListViewItem
        ' The row whose rule index equals rIndex is drawn in system highlight colours whatever the
        ' ListView selection is, so the current rule stays marked after refiltering.
        If dicEd(e.ItemIndex).index = rIndex Then
            lvi = New ListViewItem : lvi.Text = dicEd(e.ItemIndex).Pattern
            lvi.BackColor = Color.FromKnownColor(Drawing.KnownColor.Highlight)
            lvi.ForeColor = Color.FromKnownColor(Drawing.KnownColor.HighlightText)
        Else
            lvi = New ListViewItem : lvi.Text = dicEd(e.ItemIndex).Pattern
            If dicEd(e.ItemIndex).IsComment Then lvi.ForeColor = Color.Green
        End If

        ' Sub-items reuse the row's colours so the highlight and the comment green span all
        ' columns.
        lvi.SubItems.Add(dicEd(e.ItemIndex).Replacement, lvi.ForeColor, lvi.BackColor, lvi.Font)
        ' Third-column flag: regex wins over comment, and comment over case sensitivity, so a
        ' regex comment shows "#".
        If dicEd(e.ItemIndex).RuleType = ruleElement.RuleElementType.RegEx Then
            lvi.SubItems.Add("#", lvi.ForeColor, lvi.BackColor, lvi.Font)
        ElseIf dicEd(e.ItemIndex).IsComment Then
            lvi.SubItems.Add("//", lvi.ForeColor, lvi.BackColor, lvi.Font)
        ElseIf dicEd(e.ItemIndex).CaseSens Then
            lvi.SubItems.Add("$", lvi.ForeColor, lvi.BackColor, lvi.Font)
        Else : lvi.SubItems.Add("", lvi.ForeColor, lvi.BackColor, lvi.Font)
        End If

        e.Item = lvi
    End Sub

    ''' <summary>
    ''' Opens a drop-down button's menu on right click; sender is Object, so ShowDropDown is late
    ''' bound after the type test.
    ''' </summary>
    Private Sub ShowSplitRmb(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button <> Windows.Forms.MouseButtons.Right Then Exit Sub
        If TypeOf sender Is ToolStripDropDownButton Then
            sender.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Type-ahead for the virtual list: scans dicEd from StartIndex, wrapping to 0, until it is
    ''' back at StartIndex, and takes the first SearchString starting with the typed text, ignoring
    ''' case. E.g. Count 5, StartIndex 3 checks 3, 4, 0, 1, 2. With no match e.Index is left as it
    ''' was; exceptions are swallowed.
    ''' </summary>
    Private Sub dicList_SearchForVirtualItem(
       ByVal sender As Object, ByVal e As System.Windows.Forms.SearchForVirtualItemEventArgs) Handles dicList.SearchForVirtualItem
        Dim ix As Integer = e.StartIndex

        If ix >= dicEd.Count Then Exit Sub
        Try
            Do
                Dim lstr As String
                lstr = dicEd(ix).SearchString
                If lstr.StartsWith(e.Text, StringComparison.CurrentCultureIgnoreCase) Then
                    e.Index = ix
                    Exit Sub
                End If
                ix += 1
                If ix >= dicEd.Count Then ix = 0
            Loop While ix <> e.StartIndex
        Catch ex As Exception

        End Try
    End Sub

    Private Sub dicList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles dicList.SelectedIndexChanged
        ' Autosave is off while the editors are loaded, because their change handlers call
        ' SaveRule and would write half-loaded fields back; endsel restores it even when nothing
        ' is selected.
        Dim backAutoSave As Boolean = cAutoSave.Checked
        cAutoSave.Checked = False

        If dicList.SelectedIndices.Count = 0 Then GoTo endsel

        ' Rows index the filtered dicEd, so the rule's dicEdB position is read from its index
        ' field.
        rIndex = dicEd(dicList.SelectedIndices(0)).index

        CheckComment.Checked = dicEdB(rIndex).IsComment
        CheckRegEx.Checked = IIf(dicEdB(rIndex).RuleType = ruleElement.RuleElementType.RegEx, True, False)
        tbPattern = dicEdB(rIndex).Pattern
        TextBox2.Text = dicEdB(rIndex).Replacement
        ' Case sensitivity is loaded only for simple non-comment rules; regex rules carry it as a
        ' "(?i)" prefix, and otherwise the check box keeps its last state.
        If Not dicEdB(rIndex).IsComment And dicEdB(rIndex).RuleType = ruleElement.RuleElementType.Simple Then
            CheckCaseSens.Checked = dicEdB(rIndex).CaseSens
        End If
        ' In meta mode rules come from several files; the 5 characters skipped after appPath are
        ' "\Dic\". E.g. appPath "C:\app" (6 chars) and "C:\app\Dic\main.dic" give Substring(11) =
        ' "main.dic".
        If ToolMetaD.Checked Then comboDic.Text = dicEdB(rIndex).DicFile.Substring(appPath().Length + 5)

        ' Redraws so the highlight follows the new rIndex.
        dicList.Refresh()

        If AutoSpeak.Checked Then
            Button1.Image = My.Resources.AudioMute
            Dim st As String = ""
            ' Simple patterns lose one leading and one trailing "*" before speaking, e.g. "*cat*"
            ' becomes "cat"; regex patterns are not spoken, leaving " ; " and the replacement.
            If CheckRegEx.Checked = False Then 'pattern trim
                st = tbPattern
                If st.StartsWith("*") Then st = st.Substring(1)
                If st.EndsWith("*") Then st = st.Substring(0, st.Length - 1)
            End If
            st = st & " ; " & TextBox2.Text
            kbTextToSpeech.SpeakTest.Speak(st)
        End If
endsel:
        cAutoSave.Checked = backAutoSave
    End Sub

    Private Sub CheckCaseSens_CheckedChanged(sender As Object, e As EventArgs) Handles CheckCaseSens.CheckedChanged
        ' Image 4 marks case-sensitive, 5 insensitive.
        If CheckCaseSens.Checked Then CheckCaseSens.ImageIndex = 4 Else CheckCaseSens.ImageIndex = 5

        ' Simple rules store the flag directly, so they save here when autosave is on.
        If Not CheckRegEx.Checked And cAutoSave.Checked Then SaveRule()
        'trim regex case sense 
        If CheckRegEx.Checked Then
            ' Regex rules keep case sensitivity in the pattern itself: checking strips a leading
            ' "(?i)" and unchecking adds it, so "abc" and "(?i)abc" swap.
            If CheckCaseSens.Checked And tbPattern.StartsWith("(?i)") Then tbPattern = tbPattern.Substring(4) _
            Else If Not CheckCaseSens.Checked And Not tbPattern.StartsWith("(?i)") Then tbPattern = "(?i)" & tbPattern
        End If
    End Sub

    ''' <summary>
    ''' Inserts a finished rule after the current one. ix is clamped to 0..Count-1; with an empty
    ''' list it ends at -1 and the rule goes to position 0. AutoSpeak is suspended so nothing is
    ''' spoken while the list changes.
    ''' </summary>
    Private Sub addRule(rl As ruleElement)
        Dim ix As Integer
        Dim backAutoSpeak As Boolean = AutoSpeak.Checked
        AutoSpeak.Checked = False

        ix = rIndex
        If ix < 0 Then ix = 0
        If ix >= dicEdB.Count Then ix = dicEdB.Count - 1

        rl.DicFile = appPath() & "\Dic\" & comboDic.Text

        ' In text mode dicEdB is untouched; the rule's RuleString goes in as a new line after the
        ' end of the caret's line in DicTb.
        If DicTb.Visible Then
            DicTb.Selection.Start = New Place(DicTb.Lines(DicTb.Selection.Start.iLine).Length, DicTb.Selection.Start.iLine)
            DicTb.InsertText(vbNewLine & rl.RuleString, True)
        Else
            dicEdB.Insert(ix + 1, rl)
            ' Positions after the insert point shift, so every index is renumbered; when rIndex
            ' was in range, the increment makes the new rule current.
            For i As Integer = 0 To dicEdB.Count - 1 : dicEdB(i).index = i : Next
            rIndex += 1 'сдвинули в связи с добавлением строки
            FilterList()
            DicChanged(rl.DicFile)
        End If
        AutoSpeak.Checked = backAutoSpeak
    End Sub
    ''' <summary>
    ''' Builds a rule from parts: Rtype 1 means regex and the pattern serves as its own regex, any
    ''' other value converts the wildcard pattern with PatternToRegEx. The rule then goes through
    ''' addRule(ruleElement), landing after the current rule or in the DicTb text.
    ''' </summary>
    Public Sub addRule(Pat As String, Rep As String, CaseS As Boolean, Optional Rtype As Integer = 0)
        Dim ix As Integer
        Dim backAutoSpeak As Boolean = AutoSpeak.Checked
        Dim lnew As ruleElement
        AutoSpeak.Checked = False

        ix = rIndex
        If ix < 0 Then ix = 0
        If ix >= dicEdB.Count Then ix = dicEdB.Count - 1

        lnew = New ruleElement
        lnew.Pattern = Pat
        lnew.RuleType = Rtype
        lnew.PatternRegex = IIf(Rtype = 1, lnew.Pattern, PatternToRegEx(lnew.Pattern, -1, False))
        lnew.Replacement = Rep
        lnew.CaseSens = CaseS
        lnew.DicFile = appPath() & "\Dic\" & comboDic.Text

        addRule(lnew)

        AutoSpeak.Checked = backAutoSpeak
    End Sub

    ''' <summary>
    ''' Left click inserts the editor contents after the current rule, right click before it.
    ''' Empty-list trace: left gives -1, then 0, then -1, inserted at 0; right gives 0, then -1, and
    ''' Math.Max makes it 0.
    ''' </summary>
    Private Sub btnAddRule_MouseClick(sender As Object, e As MouseEventArgs) Handles btnAddRule.MouseClick
        Dim ix As Integer

        ix = rIndex
        If dicEdB.Count = 0 And e.Button = Windows.Forms.MouseButtons.Left Then ix = -1
        If dicEdB.Count = 0 And e.Button = Windows.Forms.MouseButtons.Right Then ix = 0
        If ix < 0 Then ix = 0
        If ix >= dicEdB.Count Then ix = dicEdB.Count - 1

        Dim lnew As New ruleElement
        lnew.Pattern = tbPattern
        lnew.RuleType = IIf(CheckRegEx.Checked, 1, 0)
        lnew.PatternRegex = IIf(CheckRegEx.Checked, lnew.Pattern, PatternToRegEx(lnew.Pattern, -1, False))
        lnew.Replacement = TextBox2.Text
        lnew.CaseSens = CheckCaseSens.Checked
        lnew.DicFile = appPath() & "\Dic\" & comboDic.Text
        lnew.IsComment = CheckComment.Checked
        ' The file is marked changed before the insert, using the name built from comboDic.
        DicChanged(lnew.DicFile)
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                dicEdB.Insert(ix + 1, lnew)
                ' Each element is copied out, renumbered and stored back, so the index update
                ' holds even for a value-type element.
                For i As Integer = 0 To dicEdB.Count - 1 : lnew = dicEdB(i) : lnew.index = i : dicEdB(i) = lnew : Next
                rIndex += 1 'сдвинули в связи с добавлением строки
                FilterList()
            Case Windows.Forms.MouseButtons.Right
                ' Inserting at ix pushes the old current rule down, so an in-range rIndex, left
                ' unchanged, now names the new rule.
                dicEdB.Insert(Math.Max(ix, 0), lnew)
                For i As Integer = 0 To dicEdB.Count - 1 : lnew = dicEdB(i) : lnew.index = i : dicEdB(i) = lnew : Next
                FilterList()
        End Select
    End Sub

    Private Sub sbtnSaveRule_Click(sender As Object, e As EventArgs) Handles sbtnSaveRule.Click
        SaveRule()
    End Sub

    ''' <summary>
    ''' Writes the editor fields into the current rule in place; nothing happens when rIndex lies
    ''' outside dicEdB, such as -1 after the last rule is deleted.
    ''' </summary>
    Private Sub SaveRule()
        If Not (rIndex < dicEdB.Count And rIndex >= 0) Then Return
        DicChanged(dicEdB(rIndex).DicFile)
        With dicEdB(rIndex)
            .Pattern = tbPattern
            .RuleType = IIf(CheckRegEx.Checked, 1, 0)
            ' As when adding, regex patterns are stored verbatim and others go through
            ' PatternToRegEx.
            .PatternRegex = IIf(CheckRegEx.Checked, .Pattern, PatternToRegEx(.Pattern, -1, False))
            .Replacement = TextBox2.Text
            .CaseSens = CheckCaseSens.Checked
            .IsComment = CheckComment.Checked
        End With
        ' Refilters because the edited rule may now match or miss the filter.
        FilterList()
        dicList.Update()
    End Sub
    ''' <summary>
    ''' Deletes the current rule and renumbers; rIndex stays on the rule that slid into its place,
    ''' moves to the new last rule when the tail was deleted, and becomes -1 once the list is empty.
    ''' </summary>
    Private Sub btnDelRule_Click(sender As Object, e As EventArgs) Handles btnDelRule.Click
        Dim i As Integer
        If Not (rIndex < dicEdB.Count And rIndex >= 0) Then Exit Sub

        DicChanged(dicEdB(rIndex).DicFile)
        dicEdB.RemoveAt(rIndex)
        For i = 0 To dicEdB.Count - 1 : dicEdB(i).index = i : Next

        If Not (rIndex < dicEdB.Count And rIndex >= 0) Then
            rIndex = dicEdB.Count - 1
        End If
        FilterList()
        ' RowOfRule returns -1 when the rule is filtered out and Items(-1) throws; the empty Catch
        ' then leaves nothing selected.
        Try
            dicList.Items(RowOfRule(rIndex)).Selected = True
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Linear search mapping a dicEdB position to its row in the filtered dicEd; -1 when the rule
    ''' is hidden.
    ''' </summary>
    Private Function RowOfRule(ByVal ix As Integer) As Integer
        For i As Integer = 0 To dicEd.Count - 1
            If dicEd(i).index = ix Then Return i
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Insert types "&lt;" and Alt+Insert types "&gt;" at the caret; Ctrl+Space plays the
    ''' replacement without inserting a space.
    ''' </summary>
    Private Sub TextBox2_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyData
            Case Keys.Insert
                TextBox2.SelectedText = "<"
            Case Keys.Insert Or Keys.Alt
                TextBox2.SelectedText = ">"
            Case Keys.Control Or Keys.Space
                e.Handled = True : e.SuppressKeyPress = True
                Button2_Click(Button2, New EventArgs)
        End Select
    End Sub

    ''' <summary>
    ''' Hover mode: Tag keeps the committed text while the pointer is over TextBox2, and mouse moves
    ''' only preview a mark position.
    ''' </summary>
    Private Sub TextResult_MouseEnter(sender As Object, e As EventArgs) Handles TextBox2.MouseEnter
        If Not CheckHover.Checked Then Exit Sub
        TextRuleHot = True
        TextBox2.Cursor = Cursors.Hand
        TextBox2.Tag = TextBox2.Text
        TextBox2.Select()
    End Sub
    ''' <summary>
    ''' Previews a mark after the Cyrillic vowel nearest the pointer: "&gt;" with Alt held, "&lt;"
    ''' otherwise, rebuilt from the Tag text with that mark removed. Ties keep the earlier vowel.
    ''' E.g. "мама" with the pointer at index 0 picks the vowel at 1 and shows "ма&lt;ма". With no
    ''' vowels mix stays 0 and then becomes 1.
    ''' </summary>
    Private Sub TextResult_MouseMove(sender As Object, e As MouseEventArgs) Handles TextBox2.MouseMove
        If Not TextRuleHot Then Exit Sub
        Dim ix As Integer = TextBox2.GetCharIndexFromPosition(e.Location)
        Dim mix, mdelta As Integer
        Dim ms As MatchCollection
        Dim s As String = TextBox2.Tag
        If My.Computer.Keyboard.AltKeyDown Then
            s = s.Replace(">", "")
        Else
            s = s.Replace("<", "")
        End If
        ms = Regex.Matches(s, "[аеёиоуыэюяАЕЁИОУЫЭЮЯ]")
        ' Starting above any possible distance lets the first vowel always win.
        mdelta = s.Length + 1
        For i As Integer = 0 To ms.Count - 1
            If Math.Abs(ix - ms(i).Index) < mdelta Then
                mdelta = Math.Abs(ix - ms(i).Index) : mix = ms(i).Index
            End If
        Next
        ' Moves the mark after the vowel rather than before it.
        If mix < s.Length Then mix += 1
        If My.Computer.Keyboard.AltKeyDown Then
            TextBox2.Text = s.Substring(0, mix) & ">" & s.Substring(mix)
        Else
            TextBox2.Text = s.Substring(0, mix) & "<" & s.Substring(mix)
        End If
        ' Setting Text raises TextChanged, so with autosave on each preview is also saved to the
        ' rule.
        TextBox2.SelectionStart = mix : TextBox2.SelectionLength = 1
    End Sub

    ''' <summary>
    ''' Leaving discards the preview by restoring Tag.
    ''' </summary>
    Private Sub TextResult_MouseLeave(sender As Object, e As EventArgs) Handles TextBox2.MouseLeave
        If Not CheckHover.Checked Then Exit Sub
        TextRuleHot = False
        TextBox2.Text = TextBox2.Tag
        TextBox2.Cursor = Cursors.IBeam
    End Sub

    ''' <summary>
    ''' A click commits the shown text to Tag; a right click first turns every "&lt;" into "&gt;".
    ''' </summary>
    Private Sub TextResult_MouseClick(sender As Object, e As MouseEventArgs) Handles TextBox2.MouseClick
        If Not CheckHover.Checked Then Exit Sub
        If e.Button = Windows.Forms.MouseButtons.Right Then TextBox2.Text = TextBox2.Text.Replace("<"c, ">"c)
        TextBox2.Tag = TextBox2.Text
    End Sub

    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged
        If Not cAutoSave.Checked Then Exit Sub
        SaveRule()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim ct As Integer
        Dim word As String = tbPattern
        Dim curdep As Integer
        ' Empty patterns are left unchanged.
        If Len(word) = 0 Then Exit Sub
        ct = WrdType(word)
        WrdTrim(word, ct)
        Select Case ct
            ' Steps the pattern's wildcard marks: the plain word (shiftUpLower), "wrd*"
            ' (shiftUpFirstWord), "*wrd" (shiftUpEachWord), "*wrd*" (shiftDownAll), and back to
            ' the plain word. Unknown types restart at the plain word.
            Case textdepth.shiftUpLower
                curdep = textdepth.shiftUpFirstWord
            Case textdepth.shiftUpFirstWord
                curdep = textdepth.shiftUpEachWord
            Case textdepth.shiftUpEachWord
                curdep = textdepth.shiftDownAll
            Case textdepth.shiftDownAll
                curdep = textdepth.shiftUpLower
            Case Else
                curdep = textdepth.shiftUpLower
        End Select
        WrdT(word, curdep)
        tbPattern = word
    End Sub

    ''' <summary>
    ''' Toggles speech of the replacement. Tag records whether Button1 or Button2 started the
    ''' current speech; a click stops it only if the same button started it, otherwise speech
    ''' restarts with this text.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If kbTextToSpeech.SpeakTest.Speaking And Button2.Tag = 1 Then
            kbTextToSpeech.SpeakTest.Shutup()
        Else
            Button2.Tag = 1
            Button1.Tag = 0
            kbTextToSpeech.SpeakTest.Speak(TextBox2.Text)
            Button2.Image = My.Resources.AudioMute
        End If
        TextBox2.Focus()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Same toggle for the pattern, spoken with its outer "*" wildcards trimmed; focus returns
        ' to the pattern editor.
        If kbTextToSpeech.SpeakTest.Speaking And Button1.Tag = 1 Then
            kbTextToSpeech.SpeakTest.Shutup()
        Else
            Button1.Tag = 1
            Button2.Tag = 0

            Dim st As String = tbPattern
            'trim
            st = tbPattern
            If st.StartsWith("*") Then st = st.Substring(1)
            If st.EndsWith("*") Then st = st.Substring(0, st.Length - 1)
            kbTextToSpeech.SpeakTest.Speak(st)
            Button1.Image = My.Resources.AudioMute
        End If
        FastColoredTextBox1.Focus()
    End Sub


    ''' <summary>
    ''' One-shot debounce: the timer disables itself so FilterList runs once per pause in typing.
    ''' </summary>
    Private Sub filterDelayTimer_Tick(sender As Object, e As EventArgs) Handles filterDelayTimer.Tick
        filterDelayTimer.Enabled = False
        FilterList()
    End Sub

    ''' <summary>
    ''' Each filter option flips its stored setting, mirrors it on the menu item and refilters at
    ''' once.
    ''' </summary>
    Private Sub ignorecaseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles tFilterIgnoreCase.Click
        Settings.DicEd.FilterICase = Not Settings.DicEd.FilterICase
        tFilterIgnoreCase.Checked = Settings.DicEd.FilterICase
        FilterList()
    End Sub

    Private Sub RegExToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles tFilterRegEx.Click
        Settings.DicEd.FilterRegEx = Not Settings.DicEd.FilterRegEx
        tFilterRegEx.Checked = Settings.DicEd.FilterRegEx
        FilterList()
    End Sub

    ''' <summary>
    ''' In text mode the filter box drives match navigation in DicTb: Down or Enter to the next
    ''' match, Up to the previous; the key is suppressed so the box does not process it.
    ''' </summary>
    Private Sub filterText_KeyDown(sender As Object, e As KeyEventArgs) Handles filterText.KeyDown
        If DicTb.Visible Then
            If e.KeyData = Keys.Down Or e.KeyData = Keys.Enter Then
                e.Handled = True
                e.SuppressKeyPress = True
                MoveTBMatch(1)
            ElseIf e.KeyData = Keys.Up Then
                e.Handled = True
                e.SuppressKeyPress = True
                MoveTBMatch(-1)
            End If
        End If
    End Sub

    Private Sub filterText_TextChanged(sender As Object, e As EventArgs) Handles filterText.TextChanged
        lERR.Visible = False
        ' Disabling and re-enabling restarts the interval, so filtering waits until typing stops.
        filterDelayTimer.Enabled = False
        filterDelayTimer.Enabled = True
        ' The Integer length converts to Boolean: any non-empty text enables the clear button.
        tClearFilter.Enabled = filterText.Text.Length
        ' Auto-copy fills both the pattern and the replacement from the filter text.
        If tFilterAutoCopy.Checked Then tbPattern = filterText.Text : TextBox2.Text = filterText.Text
    End Sub

    Private Sub ToolStripFilter_Resize(sender As Object, e As EventArgs)

    End Sub
    ''' <summary>
    ''' Saves only the selected dictionary and drops its ChangedFile entries, matched by file name
    ''' ignoring case; entries for other files remain.
    ''' </summary>
    Private Sub ToolSave_Click(sender As Object, e As EventArgs) Handles ToolSave.Click
        If Len(comboDic.SelectedItem) = 0 Then Exit Sub

        Dim path As String
        Dim i As Integer

        path = IO.Path.Combine(appPath, "Dic", comboDic.Text)
        saveDic(path, "")


        'удаляем все записи об измененных файлах
        path = comboDic.Text.ToLower
        ' Walks backwards so RemoveAt does not skip the following item.
        For i = ChangedFile.Count - 1 To 0 Step -1
            If IO.Path.GetFileName(ChangedFile(i)).ToLower = path Then ChangedFile.RemoveAt(i)
        Next
        ToolSave.Enabled = False
        If frmDicTest.Visible Then frmDicTest.Upd()
    End Sub


    ''' <summary>
    ''' Prompts for each changed dictionary and saves those confirmed, then forgets every change,
    ''' declined ones too. Returns True when nothing was saved. Empty entries, and those whose name
    ''' after appPath &amp; "\Dic\" is not in comboDic, are dropped first, iterating backwards.
    ''' </summary>
    Private Function UnSaved() As Boolean
        Dim i As Integer
        Dim reses As Boolean = False, d As DialogResult

        'удаляем отсутствующие записи
        For i = ChangedFile.Count - 1 To 0 Step -1
            If String.IsNullOrEmpty(ChangedFile(i)) OrElse Not comboDic.Items.Contains(ChangedFile(i).Substring(appPath().Length + 5)) _
            Then ChangedFile.RemoveAt(i)

        Next
        For i = 0 To ChangedFile.Count - 1
            d = MessageBox.Show("Сохранить изменения в словаре?" & vbNewLine & IO.Path.GetFileName(ChangedFile(i)), "Обнаружены изменения в словарях", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If d = Windows.Forms.DialogResult.Yes Then
                saveDic(ChangedFile(i), ChangedFile(i).ToLower)
                reses = True
            End If

        Next
        ChangedFile.Clear()
        ToolSave.Enabled = False
        If reses AndAlso frmDicTest.Visible Then frmDicTest.Upd()
        Return Not reses
    End Function

    ''' <summary>
    ''' Runs on form load to sync the filter buttons with saved settings.
    ''' </summary>
    Private Sub ToolStripFilter_updatebuttons(sender As Object, e As EventArgs) Handles MyBase.Load
        tFilterIgnoreCase.Checked = Settings.DicEd.FilterICase
        tFilterNegative.Checked = Settings.DicEd.FilterNegative
        tFilterRegEx.Checked = Settings.DicEd.FilterRegEx
        tFilterComments.Checked = Settings.DicEd.HideComments
        fPresetEdit.Enabled = True
        tFilterIgnoreCase.Enabled = True
        tFilterRegEx.Enabled = True
        tFilterNegative.Enabled = True
        tFilterSearchIn.Enabled = True
    End Sub

    ''' <summary>
    ''' Offers to save, shows the selection dialog, then refills the combo; a failed fillDicList
    ''' closes the form. In meta mode the merged list is rebuilt.
    ''' </summary>
    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolSelectDic.Click
        UnSaved()
        frmDicSelect.ShowDialog(Me)
        If Not fillDicList("") Then
            Close()
            Exit Sub
        End If
        If ToolMetaD.Checked Then showMeta()
    End Sub

    Private Sub comboDic_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub ToolMetaD_Click(sender As Object, e As EventArgs) Handles ToolMetaD.Click
        UnSaved()
        showMeta()
    End Sub

    ''' <summary>
    ''' Meta mode loads every dictionary in comboDic into one dicEdB, passing True to loadDic, and
    ''' disables saving, adding, switching and text mode; comboDic then shows the current rule's
    ''' file. Leaving it asks once about all changed files and reloads only the selected dictionary.
    ''' </summary>
    Private Sub showMeta()
        tFAV.Enabled = Not ToolMetaD.Checked
        If ToolMetaD.Checked Then
            ToolSave.Enabled = False
            btnAddRule.Enabled = False
            comboDic.Enabled = False
            tTextMode.Enabled = False
            ' The virtual size is zeroed before the lists are cleared, so the ListView stops
            ' requesting rows that are gone.
            dicList.VirtualListSize = 0
            dicEdB.Clear()
            dicEd.Clear()
            Dim str As String
            For Each str In comboDic.Items
                loadDic(appPath() & "\Dic\" & str, True)
            Next
            FilterList()
            comboDic.Text = IO.Path.GetFileName(dicEdB(rIndex).DicFile)
        Else
            Dim st As String
            Dim i As Integer
            st = ""
            If ChangedFile.Count > 0 Then
                For i = 0 To ChangedFile.Count - 1
                    st = st & vbNewLine & IO.Path.GetFileName(ChangedFile(i))
                Next
                If MessageBox.Show("Сохранить изменения в словарях?" & st, "Обнаружены изменения в словарях", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    For i = 0 To ChangedFile.Count - 1
                        saveDic(ChangedFile(i), ChangedFile(i).ToLower)

                    Next
                End If
            End If
            dicList.VirtualListSize = 0
            dicEdB.Clear()
            dicEd.Clear()
            loadDic(appPath() & "\Dic\" & comboDic.SelectedItem, False)
            comboDic.Enabled = True
            btnAddRule.Enabled = True
            ToolSave.Enabled = True
            tTextMode.Enabled = True
        End If
    End Sub

    Private Sub ToolStripDropDownButton1_ButtonClick(sender As Object, e As EventArgs)
        FilterList()
    End Sub

    Private Sub Af750ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Af750ToolStripMenuItem.Click

    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click

    End Sub

    ''' <summary>
    ''' Creates an empty dictionary after the save prompts: blank names cancel, ".dic" is added when
    ''' missing, and existing names are refused. Close releases the stream File.Create returns.
    ''' </summary>
    Private Sub ToolNew_Click(sender As Object, e As EventArgs) Handles ToolNew.Click
        UnSaved()
        Dim fn As String = InputBox("Введите имя нового словаря", "Новый словарь")
        If String.IsNullOrEmpty(fn) Then Exit Sub
        If Not fn.ToLower.EndsWith(".dic") Then fn = fn & ".dic"
        If IO.File.Exists(appPath() & "\Dic\" & fn) Then MessageBox.Show("Словарь с таким именем уже существует", "Новый словарь") : Exit Sub
        IO.File.Create(appPath() & "\Dic\" & fn).Close()

        ' The new file is appended to the comma-separated list of dictionaries; "*" already takes
        ' in every file of the folder.
        If Settings.Dic.dicfiles <> "*" Then Settings.Dic.dicfiles = Settings.Dic.dicfiles & "," & fn
        ' A failed fillDicList closes the form, as in the other dictionary switches.
        If Not fillDicList(fn) Then
            Close()
            Exit Sub
        End If
    End Sub

    Private Sub filterText_Click(sender As Object, e As EventArgs) Handles filterText.Click

    End Sub

    ''' <summary>
    ''' Imports a dictionary into the Dic folder through frmDicSelect and refills the combo with the
    ''' returned name.
    ''' </summary>
    Private Sub ToolOpen_Click(sender As Object, e As EventArgs) Handles ToolOpen.Click
        UnSaved()
        Dim fn As String

        fn = frmDicSelect.ImportDicShared(appPath() & "\Dic\")
        If Not fillDicList(fn) Then
            Close()
            Exit Sub
        End If
    End Sub

    Private Sub useRegEx_CheckedChanged(sender As Object, e As EventArgs)
    End Sub

    Private Sub useRegEx_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Regex mode disables wildcard cycling and pattern copying, enables regex highlighting only
    ''' for non-comment rules, and widens Panel2 to 100 pixels when smaller unless userSplit2 is
    ''' set; plain mode resets it to 64 pixels. TextBox1_TextChanged is re-run for the pattern
    ''' editor in the new mode.
    ''' </summary>
    Private Sub CheckRegEx_CheckedChanged(sender As Object, e As EventArgs) Handles CheckRegEx.CheckedChanged
        CheckRegexHL.Enabled = CheckRegEx.Checked And Not CheckComment.Checked
        If CheckRegEx.Checked Then
            CheckCaseSens.Enabled = CheckRegEx.Enabled
            Button3.Enabled = False
            If Not userSplit2 AndAlso SplitContainer2.Panel2.Height < 100 Then
                SplitContainer2.SplitterDistance = SplitContainer2.Height - 100
                userSplit2 = False
            End If
            TextBox1_TextChanged(FastColoredTextBox1, New EventArgs)
        Else
            CheckCaseSens.Enabled = CheckRegEx.Enabled
            Button3.Enabled = True

            If Not userSplit2 Then
                SplitContainer2.SplitterDistance = SplitContainer2.Height - 64
                userSplit2 = False
            End If
        End If
        btnCopyPat.Enabled = Not CheckRegEx.Checked

        If cAutoSave.Checked Then SaveRule()
    End Sub

    Private Sub SplitContainer2_Panel2_Paint(sender As Object, e As PaintEventArgs)
    End Sub

    ''' <summary>
    ''' Tab swaps focus between the pattern editor and TextBox2; returning True consumes the key so
    ''' neither control receives it. Other keys, or Tab with focus elsewhere, go to the base
    ''' handling.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message,
                                               ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Tab Then
            If FastColoredTextBox1.Focused Then
                TextBox2.Focus()
                Return True
            ElseIf TextBox2.Focused Then
                FastColoredTextBox1.Focus()
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

End Class
End Namespace
