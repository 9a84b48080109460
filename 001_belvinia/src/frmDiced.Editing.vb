' Implements the editing side of the dictionary editor form: the single-line pattern editor and
' the rule list with its clipboard, transfer and sort commands. The pattern editor gets
' regex-insertion shortcuts and is checked as it changes. When the pattern is valid and the test
' form is visible, it hands the test form a compiled regex; when it is invalid, it shows the error
' above the editor. Every command that removes or reorders entries in dicEdB then renumbers each
' rule's index to its position and calls FilterList to rebuild the view. DicChanged is called for
' every dictionary file a command touches. When the raw text view DicTb is visible, copy, cut and
' paste act on its lines instead of on the selected rules.
Imports System.Text.RegularExpressions
Imports System.Text
Imports FastColoredTextBoxNS

Namespace belvinia
Partial Friend Class frmDiced
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every key starts out handled and suppressed, so each recognised shortcut only inserts its
    ''' text at the selection. The final branch gives every other key back to the editor except
    ''' Enter, which stays swallowed so the pattern cannot gain a line break.
    ''' </summary>
    Private Sub FastColoredTextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FastColoredTextBox1.KeyDown
        e.Handled = True 'sets e.Handled to true
        e.SuppressKeyPress = True   'set suppresskeypress to true
        If e.KeyData = (Keys.Control Or Keys.OemPipe) Then
            'Control key +Key | is pressed
            FastColoredTextBox1.SelectedText = "|"
        ElseIf e.KeyData = (Keys.Control Or Keys.I) Then
            FastColoredTextBox1.SelectedText = "(?i)"
        ElseIf e.KeyData = (Keys.Control Or Keys.Shift Or Keys.I) Then
            FastColoredTextBox1.SelectedText = "(?-i)"
        ElseIf e.KeyData = (Keys.Control Or Keys.D6) Then
            FastColoredTextBox1.SelectedText = "^"
        ElseIf e.KeyData = (Keys.Control Or Keys.D4) Then
            FastColoredTextBox1.SelectedText = "$"
        ElseIf e.KeyData = (Keys.Control Or Keys.D7) Then
            FastColoredTextBox1.SelectedText = "&"
        ElseIf e.KeyData = (Keys.Control Or Keys.B) Then
            FastColoredTextBox1.SelectedText = "\b"
        ElseIf e.KeyData = (Keys.Control Or Keys.Shift Or Keys.B) Then
            FastColoredTextBox1.SelectedText = "\B"
        ElseIf e.KeyData = (Keys.Control Or Keys.OemOpenBrackets) Then
            ' Brackets are paired only when the caret is at or one before the end of the text; the
            ' caret then steps back between them. For example, text "ab" with the caret at 2 gives
            ' "ab[]" with the caret at 3. With the caret at 0 only "[" is inserted. Empty text
            ' always pairs, because Length - 1 is -1.
            If FastColoredTextBox1.SelectionStart >= FastColoredTextBox1.Text.Length - 1 Then
                FastColoredTextBox1.SelectedText = "[]"
                FastColoredTextBox1.SelectionStart -= 1
            Else : FastColoredTextBox1.SelectedText = "["
            End If
        ElseIf e.KeyData = (Keys.Control Or Keys.OemCloseBrackets) Then
            FastColoredTextBox1.SelectedText = "]"
        ElseIf e.KeyData = (Keys.Control Or Keys.Shift Or Keys.OemOpenBrackets) Then
            If FastColoredTextBox1.SelectionStart >= FastColoredTextBox1.Text.Length - 1 Then
                FastColoredTextBox1.SelectedText = "{}"
                FastColoredTextBox1.SelectionStart -= 1
            Else : FastColoredTextBox1.SelectedText = "{"
            End If
        ElseIf e.KeyData = (Keys.Control Or Keys.Shift Or Keys.OemCloseBrackets) Then
            FastColoredTextBox1.SelectedText = "}"
        ElseIf e.KeyData = (Keys.Shift Or Keys.D9) Then
            ' Shift+9 pairs parentheses under the same end-of-text test. Otherwise the key is
            ' released so the control types the character itself.
            If FastColoredTextBox1.SelectionStart >= FastColoredTextBox1.Text.Length - 1 Then
                FastColoredTextBox1.SelectedText = "()"
                FastColoredTextBox1.SelectionStart -= 1
            Else
                e.Handled = False
                e.SuppressKeyPress = False
            End If
        ElseIf e.KeyData = (Keys.Control Or Keys.Oemcomma) Then
            FastColoredTextBox1.SelectedText = "<"
        ElseIf e.KeyData = (Keys.Control Or Keys.OemPeriod) Then
            FastColoredTextBox1.SelectedText = ">"
        ElseIf e.KeyCode <> Keys.Enter Then
            e.Handled = False 'sets e.Handled to false
            e.SuppressKeyPress = False   'set suppresskeypress to false
        End If
    End Sub

    Private Sub FastColoredTextBox1_KeyPressing(sender As Object, e As KeyPressEventArgs) Handles FastColoredTextBox1.KeyPressing
    End Sub

    ''' <summary>
    ''' Any edit hides the stale error label and autosaves if enabled. In regex mode the case
    ''' checkbox is kept in step with a leading "(?i)" in tbPattern, and the view is scrolled back
    ''' to the top.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FastColoredTextBox1.TextChanged
        lERR.Visible = False
        If cAutoSave.Checked Then SaveRule()
        If CheckRegEx.Checked And CheckCaseSens.Enabled Then CheckCaseSens.Checked = Not tbPattern.StartsWith("(?i)")
        FastColoredTextBox1.VerticalScroll.Value = FastColoredTextBox1.VerticalScroll.Minimum
    End Sub

    Private Sub TextBox1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles FastColoredTextBox1.Validating
        ' Line breaks are stripped even in plain mode, so a pasted multi-line pattern collapses to
        ' one line before the regex check.
        FastColoredTextBox1.Text = Replace(FastColoredTextBox1.Text, vbCr, "")
        FastColoredTextBox1.Text = Replace(FastColoredTextBox1.Text, vbLf, "")
        If Not CheckRegEx.Checked Then Exit Sub
        Try
            ' The match result is unused; the call only forces the pattern to be parsed, so a
            ' syntax error throws here.
            Dim validated = Regex.IsMatch("validate regex", FastColoredTextBox1.Text)
        Catch ex As Exception
            MessageBox.Show("Ошибка в регулярном выражении:" & vbCrLf & ex.Message, "BelviNia", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' Cancelling Validating keeps focus in the editor until the regex parses.
            e.Cancel = True
        End Try
    End Sub

    ''' <summary>
    ''' Runs after typing pauses rather than on every keystroke.
    ''' </summary>
    Private Sub FastColoredTextBox1_TextChangedDelayed(sender As Object, e As TextChangedEventArgs) Handles FastColoredTextBox1.TextChangedDelayed
        If CheckRegEx.Checked Then
            Try
                Dim rEx = New Regex(FastColoredTextBox1.Text)
                If frmDicTest.Visible Then frmDicTest.HLregex = rEx
            Catch ex As Exception
                lERR.Text = ex.Message
                ' The label is placed just above the editor. The editor's top-left corner is
                ' mapped from screen to form client coordinates, moved one pixel left, stretched
                ' to one pixel short of the form's right edge, and lifted by its own height plus
                ' one.
                lERR.Location = Me.PointToClient(FastColoredTextBox1.PointToScreen(New Point(0, 0)))
                lERR.Left -= 1
                lERR.Width = ClientRectangle.Width - 1 - lERR.Left
                lERR.Top -= lERR.Height + 1
                lERR.Visible = True
                lERR.BringToFront()
            End Try
        Else
            ' In plain mode the test form gets the regex that DicFunctions.PatternToRegEx builds
            ' from the pattern.
            If frmDicTest.Visible Then frmDicTest.HLregex = New Regex(DicFunctions.PatternToRegEx(FastColoredTextBox1.Text, -1, False))
        End If

        ' Syntax colouring needs both regex mode and the highlight option; otherwise every style
        ' is cleared so no stale colours remain.
        If CheckRegEx.Checked And CheckRegexHL.Checked Then
            RegexHL.HighlightSyntax(FastColoredTextBox1.Range)
        Else
            FastColoredTextBox1.ClearStyle(StyleIndex.All)
        End If

        If cPatternAutoSize.Checked Then
            Try
                ' h is the editor height minus the text height minus a 6-pixel margin; for
                ' example, 100 - 40 - 6 gives 54, and the splitter moves by that amount. A
                ' distance outside the container's allowed range throws, and that exception goes
                ' to DbgBox instead of reaching the user.
                Dim h = FastColoredTextBox1.Height - FastColoredTextBox1.TextHeight - 6
                SplitContainer2.SplitterDistance += h
            Catch ex As Exception
                DbgBox(ex.ToString)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Repeats the first three steps of the editor's TextChanged handler without the scroll reset.
    ''' </summary>
    Private Sub RegexInputBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        lERR.Visible = False
        If cAutoSave.Checked Then SaveRule()
        If CheckRegEx.Checked And CheckCaseSens.Enabled Then CheckCaseSens.Checked = Not tbPattern.StartsWith("(?i)")
    End Sub

    Private Sub AutoSpeak_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AutoSpeak.CheckedChanged
        ' The setting is stored as soon as the box is toggled.
        SettingsContainer.Settings.DicEd.AutoSpeak = AutoSpeak.Checked
    End Sub

    Private Sub AutoSpeak_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ToolStripButton2_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        frmDicTest.Show()
        ' The test form is shown first so HLDicTest works on a visible form.
        HLDicTest(sender, e)
    End Sub

    Private Sub Button4_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ToolStripDropDownButton1_MouseUp(sender As Object, e As MouseEventArgs)
        ' A right-click clears the filter text.
        If e.Button = Windows.Forms.MouseButtons.Right Then filterText.Text = ""
    End Sub

    Private Sub Button4_MouseUp(sender As Object, e As MouseEventArgs) Handles Button4.MouseUp
        Dim sc As Char
        ' A right click, or Alt with any button, inserts ">"; a plain left click inserts "<";
        ' other buttons do nothing.
        If e.Button = Windows.Forms.MouseButtons.Right Or My.Computer.Keyboard.AltKeyDown Then
            sc = ">"c
        ElseIf e.Button <> Windows.Forms.MouseButtons.Left Then
            Exit Sub
        Else
            sc = "<"c
        End If
        Try

            ' The caret is saved because assigning Text resets the selection; it is then restored
            ' to just after the inserted character.
            Dim i As Integer = TextBox2.SelectionStart
            TextBox2.Text = TextBox2.Text.Insert(TextBox2.SelectionStart, sc)
            TextBox2.SelectionStart = i + 1
            TextBox2.Focus()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCopyPat.Click
        ' Removes at most one leading and one trailing "*" from the pattern. "*abc*" becomes
        ' "abc", and "*" becomes "".
        Dim s = tbPattern
        If s.StartsWith("*") Then s = s.Substring(1)
        If s.EndsWith("*") Then s = s.Substring(0, s.Length - 1)
        TextBox2.Text = s
    End Sub

    Private Sub CheckHover_CheckedChanged(sender As Object, e As EventArgs) Handles CheckHover.CheckedChanged
        If CheckHover.Checked Then
            TextBox2.Cursor = Cursors.Hand
        Else
            TextBox2.Cursor = Cursors.IBeam
        End If
    End Sub

    Private Sub tSendTo_Click(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' In one mode the selected rules are reassigned to the chosen dictionary in place. In the
    ''' other they are appended to that dictionary's file, removed from the list, and the remaining
    ''' rules are renumbered and the view refiltered.
    ''' </summary>
    Private Sub tSendTo_DropDownItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles tSendTo.DropDownItemClicked
        If dicList.SelectedIndices.Count <= 0 Then Exit Sub
        If ToolMetaD.Checked Then
            Dim I As ruleElement
            For Each R In dicList.SelectedIndices
                I = dicEd(R)
                ' DicChanged is called before and after the reassignment, so both the old and the
                ' new file are flagged.
                DicChanged(I.DicFile)
                I.DicFile = kbDataFolder.appPath("") & "\Dic\" & e.ClickedItem.Text
                DicChanged(I.DicFile)
            Next
        Else
            Dim outFilePath As String = kbDataFolder.appPath("") & "\Dic\" & e.ClickedItem.Text
            Dim appndr = New Appender(outFilePath)
            Dim I As ruleElement
            For Each R In dicList.SelectedIndices
                I = dicEd(R)
                ' Each rule is written with its own RuleString text; the appender is closed only
                ' after every selected rule has been written.
                appndr.AppendLine(I.RuleString)
                dicEdB.Remove(I)
                DicChanged(I.DicFile)
            Next
            appndr.Close()
            ' Removal leaves gaps in the index values; renumbering makes each index equal its
            ' position again before FilterList runs.
            For j = 0 To dicEdB.Count - 1
                dicEdB(j).index = j
            Next
            FilterList()
        End If
    End Sub

    Private Sub tSendTo_DropDownOpening(sender As Object, e As EventArgs) Handles tSendTo.DropDownOpening
        ' The menu is rebuilt each time it opens, listing every dictionary in comboDic except the
        ' current one.
        tSendTo.DropDownItems.Clear()
        Dim fav As String() = {}
        ' Favourites are a comma-separated setting, matched case-insensitively by lowercasing both
        ' sides; an empty setting leaves no item bold.
        If (Not String.IsNullOrEmpty(SettingsContainer.Settings.DicEd.Favorites)) Then fav = Split(SettingsContainer.Settings.DicEd.Favorites.ToLower, ",")
        For Each dict As String In comboDic.Items
            If dict <> comboDic.Text Then
                Dim titem = New ToolStripMenuItem(dict, PictureBox1.Image)
                If fav.Length > 0 AndAlso fav.Contains(dict.ToLower) Then titem.Font = New Font(titem.Font, FontStyle.Bold)
                titem.ImageScaling = ToolStripItemImageScaling.None
                tSendTo.DropDownItems.Add(titem)
            End If
        Next
    End Sub

    Private Sub tMultiSelect_CheckedChanged(sender As Object, e As EventArgs) Handles tMultiSelect.CheckedChanged
        Dim v As Boolean = tMultiSelect.Checked
        ' Multi-select mode hides the lower panel and lets the list select several rules;
        ' unchecking reverses both.
        SplitContainer2.Panel2Collapsed = v
        dicList.MultiSelect = v
    End Sub

    Private Sub tMultiSelect_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub DicTBCopy()
        If DicTb.SelectionLength <= 0 Then Exit Sub
        ' A selection inside one line copies exactly the selected characters. A multi-line
        ' selection copies whole lines, taken from the lower to the higher line number because the
        ' selection may run backwards.
        If DicTb.Selection.Start.iLine = DicTb.Selection.End.iLine Then
            Clipboard.SetText(DicTb.SelectedText)
            Exit Sub
        End If
        Dim sb As New StringBuilder()
        For i = Math.Min(DicTb.Selection.Start.iLine, DicTb.Selection.End.iLine) To Math.Max(DicTb.Selection.Start.iLine, DicTb.Selection.End.iLine)
            If DicTb.GetVisibleState(i) <> VisibleState.Visible Then Continue For
            If sb.Length > 0 Then sb.Append(vbCrLf)
            sb.Append(DicTb.Lines(i))
        Next
        Clipboard.SetText(sb.ToString())
    End Sub

    Private Sub DicTBCut()
        If DicTb.SelectionLength <= 0 Then Exit Sub
        If DicTb.Selection.Start.iLine = DicTb.Selection.End.iLine Then
            Clipboard.SetText(DicTb.SelectedText)
            DicTb.ClearSelected()
            Exit Sub
        End If
        Dim sb As New StringBuilder()
        Dim lines As New List(Of Integer)
        ' Works like DicTBCopy, but also records the visible lines so that only those are removed;
        ' hidden lines stay in the text.
        For i = Math.Min(DicTb.Selection.Start.iLine, DicTb.Selection.End.iLine) To Math.Max(DicTb.Selection.Start.iLine, DicTb.Selection.End.iLine)
            If DicTb.GetVisibleState(i) <> VisibleState.Visible Then Continue For
            If sb.Length > 0 Then sb.Append(vbCrLf)
            sb.Append(DicTb.Lines(i))
            lines.Add(i)
        Next
        If lines.Count > 0 Then
            DicTb.RemoveLines(lines)
        End If
        Clipboard.SetText(sb.ToString())
    End Sub

    Private Sub tCopy_Click(sender As Object, e As EventArgs) Handles rmCopy.Click, tCopy.Click


        If DicTb.Visible Then DicTBCopy() : Exit Sub
        Dim sb = New Text.StringBuilder
        ' Each selected rule contributes its RuleString on its own line.
        For Each R In dicList.SelectedIndices
            Dim I As ruleElement = dicEd(R)
            sb.AppendLine(I.RuleString)
        Next
        If sb.Length = 0 Then Exit Sub
        Try
            ' AppendLine ends the text with CRLF; the last two characters are dropped so the
            ' clipboard holds no trailing newline.
            Clipboard.SetText(sb.ToString(0, sb.Length - 2))
        Catch ex As Exception

        End Try
    End Sub

    Private Sub tCut_Click(sender As Object, e As EventArgs) Handles rmCut.Click, tCut.Click
        If DicTb.Visible Then DicTBCut() : Exit Sub
        Dim Rtext As String
        Dim sb = New Text.StringBuilder
        ' BeginUpdate suspends repainting while rules are removed; both exit paths below call
        ' EndUpdate.
        dicList.BeginUpdate()
        For Each R In dicList.SelectedIndices
            Dim I As ruleElement = dicEd(R)
            If I.IsComment Then
                sb.AppendLine(I.Comment)
            ElseIf (I.RuleType = ruleElement.RuleElementType.RegEx) Then
                ' The text is rebuilt from fields: comments as-is, regex rules as
                ' "#pattern=replacement", and simple rules with optional "$" and "\" prefixes.
                sb.AppendLine("#" & I.Pattern & "=" & I.Replacement)
            ElseIf (I.RuleType = ruleElement.RuleElementType.Simple) Then
                Rtext = I.Pattern
                If I.CaseSens Then Rtext = "$" & Rtext
                ' A simple pattern that still begins with "#" is escaped so it is not read back as
                ' a regex. For example, "#x" with replacement "y" becomes "\#x=y", while a
                ' case-sensitive "#x" becomes "$#x=y" without escaping.
                If Rtext.StartsWith("#") Then Rtext = "\" & Rtext
                sb.AppendLine(Rtext & "=" & I.Replacement)
            End If
            dicEdB.Remove(I)
            DicChanged(I.DicFile)
        Next
        ' If no text was built, the method ends the update and returns before renumbering.
        If sb.Length = 0 Then dicList.EndUpdate() : Exit Sub
        For j = 0 To dicEdB.Count - 1
            dicEdB(j).index = j
        Next
        FilterList()
        dicList.EndUpdate()
        Try
            Clipboard.SetText(sb.ToString(0, sb.Length - 2))
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnAddRule_Click(sender As Object, e As EventArgs)
    End Sub


    Private Sub btnAddRule_MouseWheel(sender As Object, e As MouseEventArgs)
    End Sub


    Private Sub tPaste_Click(sender As Object, e As EventArgs) Handles rmPaste.Click, tPaste.Click
        ' In text view the clipboard simply replaces the selection.
        If (DicTb.Visible) Then DicTb.SelectedText = Clipboard.GetText() : Exit Sub
        Dim rArray As String()
        Try
            rArray = Split(Clipboard.GetText(), vbCrLf)
        Catch ex As Exception
            Exit Sub
        End Try

        Dim re As ruleElement
        Dim failsafe As Boolean = False
        ' Each CRLF-separated line is parsed; lines that ruleElement.Parse returns Nothing for are
        ' skipped. Each parsed rule is assigned to the dictionary shown in comboDic.
        For Each R In rArray
            re = ruleElement.Parse(R)
            If re IsNot Nothing Then
                ' index is set to the current count, the position at the end of dicEdB.
                re.index = dicEdB.Count   'Защита от дебилов.
                re.DicFile = comboDic.Text
                addRule(re)
                DicChanged(comboDic.Text)
            End If
        Next
    End Sub


    ''' <summary>
    ''' Orders rules by sort keys built from dictionary file, a type digit (0 simple, 1 regex, 2
    ''' comment with no rule after it in the same file), the pattern length padded to six digits,
    ''' and the pattern. For example, a simple rule "ab" in file "a" gets key "a0-000002ab".
    ''' </summary>
    Private Sub tSortL_Click(sender As Object, e As EventArgs) Handles tSortL.Click
        Dim newDicEd As New SortedList(Of String, ruleElement)
        Dim PreComment As Integer
        For Each I As ruleElement In dicEdB
            Dim pstring As String = String.Empty
            ' PreComment is zeroed for each item, so every comment with no following rule in its
            ' file gets the same "2-000000" key. The duplicate loop then makes them unique as
            ' "…000000_", "…000000__", and so on.
            PreComment = 0
            If I.IsComment Then
                Dim ff = dicEdB.IndexOf(I)
                ' Scans forward past consecutive comments to the first rule after them, so a
                ' comment block is keyed from the rule that follows it.
                While ff < dicEdB.Count AndAlso dicEdB(ff).IsComment
                    ff += 1
                End While
                If ff < dicEdB.Count AndAlso dicEdB(ff).DicFile = I.DicFile Then
                    Dim rw = dicEdB(ff)
                    If rw.RuleType = ruleElement.RuleElementType.RegEx Then
                        ' A comment borrows the following rule's key with an apostrophe appended,
                        ' so it is ordered by that rule instead of by its own text.
                        pstring = rw.DicFile & "1-" & rw.Pattern.Length.ToString("000000") & rw.Pattern & "'"
                    ElseIf rw.RuleType = ruleElement.RuleElementType.Simple Then
                        pstring = rw.DicFile & "0-" & rw.Pattern.Length.ToString("000000") & rw.Pattern & "'"
                    End If
                Else
                    pstring = I.DicFile & "2-" & PreComment.ToString("000000")
                    PreComment += 1
                End If
            ElseIf I.RuleType = ruleElement.RuleElementType.RegEx Then
                pstring = I.DicFile & "1-" & I.Pattern.Length.ToString("000000") & I.Pattern
            ElseIf I.RuleType = ruleElement.RuleElementType.Simple Then
                pstring = I.DicFile & "0-" & I.Pattern.Length.ToString("000000") & I.Pattern
            End If
            ' Equal keys get underscores appended until unique, since SortedList rejects duplicate
            ' keys.
            While newDicEd.ContainsKey(pstring)
                pstring &= "_"
            End While
            newDicEd.Add(pstring, I)
            DicChanged(I.DicFile)
        Next
        dicEdB.Clear()
        ' The sorted values are copied in reverse, so the final order is descending by key: longer
        ' patterns come before shorter ones within each file and type.
        For j = newDicEd.Count - 1 To 0 Step -1
            dicEdB.Add(newDicEd.Values(j))
        Next
        For j = 0 To dicEdB.Count - 1
            dicEdB(j).index = j
        Next
        FilterList()
    End Sub
    ''' <summary>
    ''' Sorts alphabetically within each dictionary file. Regex rules are keyed by their replacement
    ''' with "&lt;" and "&gt;" removed, and simple rules by their pattern without one leading and
    ''' one trailing "*". Both types share "1-", so they interleave.
    ''' </summary>
    Private Sub tSortA_Click(sender As Object, e As EventArgs) Handles tSortA.Click
        Dim newDicEd As New SortedList(Of String, ruleElement)
        Dim PreComment As Integer
        For Each I As ruleElement In dicEdB
            Dim pstring As String = String.Empty
            If I.IsComment Then
                Dim ff = dicEdB.IndexOf(I)
                While ff < dicEdB.Count AndAlso dicEdB(ff).IsComment
                    ff += 1
                End While
                If ff < dicEdB.Count AndAlso dicEdB(ff).DicFile = I.DicFile Then
                    Dim rw = dicEdB(ff)
                    If rw.RuleType = ruleElement.RuleElementType.RegEx Then
                        pstring = rw.DicFile & "1-" & rw.Replacement.Replace("<", "").Replace(">", "") & "'"
                    ElseIf rw.RuleType = ruleElement.RuleElementType.Simple Then
                        pstring = rw.Pattern
                        If pstring.StartsWith("*") Then pstring = pstring.Substring(1)
                        ' A simple pattern "*cat*" in file "d" gives key "d1-cat". A regex rule
                        ' there with replacement "<cat>" gives the same key, and whichever comes
                        ' second becomes "d1-cat_".
                        If pstring.EndsWith("*") Then pstring = pstring.Substring(0, pstring.Length - 1)

                        pstring = I.DicFile & "1-" & pstring & "'"
                    End If
                Else
                    ' Unlike tSortL, PreComment is not reset here, so trailing comments are
                    ' numbered in list order across the whole list.
                    pstring = I.DicFile & "2-" & PreComment.ToString("000000")
                    PreComment += 1
                End If
            ElseIf I.RuleType = ruleElement.RuleElementType.RegEx Then
                pstring = I.DicFile & "1-" & I.Replacement.Replace("<", "").Replace(">", "")
            ElseIf I.RuleType = ruleElement.RuleElementType.Simple Then
                pstring = I.Pattern
                If pstring.StartsWith("*") Then pstring = pstring.Substring(1)
                If pstring.EndsWith("*") Then pstring = pstring.Substring(0, pstring.Length - 1)

                pstring = I.DicFile & "1-" & pstring
            End If
            While newDicEd.ContainsKey(pstring)
                pstring &= "_"
            End While
            newDicEd.Add(pstring, I)
            DicChanged(I.DicFile)
        Next
        dicEdB.Clear()
        ' Values are copied in ascending key order, unlike the reversed copy in tSortL.
        For j = 0 To newDicEd.Count - 1
            dicEdB.Add(newDicEd.Values(j))
        Next
        For j = 0 To dicEdB.Count - 1
            dicEdB(j).index = j
        Next
        FilterList()
    End Sub
End Class
End Namespace
