' Runs the import form's interactive side: a chapter list, FB2 import options, regex search and
' replace, cover drop and the queue of files waiting to be added. Chapter data lives in
' proJ.Blocks and is shown in one of three views chosen by TBmode: 0 is FastTB, 1 is a read-only
' bookText, and 2 is an editable bookText holding every chapter as "#{Name}" markup. Changes to
' the blocks do not redraw the view at once; they enable txtUpdTimer, whose tick pushes the text
' into the active view and starts a background Proj2Secs task. The unch flag is cleared by almost
' every edit, and btnAdd_Click closes without AddProj while unch is still True.
Imports System.Text
Imports PriraLia.BelviNia


Namespace belvinia
Partial Class frmImport
    Inherits System.Windows.Forms.Form

#Region "ChapterList"

    ''' <summary>
    ''' Works out where the selected chapter starts in the shown text by adding up the Size of every
    ''' block before it, then selects that spot in the active view.
    ''' </summary>
    Private Sub ListView1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        UpdateChapterButtons()
        If ListView1.SelectedIndices.Count <= 0 Then Exit Sub
        If ListView1.SelectedIndices(0) < 0 Then Exit Sub
        'sync sel tb
        Dim res As Integer
        Try
            Dim i As Integer
            Dim l As UInteger
            For i = 0 To ListView1.SelectedIndices(0) - 1
                l += proJ.Blocks(i).Size
                ' In edit mode each earlier block also has a header line "#{" + Name + "}" + CRLF,
                ' which is 5 characters plus the name. Example: sizes 100 and 200 with names "A"
                ' and "BB" put chapter 2 at 100+6+200+7 = 313.
                If tEdit.Checked Then l += 5 + proJ.Blocks(i).Name.Length
            Next
            If TBmode = 0 Then
                ' Selecting the end of the text first means the second call moves the view back up
                ' to the chapter.
                FastTB.SelectAbz(FastTB.Text.Length)
                FastTB.SelectAbz(l)
            Else
                ' The same move to the end and back is done here, so the final ScrollToCaret
                ' scrolls upward to the chapter.
                bookText.SelectionStart = bookText.Text.Length
                bookText.ScrollToCaret()
                Dim i2 As String = bookText.Text.Substring(l)
                ' Selects only the chapter's first line, up to the first CR or LF. If no line
                ' break follows, the length is 0 and only the caret moves.
                res = i2.IndexOfAny({Chr(13), Chr(10)})
                If res < 0 Then res = 0
                bookText.SelectionStart = l
                bookText.SelectionLength = res
                bookText.ScrollToCaret()
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Clears unch and shows frmDicSelect modally over this form.
    ''' </summary>
    Private Sub Button9_Click(sender As System.Object, e As System.EventArgs) Handles Button9.Click
        unch = False
        frmDicSelect.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Only enables the timer; the refresh itself runs later in txtUpdTimer_Tick.
    ''' </summary>
    Private Sub GetProjText()
        txtUpdTimer.Enabled = True
    End Sub

#End Region

#Region "ToolbarMenu"

    ''' <summary>
    ''' The four FB2Notes items work like a radio group. Each handler stores its value and checks
    ''' only its own item, and the parent item is checked for any value except 0.
    ''' </summary>
    Private Sub tMenuFB2Notes0_Click(sender As System.Object, e As System.EventArgs) Handles tMenuFB2Notes0.Click
        Settings.Import.FB2Notes = 0
        tMenuFB2Notes0.Checked = True
        tMenuFB2Notes1.Checked = False
        tMenuFB2Notes2.Checked = False
        tMenuFB2Notes3.Checked = False
        tMenuFB2Notes.Checked = False
    End Sub

    Private Sub tMenuFB2Notes1_Click(sender As System.Object, e As System.EventArgs) Handles tMenuFB2Notes1.Click
        Settings.Import.FB2Notes = 1
        tMenuFB2Notes1.Checked = True
        tMenuFB2Notes0.Checked = False
        tMenuFB2Notes2.Checked = False
        tMenuFB2Notes3.Checked = False
        tMenuFB2Notes.Checked = True
    End Sub

    Private Sub tMenuFB2Notes2_Click(sender As System.Object, e As System.EventArgs) Handles tMenuFB2Notes2.Click
        Settings.Import.FB2Notes = 2
        tMenuFB2Notes2.Checked = True
        tMenuFB2Notes1.Checked = False
        tMenuFB2Notes0.Checked = False
        tMenuFB2Notes3.Checked = False
        tMenuFB2Notes.Checked = True
    End Sub

    Private Sub tMenuFB2Notes3_Click(sender As System.Object, e As System.EventArgs) Handles tMenuFB2Notes3.Click
        Settings.Import.FB2Notes = 3
        tMenuFB2Notes3.Checked = True
        tMenuFB2Notes2.Checked = False
        tMenuFB2Notes1.Checked = False
        tMenuFB2Notes0.Checked = False
        tMenuFB2Notes.Checked = True
    End Sub

    ''' <summary>
    ''' Imports the file in tFileName again with edit mode off. Unchecking tEdit raises tEdit_Click,
    ''' and restoring the old state afterwards raises it again, so the markup is rebuilt from the
    ''' newly imported blocks.
    ''' </summary>
    Private Sub ToolStripButton1_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton1.Click
        bookText.Text = ""
        Dim ech As Boolean = tEdit.Checked
        tEdit.Checked = False
        Import(tFileName.Text)
        tEdit.Checked = ech
    End Sub

    Private Sub tMenuFB2Annotation_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles tMenuFB2Annotation.CheckedChanged
        Settings.Import.FB2Annotation = tMenuFB2Annotation.Checked
    End Sub

    Private Sub tOpenFile_Click(sender As System.Object, e As System.EventArgs) Handles tOpenFile.Click
        ' The filter comes from the importer's list of supported formats, and the dialog starts in
        ' the folder used last time.
        Dim s As New OpenFileDialog With {.Filter = kbImport.SupportedFormatDialogMask, .InitialDirectory = Settings.LastDir}
        If s.ShowDialog() = DialogResult.OK Then
            Settings.LastDir = System.IO.Path.GetDirectoryName(s.FileName)
            Cursor = Cursors.WaitCursor
            bookText.Clear()
            Dim ech As Boolean = tEdit.Checked
            tEdit.Checked = False
            Import(s.FileName)
            ' When a project is being edited, its file name, creation date, output folder and a
            ' clone of its status are carried over to the new import. Ready is reset so the
            ' re-imported content is not marked finished.
            If EditProj IsNot Nothing Then
                proJ.pFileName = EditProj.pFileName
                proJ.Info.Created = EditProj.Info.Created
                proJ.OutputFolder = EditProj.OutputFolder
                proJ.Stat = CType(EditProj.Stat.Clone, kbProject.kbProjectStatus)
                proJ.Stat.Ready = False
            End If
            tEdit.Checked = ech
        End If
        ' These lines run even when the dialog is cancelled, so UpdOutFolder runs and unch is
        ' cleared either way.
        Cursor = DefaultCursor
        UpdOutFolder()
        unch = False
    End Sub

    Private Sub tSaveFile_Click(sender As System.Object, e As System.EventArgs) Handles tSaveFile.Click
        Dim s As New SaveFileDialog
        s.Filter = "Текстовый файл (*.txt)|*.txt"
        s.FileName = System.IO.Path.GetFileNameWithoutExtension(tFileName.Text) & ".txt"
        If s.ShowDialog() = DialogResult.OK Then
            ' Writes whatever bookText holds in the system's default encoding, not UTF-8.
            IO.File.WriteAllText(s.FileName, bookText.Text, System.Text.Encoding.Default)
        End If
    End Sub

    Private Sub tMenuFB2Cover_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles tMenuFB2Cover.CheckedChanged
        Settings.Import.FB2Cover = tMenuFB2Cover.Checked
    End Sub

    Private Sub bookText_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles bookText.KeyUp
        CheckSel()
    End Sub

    Private Sub bookText_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles bookText.MouseUp
        CheckSel()
    End Sub

    Private Sub FastTB_SelectionChanged(sender As System.Object, e As System.EventArgs) Handles FastTB.SelectionChanged
        CheckSel()
    End Sub

    ''' <summary>
    ''' The pGet buttons appear only for a selection of 1 to 100 characters that is not all
    ''' whitespace and holds no CR or LF. A single-line title qualifies, but a selection crossing a
    ''' line break does not. Replace-selection is enabled only in mode 2.
    ''' </summary>
    Private Sub CheckSel()
        If TBmode = 0 Then
            If FastTB.SelectionLength = 0 OrElse FastTB.SelectionLength > 100 OrElse String.IsNullOrWhiteSpace(FastTB.SelectedText) OrElse FastTB.SelectedText.Contains(vbCr) OrElse FastTB.SelectedText.Contains(vbLf) Then
                btnGetHide()
            Else
                btnGetShow()
            End If
            btnReplaceSel.Enabled = False
        Else
            If bookText.SelectionLength = 0 OrElse bookText.SelectionLength > 100 OrElse String.IsNullOrWhiteSpace(bookText.SelectedText) OrElse bookText.SelectedText.Contains(vbCr) OrElse bookText.SelectedText.Contains(vbLf) Then
                btnGetHide()
            Else
                btnGetShow()
            End If
            btnReplaceSel.Enabled = (TBmode = 2)
        End If
    End Sub

    Private Sub tMenuFB2SplitSub_Click(sender As System.Object, e As System.EventArgs) Handles tMenuFB2SplitSub.Click
        Settings.Import.FB2SubSection = tMenuFB2SplitSub.Checked
    End Sub

#End Region

#Region "Search"

    ''' <summary>
    ''' Dropping the cached matches makes the next txtSearch run the regex again on the current
    ''' text.
    ''' </summary>
    Private Sub ResetSearch()
        SearchResults = Nothing
        CurrentMatch = Nothing
    End Sub

    ''' <summary>
    ''' Runs the regex over the whole text once and caches the matches in SearchResults; each later
    ''' call only walks that list relative to the caret. Multiline lets ^ and $ match at every line.
    ''' </summary>
    Friend Sub txtSearch(searchstring As String, Backwards As Boolean)
        Try
            If String.IsNullOrEmpty(searchstring) Then
                Beep()
                Exit Sub
            End If
            Dim options As System.Text.RegularExpressions.RegexOptions
            If chkSearchICase.Checked Then
                options = System.Text.RegularExpressions.RegexOptions.IgnoreCase Or System.Text.RegularExpressions.RegexOptions.Multiline
            Else
                options = System.Text.RegularExpressions.RegexOptions.Multiline
            End If
            If SearchResults Is Nothing Then
                Dim patt = searchstring
                ' Without the RegEx box the input is escaped, so characters such as "." or "("
                ' match literally.
                If Not chkSearchRegEx.Checked Then patt = RegularExpressions.Regex.Escape(patt)
                SearchResults = System.Text.RegularExpressions.Regex.Matches(bookText.Text, patt, options)
            End If
            Dim st As Integer
            st = bookText.SelectionStart
            ' A caret at or past the end wraps to 0, so a forward search starts again from the
            ' top.
            If st >= bookText.Text.Length Then st = 0
            If SearchResults.Count = 0 Then
                Beep()
                Exit Sub
            End If
            CurrentMatch = Nothing
            ' Example: with matches at 10, 50 and 90 and the match at 50 selected, Backwards picks
            ' 10 (the last start before 50), and forwards picks 90.
            If Backwards Then
                'ищем назад
                For i = SearchResults.Count - 1 To 0 Step -1
                    If SearchResults(i).Index < st Then
                        'если нашли, отмечаем его
                        CurrentMatch = SearchResults(i)
                        Exit For
                    End If
                Next
            Else
                For i = 0 To SearchResults.Count - 1
                    ' Forwards takes the first match that starts after the caret, or at it when
                    ' nothing is selected. The match selected now starts at the caret, so it is skipped.
                    If SearchResults(i).Index > st OrElse (SearchResults(i).Index = st AndAlso bookText.SelectionLength = 0) Then
                        'если нашли, отмечаем его
                        CurrentMatch = SearchResults(i)
                        Exit For
                    End If
                Next
            End If
            ' No match in the chosen direction only beeps and leaves the selection as it was; a
            ' backward search does not wrap.
            If CurrentMatch Is Nothing Then
                Beep()
                Exit Sub
            End If
            bookText.SelectionStart = CurrentMatch.Index
            bookText.SelectionLength = CurrentMatch.Length
            bookText.ScrollToCaret()
            ' Refreshes the pGet and replace buttons for the new selection.
            CheckSel()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Bound to CheckedChanged, so it runs on every change of tEdit, including changes made in
    ''' code. Turning edit on writes the blocks out as text, and turning it off parses the text back
    ''' into blocks.
    ''' </summary>
    Private Sub tEdit_Click(sender As System.Object, e As System.EventArgs) Handles tEdit.CheckedChanged
        Cursor = Cursors.WaitCursor
        unch = False
        If tEdit.Checked Then
            'On proj Turn edit ON
            tEdit.Image = ImageList1.Images(6)
            pnlChapters.Visible = True
            ListView1.Visible = True
            UpdateChapterButtons()
            Dim sb As New Text.StringBuilder
            'превращение списка глав в текст

            Dim i As Integer
            For i = 0 To proJ.Blocks.Count - 1
                sb.Append("#{")
                sb.Append(proJ.Blocks(i).Name)
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append(proJ.Blocks(i).Text)
                ' Each block must end with CRLF so the next "#{" header starts on its own line. A
                ' block named "Ch1" with text "abc" becomes "#{Ch1}" CRLF "abc" CRLF.
                If Not proJ.Blocks(i).Text.EndsWith(vbCrLf) Then sb.Append(vbCrLf)
            Next

            bookText.SuspendLayout()
            bookText.Clear()
            bookText.ReadOnly = False
            ' MaxLength is raised to the text length plus 4096 so the whole text fits and there is
            ' still room to type.
            If sb.Length + 4096 > bookText.MaxLength Then bookText.MaxLength = sb.Length + 4096
            bookText.Text = sb.ToString
            bookText.ResumeLayout()

        Else
            tEdit.Image = ImageList1.Images(7)
            pnlChapters.Visible = True
            UpdateChapterButtons()
            bookText.ReadOnly = True
            Dim txt As String = bookText.Text
            ' Rebuilds proJ.Blocks from the edited markup, refills the list, and starts the timer
            ' to redraw the read-only view.
            kbProject.SplitStringToBlocks(txt, proJ.Blocks, proJ.Info.Name)
            fillList()
            txtUpdTimer.Start()
        End If
        Cursor = DefaultCursor
        ' List labels can be renamed only outside edit mode, because in edit mode chapter names
        ' are part of the text.
        ListView1.LabelEdit = Not tEdit.Checked
        tchpClear.Enabled = Not tEdit.Checked
    End Sub

#End Region

#Region "Tooltips"

    Private Sub tEdit_Click_1(sender As System.Object, e As System.EventArgs) Handles tEdit.Click

    End Sub

    ''' <summary>
    ''' Second half of the help mode: the left click that follows shows the popup at the click
    ''' point, and any button restores the normal cursor.
    ''' </summary>
    Private Sub frmImport_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        If Not Cursor Is Cursors.Help Then Exit Sub
        If e.Button = MouseButtons.Left Then hlp.ShowHelpPopup(e.Location)
        Cursor = DefaultCursor
    End Sub

    Private Sub frmImport_HelpButtonClicked(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        ' Cancelling the default help and capturing the mouse sends the next click to
        ' frmImport_MouseDown wherever it lands.
        e.Cancel = True
        Cursor = Cursors.Help
        Capture = True
    End Sub

#End Region

#Region "Resizing Fix"

    Private Sub frmImport_ResizeBegin(sender As Object, e As System.EventArgs) Handles Me.ResizeBegin
        ' During a resize, a bookText longer than 32768 characters is taken out of the layout and
        ' loadingPic is shown in its place. This applies only in the bookText modes.
        If TBmode > 0 AndAlso bookText.TextLength > 32768 Then StartResize()
    End Sub

    Private Sub frmImport_ResizeEnd(sender As Object, e As System.EventArgs) Handles Me.ResizeEnd
        If bookText.TextLength > 32768 Then EndResize()
    End Sub

    Private Sub StartResize()
        loadingPic.Visible = True
        SplitContainer2.Panel2.Controls.Remove(bookText)
    End Sub


    ''' <summary>
    ''' Puts bookText back into its panel and hides the placeholder.
    ''' </summary>
    Private Sub EndResize()
        Cursor = Cursors.WaitCursor
        SplitContainer2.Panel2.Controls.Add(bookText)
        Cursor = DefaultCursor
        loadingPic.Visible = False
    End Sub

    ''' <summary>
    ''' Copies the screen pixels under the control, so anything covering it on screen ends up in the
    ''' bitmap too.
    ''' </summary>
    Private Function RT2Image(box As Control) As Bitmap
        Dim mrec As Rectangle = box.ClientRectangle
        Dim screenshot As New Bitmap(box.Width, box.Height, Imaging.PixelFormat.Format32bppArgb)
        Dim cpyscreen As Graphics = Graphics.FromImage(screenshot)
        Dim startp As New Point(0, 0)
        cpyscreen.CopyFromScreen(box.PointToScreen(startp), startp, New Size(box.Width, box.Height))
        cpyscreen.Dispose()
        Return screenshot
    End Function

    ''' <summary>
    ''' Asks the control to draw itself, so other windows covering it are not captured.
    ''' </summary>
    Public Function ToBitmap(ByRef c As Control) As System.Drawing.Bitmap
        Dim bmp As New System.Drawing.Bitmap(c.Width, c.Height)
        c.DrawToBitmap(bmp, New System.Drawing.Rectangle(0, 0, c.Width, c.Height))
        Return bmp
    End Function

#End Region

#Region "Conj"

    Private Sub chpRename_Click(sender As System.Object, e As System.EventArgs) Handles chpRename.Click, tchpRename.Click
        ' Works on the first selected item. chpMenu_Opening keeps the context menu from opening
        ' when nothing is selected.
        ListView1.SelectedItems(0).BeginEdit()
    End Sub

    ''' <summary>
    ''' After deleting, the list is rebuilt, the scroll position is restored, and the item now at
    ''' the same index (the next chapter) is selected. Deleting the last chapter makes Items(id)
    ''' throw, which is caught, and nothing is selected.
    ''' </summary>
    Private Sub chpDelete_Click(sender As System.Object, e As System.EventArgs) Handles chpDelete.Click, tchpDel.Click
        unch = False
        Dim id As Integer = ListView1.SelectedIndices(0)
        proJ.Blocks.RemoveAt(id)
        Dim topIdx As Integer = ListView1.TopItem.Index
        fillList()
        txtUpdTimer.Enabled = True
        Try
            ListView1.TopItem = ListView1.Items(topIdx)
            ListView1.Items(id).Selected = True
        Catch ex As Exception

        End Try
    End Sub

    Private Sub chpMenu_Opening(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles chpMenu.Opening
        If ListView1.SelectedIndices.Count <= 0 Then e.Cancel = True
    End Sub

    Private Sub btnAdd_Click(sender As System.Object, e As System.EventArgs) Handles btnAdd.Click
        ' A project name is required unless the form is running Silent.
        If Not Silent And String.IsNullOrWhiteSpace(TextName.Text) Then
            MessageBox.Show("Необходимо указать название проекта", "BelviNia", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            TabControl1.SelectedIndex = 0
            TextName.Focus()
            Exit Sub
        End If
        ' While unch is still True nothing has changed, so the form closes without adding.
        If unch Then Me.Close() : Exit Sub
        Cursor = Cursors.WaitCursor

        AddProj()
        Cursor = DefaultCursor
        ' Takes files from the main form's queue in turn. The first one that imports successfully
        ' keeps the form open for review; if none does, the form closes.
        While frmWrite.OpenQ.Count > 0
            Dim fn As String = frmWrite.OpenQ.Dequeue
            Import(fn)
            If ImportSuccess Then Exit Sub
        End While
        Me.Close()
    End Sub


    ''' <summary>
    ''' Adds the current project and then every queued file without showing the form. DoEvents and
    ''' Refresh repaint the main window before the long work starts.
    ''' </summary>
    Private Sub addAuto_Click(sender As System.Object, e As System.EventArgs) Handles addAuto.Click
        Me.Visible = False
        Silent = True
        frmWrite.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        frmWrite.Refresh()
        Silent = True
        AddProj()
        While frmWrite.OpenQ.Count > 0
            Dim fn As String = frmWrite.OpenQ.Dequeue
            Import(fn)
            If ImportSuccess Then AddProj()
        End While
        frmWrite.Cursor = Cursors.Default
        Silent = False
        Me.Close()
    End Sub


    Private Sub tMenuFB2SplitSections_Click(sender As System.Object, e As System.EventArgs) Handles tMenuFB2SplitSections.Click
        Settings.Import.FB2Section = tMenuFB2SplitSections.Checked
    End Sub

    Private Sub TextSeq_Validated(sender As System.Object, e As System.EventArgs) Handles TextSeq.Validated
        proJ.Info.Sequence = TextSeq.Text
    End Sub


    ''' <summary>
    ''' Val reads a leading number, so "12abc" gives 12 and text with no number gives 0. An overflow
    ''' in CInt is caught and the old index is kept.
    ''' </summary>
    Private Sub TextSeqN_Validated(sender As System.Object, e As System.EventArgs) Handles TextSeqN.Validated
        Try
            proJ.Info.SequenceIndex = CInt(Val(TextSeqN.Text))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TextName_Validated(sender As System.Object, e As System.EventArgs) Handles TextName.Validated
        proJ.Info.Name = TextName.Text
    End Sub

    Private Sub TextAuthor_Validated(sender As System.Object, e As System.EventArgs) Handles TextAuthor.Validated
        proJ.Info.Author = TextAuthor.Text
    End Sub


    ''' <summary>
    ''' Runs once per enable because it turns itself off first, so several changes in a row cause a
    ''' single refresh. A length task that is still running is waited for before the next one starts
    ''' on the snapshot t.
    ''' </summary>
    Private Sub txtUpdTimer_Tick(sender As System.Object, e As System.EventArgs) Handles txtUpdTimer.Tick
        txtUpdTimer.Enabled = False
        Dim t as String = proJ.Blocks.Text
        If CalculateLengthTask IsNot Nothing AndAlso CalculateLengthTask.Status = TaskStatus.Running Then CalculateLengthTask.Wait()
        CalculateLengthTask = New Task(Sub() Proj2Secs(t))
        CalculateLengthTask.Start()

        If TBmode = 0 Then
            FastTB.Text = t
        ElseIf TBmode = 2 AndAlso tEdit.Checked Then
            tEdit_Click(tEdit, New EventArgs())
        Else
            loadingPic.Visible = True
            loadingPic.BringToFront()
            Application.DoEvents()

            bookText.Cursor = Cursors.WaitCursor
            ' The same message is sent with 0 before and 1 after the clear and append, so the
            ' reload is bracketed by the loading picture and the wait cursor.
            WndProc(Message.Create(bookText.Handle, &HB, New IntPtr(0), IntPtr.Zero))
            bookText.Clear()
            bookText.AppendText(t)
            bookText.Select(0, 0)
            bookText.ScrollToCaret()
            bookText.Cursor = Cursors.IBeam
            WndProc(Message.Create(bookText.Handle, &HB, New IntPtr(1), IntPtr.Zero))
            bookText.Invalidate()
            loadingPic.Visible = False
        End If
    End Sub

    Private Sub tMenuFB2Notes_Click(sender As System.Object, e As System.EventArgs) Handles tMenuFB2Notes.Click

    End Sub

    Private Sub tMenuFB2Pattern_Click(sender As System.Object, e As System.EventArgs) Handles tMenuFB2Pattern.Click
        Dim p As String
        ' The user types one pattern in which % marks where the note text goes. Everything before
        ' the first % becomes the prefix and everything after it the suffix; "Примечание: % ."
        ' gives "Примечание: " and " .".
        p = InputBox("Используйте символ % для текста сноски." & vbCrLf & "Например: ""Примечание: % .""", "Шаблон вставки примечаний FB2", Settings.Import.fb2notepre & "%" & Settings.Import.fb2notepost)
        Dim arr As String() = Split(p, "%", 2)
        ' Input without a %, or a cancelled box, leaves the settings unchanged.
        If arr.Length < 2 Then Exit Sub
        Settings.Import.fb2notepre = arr(0)
        Settings.Import.fb2notepost = arr(1)

    End Sub

#End Region

#Region "After Load"

    Private Sub frmImport_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
    End Sub

#End Region

#Region "options"

    Private Sub CheckBox3_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox3.CheckedChanged
        unch = False
        ' CheckBox4 can be used only while CheckBox3 is checked.
        CheckBox4.Enabled = CheckBox3.Checked
    End Sub

#End Region

#Region "tchp"

    Private Sub btnSearchChapt_Click(sender As System.Object, e As System.EventArgs) Handles tchpSearch.Click
        frmImportChapters.Show(Me)
    End Sub

#End Region

#Region "TextSearch"

    Private Sub btnSearchtxt_Click(sender As System.Object, e As System.EventArgs) Handles btnSearchtxt.Click, btnSearchtxtBack.Click

        ' Search needs bookText, so in mode 0 the user is offered a switch to mode 1; the TBmode
        ' setter then shows bookText and reloads it.
        If TBmode = 0 Then
            If MessageBox.Show("Функция поиска не поддерживается в текстовом режиме ""Быстрый просмотр""" & vbCrLf & "Продолжить в режиме ""Только чтение""?", "BelviNia", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) <> Windows.Forms.DialogResult.OK Then Exit Sub
            TBmode = 1

        End If
        Dim b As Boolean = sender Is btnSearchtxtBack
        txtSearch(txtSearchString.Text, b)
    End Sub

    ''' <summary>
    ''' Replaces every match at once. In edit mode the replacement is done in the markup; otherwise
    ''' it is done in each block's text and the view is refreshed by the timer. txtReplaceString is
    ''' a .NET replacement pattern in both cases, so $1 or $$ are substituted.
    ''' </summary>
    Private Sub btnReplacetxt_Click(sender As System.Object, e As System.EventArgs) Handles btnReplacetxt.Click
        Dim skip = 0
        If chkSearchICase.Checked Then skip = 1

        Dim options As System.Text.RegularExpressions.RegexOptions
        If chkSearchICase.Checked Then
            options = System.Text.RegularExpressions.RegexOptions.IgnoreCase Or System.Text.RegularExpressions.RegexOptions.Multiline
        Else
            options = System.Text.RegularExpressions.RegexOptions.Multiline
        End If

        Dim patt = txtSearchString.Text
        If Not chkSearchRegEx.Checked Then patt = System.Text.RegularExpressions.Regex.Escape(patt)
        ' Takes an undo snapshot before the text changes.
        SnapUndo()
        If tEdit.Checked Then
            bookText.Text = System.Text.RegularExpressions.Regex.Replace(bookText.Text, patt, txtReplaceString.Text, options)
        Else
            For i As Integer = 0 To proJ.Blocks.Count - 1
                proJ.Blocks(i).Text = System.Text.RegularExpressions.Regex.Replace(proJ.Blocks(i).Text, patt, txtReplaceString.Text, options)
            Next
            txtUpdTimer.Enabled = True
        End If
        CheckUndoAvailable()
        unch = False
    End Sub

    Private Sub chkSearchICase_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkSearchICase.CheckedChanged
        If chkSearchICase.Checked Then
            ' The caption shows whether case is ignored.
            chkSearchICase.Text = "А=а"
        Else
            chkSearchICase.Text = "А≠а"
        End If
    End Sub

    Private Sub TabPage1_Click(sender As System.Object, e As System.EventArgs) Handles TabPage1.Click

    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox1.CheckedChanged
        unch = False
    End Sub

    Private Sub CheckBox2_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox2.CheckedChanged
        unch = False
    End Sub

    Private Sub CheckBox4_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox4.CheckedChanged
        unch = False
    End Sub

    Private Sub TextAuthor_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextAuthor.TextChanged
        unch = False
    End Sub

    Private Sub TextSeq_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextSeq.TextChanged
        unch = False
    End Sub

    Private Sub TextSeqN_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextSeqN.TextChanged
        unch = False
    End Sub

    Private Sub pgettitle_Click(sender As System.Object, e As System.EventArgs) Handles pGetTitle.Click
        ' Copies the trimmed selection from whichever view is active.
        TextName.Text = IIf(TBmode = 0, Trim(FastTB.SelectedText), Trim(bookText.SelectedText))
    End Sub

    Private Sub pgetauthor_Click(sender As System.Object, e As System.EventArgs) Handles pGetAuthor.Click
        TextAuthor.Text = IIf(TBmode = 0, Trim(FastTB.SelectedText), Trim(bookText.SelectedText))
    End Sub

    Private Sub pgetseq_Click(sender As System.Object, e As System.EventArgs) Handles pGetSeq.Click
        TextSeq.Text = IIf(TBmode = 0, Trim(FastTB.SelectedText), Trim(bookText.SelectedText))
    End Sub

    Private Sub btnGetShow()
        pGetSeq.Visible = True
        pGetAuthor.Visible = True
        pGetTitle.Visible = True
    End Sub


    Private Sub btnGetHide()
        pGetSeq.Visible = False
        pGetAuthor.Visible = False
        pGetTitle.Visible = False
    End Sub

#End Region


    Private Sub tFB2_DropDownOpening(sender As System.Object, e As System.EventArgs) Handles tFB2.DropDownOpening
        ' Sub-section splitting can be chosen only while section splitting is on, and it is
        ' unchecked when section splitting is off.
        tMenuFB2SplitSub.Enabled = tMenuFB2SplitSections.Checked
        If Not tMenuFB2SplitSections.Checked Then tMenuFB2SplitSub.Checked = False

        ' The image and formatting items are refreshed from Settings each time the menu opens.
        tMenuFB2Images.Checked = Settings.Import.FB2Pictures
        tMenuFB2Format.Checked = Settings.Import.FB2Fromatting
    End Sub

    Private Sub ListView1_SizeChanged(sender As System.Object, e As System.EventArgs) Handles ListView1.SizeChanged

        Try
            ' Column 1 is sized to its content and column 0 takes the remaining width, less the
            ' scrollbar and a 6-pixel margin. Any error while sizing is ignored.
            ListView1.AutoResizeColumn(1, ColumnHeaderAutoResizeStyle.ColumnContent)
            ListView1.Columns(0).Width = ListView1.Width - ListView1.Columns(1).Width - SystemInformation.VerticalScrollBarWidth - 6
        Catch ex As Exception
        End Try

    End Sub

    Private Sub tchpConj_Click(sender As System.Object, e As System.EventArgs) Handles tchpConj.Click
        unch = False
        ' Appends the selected chapter's text to the chapter before it and removes the selected
        ' one, so chapter 0 cannot be merged. Afterwards the item at the old index, the chapter
        ' that followed, is selected.
        Dim id As Integer = ListView1.SelectedIndices(0)
        If id <= 0 Then Exit Sub
        Dim b As kbProject.kbProjectBlock = proJ.Blocks(id - 1)
        b.Text += proJ.Blocks(id).Text
        proJ.Blocks.RemoveAt(id)
        Dim topIdx As Integer = ListView1.TopItem.Index
        fillList()
        txtUpdTimer.Enabled = True
        Try
            ListView1.TopItem = ListView1.Items(topIdx)
            ListView1.Items(id).Selected = True
        Catch ex As Exception

        End Try
    End Sub

    Private Sub chpFindManual_Click(sender As System.Object, e As System.EventArgs)

    End Sub

#Region "Focus fix"

    Private Sub ToolStrip3_GotFocus(sender As Object, e As System.EventArgs) Handles ToolStrip3.GotFocus
        ' When the toolstrip gets focus, its first item is selected so keyboard focus lands on a
        ' button.
        ToolStrip3.Items(0).Select()
    End Sub


    Private Sub ToolStrip1_GotFocus(sender As Object, e As System.EventArgs) Handles ToolStrip1.GotFocus
        ToolStrip1.Items(0).Select()
    End Sub

#End Region

    Private Sub ToolStrip1_ItemClicked(sender As System.Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked

    End Sub

    Private Sub tbMenu_ButtonClick(sender As System.Object, e As System.EventArgs)

    End Sub


    Private Sub tbMenu_DropDownItemClicked(sender As System.Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tbMenu.DropDownItemClicked
        ' The position of the clicked item sets the mode, so the item order must stay 0 fast view,
        ' 1 read-only, 2 edit.
        TBmode = tbMenu.DropDownItems.IndexOf(e.ClickedItem)
    End Sub
    Private Sub tbMenu_DropDownOpening(sender As System.Object, e As System.EventArgs) Handles tbMenu.DropDownOpening
        ' Checks the item for the current mode and makes it bold and underlined. Every drop-down
        ' item must be a ToolStripMenuItem, or the loop's cast fails.
        For Each menuItem As System.Windows.Forms.ToolStripMenuItem In tbMenu.DropDownItems
            menuItem.Checked = (TBmode = tbMenu.DropDownItems.IndexOf(menuItem))
            If menuItem.Checked Then
                menuItem.Font = New Drawing.Font(menuItem.Font, FontStyle.Underline Or FontStyle.Bold)
            Else
                menuItem.Font = New Drawing.Font(menuItem.Font, FontStyle.Regular)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Setting the mode always copies the text and image of the item at that index to the button
    ''' (an out-of-range index is ignored). The views change only when the value differs from the
    ''' current one. Modes 0 and 1 uncheck tEdit first, so text being edited is split back into
    ''' blocks while bookText still holds it. Mode 2 checks tEdit, which builds the markup.
    ''' </summary>
    Private Property TBmode() As Integer
        Get
            Return _TBmode
        End Get
        Set(ByVal value As Integer)
            Try
                Dim ti As ToolStripMenuItem = CType(Me.tbMenu.DropDownItems(value), ToolStripMenuItem)
                tbMenu.Text = ti.Text
                tbMenu.Image = ti.Image
            Catch
            End Try
            If Not (value = _TBmode) Then


                _TBmode = value
                If value = 0 Then ' the fastest
                    tEdit.Checked = False
                    FastTB.Visible = True
                    bookText.Visible = False
                    bookText.Clear()
                    txtUpdTimer.Start()
                ElseIf value = 1 Then 'only read
                    tEdit.Checked = False
                    FastTB.Visible = False
                    FastTB.Text = ""
                    bookText.Visible = True
                    txtUpdTimer.Start()
                ElseIf value = 2 Then 'Edit
                    FastTB.Visible = False
                    bookText.Visible = True
                    tEdit.Checked = True
                End If
                ' Every change of mode refreshes the selection buttons, drops cached search
                ' matches, and updates undo availability.
                Me.CheckSel()
                ResetSearch()
                Me.CheckUndoAvailable()
            End If
        End Set
    End Property


#Region "CombineFiles"


    Private Sub tbMenu_Click(sender As System.Object, e As System.EventArgs) Handles tbMenu.Click

    End Sub

    ''' <summary>
    ''' Imports all queued files together through ImportM, then empties the queue and hides the
    ''' split part of btnAdd.
    ''' </summary>
    Private Sub addCombine_Click(sender As System.Object, e As System.EventArgs) Handles addCombine.Click
        btnAdd.ShowSplit = False
        ImportM(frmWrite.OpenQ.ToArray, False)
        frmWrite.OpenQ.Clear()
    End Sub


    Private Sub CheckBox5_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox5.CheckedChanged
        unch = False
    End Sub

#End Region

    Private Sub tPic_ItemClicked(sender As System.Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tPic.ItemClicked

    End Sub

#Region "CoverDrop"
    Private WithEvents CoverDrop As FileDropHandler
    ''' <summary>
    ''' Only the first dropped file is loaded as the cover; any others are ignored.
    ''' </summary>
    Private Sub CoverDropped(sender As Object, e As FileDropHandler.FilesDroppedEventArgs) Handles CoverDrop.FilesDropped
        If e.Filenames.Count > 0 Then
            Cover.LoadFile(e.Filenames(0), True)
            unch = False
        End If
    End Sub

#End Region

End Class
End Namespace
