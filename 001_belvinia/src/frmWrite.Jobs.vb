Imports System.IO

Namespace belvinia
Partial Friend Class frmWrite
    Inherits System.Windows.Forms.Form

#Region "Библиотека"

    ''' <summary>
    ''' Builds the row for a project in virtual mode. The cells follow the columns updCol put in
    ''' the list. The row number is kept in lIndex, so LibRedraw repaints the right row.
    ''' </summary>
    Private Sub ListView1_RetrieveVirtualItem(ByVal sender As Object, ByVal e As System.Windows.Forms.RetrieveVirtualItemEventArgs) Handles ListView1.RetrieveVirtualItem
        Dim lvi As New ListViewItem
        If e.ItemIndex < 0 OrElse e.ItemIndex >= LibF.Count Then
            For i As Integer = 1 To ListView1.Columns.Count - 1 : lvi.SubItems.Add("") : Next
            e.Item = lvi
            Exit Sub
        End If
        Dim p As kbProject = LibF(e.ItemIndex)
        p.lIndex = e.ItemIndex
        For i As Integer = 0 To ListView1.Columns.Count - 1
            Dim ch As ColumnHeader = ListView1.Columns(i)
            Dim t As String
            If ch Is lTitle Then
                t = p.Info.Name
            ElseIf ch Is lAuthor Then
                t = p.Info.Author
            ElseIf ch Is lSeq Then
                t = p.Info.Sequence
                If Not String.IsNullOrWhiteSpace(t) AndAlso p.Info.SequenceIndex > 0 Then t &= " №" & p.Info.SequenceIndex
            ElseIf ch Is lCreated Then
                t = p.Info.Created.ToString(LibDateFmt)
            ElseIf ch Is lModified Then
                t = p.Info.Modified.ToString(LibDateFmt)
            Else
                t = ProjStateText(p)
            End If
            If i = 0 Then lvi.Text = t Else lvi.SubItems.Add(t)
        Next
        If p.IsInvalid Then lvi.ForeColor = Color.Gray
        e.Item = lvi
    End Sub

    Private Function ProjStateText(ByVal p As kbProject) As String
        If p.IsInvalid Then Return "Ошибка"
        Select Case p.status
            Case kbProject.ProjectStatus.Init
                Return If(p.Stat.Ready, "Готов", "Ожидает обработки")
            Case kbProject.ProjectStatus.ToPrepare
                Return "В очереди"
            Case kbProject.ProjectStatus.Preparing
                Return "Обработка текста " & Int(p.Progress) & "%"
            Case kbProject.ProjectStatus.ToWrite
                Return "Обработка текста " & Int(p.Progress) & "%, затем запись"
            Case kbProject.ProjectStatus.Writing
                Return "Запись " & Int(p.Progress) & "%"
            Case Else
                Return If(p.Progress >= 100, "Записан", "Готов")
        End Select
    End Function

    ''' <summary>
    ''' Owner-drawn rows (Settings.Library.AdvDraw): the state of a project being prepared or
    ''' written is drawn over a progress bar; every other cell is drawn as usual.
    ''' </summary>
    Private Sub ListView1_DrawSubItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewSubItemEventArgs) Handles ListView1.DrawSubItem
        Dim p As kbProject = Nothing
        If e.ItemIndex >= 0 AndAlso e.ItemIndex < LibF.Count Then p = LibF(e.ItemIndex)
        If p Is Nothing OrElse ListView1.Columns(e.ColumnIndex) IsNot lState OrElse
            Not (p.status = kbProject.ProjectStatus.Writing OrElse p.status = kbProject.ProjectStatus.Preparing OrElse p.status = kbProject.ProjectStatus.ToWrite) Then
            e.DrawDefault = True
            Exit Sub
        End If
        Dim sel As Boolean = e.Item.Selected
        Using bg As New SolidBrush(If(sel, hcol, ListView1.BackColor))
            e.Graphics.FillRectangle(bg, e.Bounds)
        End Using
        Dim r As Rectangle = e.Bounds
        r.Inflate(-2, -2)
        ' Progress can be NaN (0 of 0 characters, or read while it is recounted): an empty bar.
        Dim w As Integer = If(p.Progress > 0, CInt(r.Width * Math.Min(100, p.Progress) / 100), 0)
        e.Graphics.FillRectangle(Brushes.LightGreen, r.X, r.Y, w, r.Height)
        e.Graphics.DrawRectangle(Pens.Gray, r)
        TextRenderer.DrawText(e.Graphics, e.SubItem.Text, ListView1.Font, e.Bounds, If(sel AndAlso w = 0, htcol, ListView1.ForeColor), TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
    End Sub

    ''' <summary>
    ''' Keeps LibSel (the selection SortLib restores) in step with the list and enables what needs
    ''' a selected project.
    ''' </summary>
    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged, ListView1.VirtualItemsSelectionRangeChanged
        Dim n As Integer = ListView1.SelectedIndices.Count
        LibSel.Clear()
        For Each i As Integer In ListView1.SelectedIndices
            If i < LibF.Count Then LibSel.Add(LibF(i).FullFileName)
        Next
        tDelete.Enabled = n > 0
        btnWriteProj.Enabled = n > 0
        lmWrite.Enabled = n > 0
        lmStartEnd.Enabled = n = 1
        lmEdit.Enabled = n = 1
        lmOpenFolder.Enabled = n > 0
        lmDebug.Enabled = n > 0
        lmCombineProj.Enabled = n > 1
        mmProj.Enabled = n > 0
    End Sub

    ''' <summary>
    ''' Opens the import dialog on the selected project, to edit its properties or its text
    ''' (J9). Saving there updates the project (frmImport.btnAdd).
    ''' </summary>
    Friend Sub ShowProjProp()
        If ListView1.SelectedIndices.Count <> 1 Then Exit Sub
        Dim p As kbProject = LibF(ListView1.SelectedIndices(0))
        If p.IsInvalid Then Exit Sub
        ' An import dialog already open keeps its project.
        If frmImport.Visible Then frmImport.Activate() : Exit Sub
        frmImport.ImportProj(p.FullFileName)
        If frmImport.ImportSuccess Then frmImport.Show(Me)
    End Sub

    ''' <summary>
    ''' Deletes every project of the library after asking. Text preparation still running is
    ''' cancelled first.
    ''' </summary>
    Friend Sub tClearLib_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tClearLib.Click, mmClearLib.Click
        If kbLibrary.Libb.Count = 0 Then Exit Sub
        If MsgBox("Удалить все проекты из библиотеки?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "BelviNia") <> MsgBoxResult.Yes Then Exit Sub
        If TextProcessor.IsBusy Then TextProcessor.Cancel()
        For Each pName As String In kbLibrary.Libb.Keys.ToArray
            If File.Exists(pName) Then Kill(pName)
        Next
        LibSel.Clear()
        FillLib()
    End Sub

#End Region

#Region "Импорт"

    ''' <summary>
    ''' Asks for book files and imports them one after another (OpenQueued).
    ''' </summary>
    Friend Sub tOpenFile_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tOpenFile.ButtonClick, mmOpen.Click, OpenfileToolStripMenuItem.Click
        Using dlg As New OpenFileDialog
            dlg.Title = "Открыть книгу"
            dlg.Filter = kbImport.SupportedFormatDialogMask
            dlg.Multiselect = True
            If Not String.IsNullOrEmpty(Settings.LastDir) AndAlso Directory.Exists(Settings.LastDir) Then dlg.InitialDirectory = Settings.LastDir
            If dlg.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub
            Settings.LastDir = Path.GetDirectoryName(dlg.FileName)
            For Each f As String In dlg.FileNames
                If Not OpenQ.Contains(f) Then OpenQ.Enqueue(f)
            Next
        End Using
        OpenQueued()
    End Sub

    ''' <summary>Imports the text on the clipboard as a new project.</summary>
    Friend Sub tClipBoardPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tClipBoardPaste.Click, mmPaste.Click
        If Not Clipboard.ContainsText Then Exit Sub
        ' An import dialog already open keeps its project.
        If frmImport.Visible Then frmImport.Activate() : Exit Sub
        frmImport.ImportText(Clipboard.GetText)
        frmImport.Show(Me)
    End Sub

    ''' <summary>
    ''' Imports the next queued file into the import dialog. While that dialog is open it takes
    ''' the following files itself (frmImport.btnAdd); closing it calls this again. It runs after
    ''' the current message, so a dialog closing now is gone first.
    ''' </summary>
    Friend Sub OpenQueued()
        If OpenQ.Count = 0 Then Exit Sub
        If IsHandleCreated Then
            BeginInvoke(New MethodInvoker(AddressOf OpenNextQueued))
        Else
            OpenNextQueued()
        End If
    End Sub

    Private Sub OpenNextQueued()
        If frmImport.Visible Then Exit Sub
        While OpenQ.Count > 0
            Dim fn As String = OpenQ.Dequeue
            frmImport.Import(fn)
            If frmImport.ImportSuccess Then
                frmImport.Show(Me)
                Exit Sub
            End If
        End While
        ' The queue is empty: text preparation held back by it may start.
        DiQ()
    End Sub

#End Region

#Region "Запись"

    ''' <summary>
    ''' Writes the selected projects. A project whose text is prepared starts at once; the others
    ''' wait in pQueue until their preparation ends. The block-selection entry (lmStartEnd,
    ''' Ctrl+Shift+W) and Settings.Write.WriteDialog first ask which blocks to write.
    ''' </summary>
    Friend Sub btnWriteProj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnWriteProj.Click, lmWrite.Click, mmStartWrite.Click
        If ListView1.SelectedIndices.Count = 0 Then Exit Sub
        Dim choose As Boolean = sender Is lmStartEnd OrElse Settings.Write.WriteDialog
        Dim sel As New List(Of kbProject)
        For Each i As Integer In ListView1.SelectedIndices
            sel.Add(LibF(i))
        Next
        For Each p As kbProject In sel
            If p.IsInvalid Then Continue For
            If p.status = kbProject.ProjectStatus.Writing OrElse pQueue.ContainsKey(p.FullFileName) Then Continue For
            Dim blocks As BitArray = Nothing
            If choose Then
                blocks = ChooseBlocks(p)
                If blocks Is Nothing Then Continue For
            End If
            If p.Stat.Ready Then
                p.status = kbProject.ProjectStatus.Writing
                writeProj(p.FullFileName, blocks)
            Else
                Dim pr As kbProject = kbProject.LoadProj(p.FullFileName, False)
                ' The queued copy carries the blocks to write in their Checked flags
                ' (GetSelectedBlocks in FillLib); by default the project's own range.
                For b As Integer = 0 To pr.Blocks.Count - 1
                    If blocks IsNot Nothing Then
                        pr.Blocks(b).Checked = blocks(b)
                    Else
                        pr.Blocks(b).Checked = b >= pr.pStartBlock AndAlso b <= pr.pEndBlock
                    End If
                Next
                SyncLock pQueue
                    pQueue.Add(p.FullFileName, New WriteTask(pr, Settings.Write))
                End SyncLock
                DiQ()
            End If
            LibRedraw(p.lIndex)
        Next
    End Sub

    ''' <summary>
    ''' Asks which blocks of the project to write, starting from the project's own range. Returns
    ''' Nothing when cancelled or nothing is checked.
    ''' </summary>
    Private Function ChooseBlocks(ByVal p As kbProject) As BitArray
        Dim pr As kbProject = p
        If pr.Blocks.Count = 0 Then pr = kbProject.LoadProj(p.FullFileName, False)
        If pr.Blocks.Count = 0 Then Return Nothing
        Using f As New Form, clb As New CheckedListBox, ok As New Button, cancel As New Button, pnl As New FlowLayoutPanel
            f.Text = "Выбрать блоки для записи - " & pr.Info.Name
            f.StartPosition = FormStartPosition.CenterParent
            f.ShowInTaskbar = False
            f.MinimizeBox = False
            f.Size = New Size(420, 420)
            clb.Dock = DockStyle.Fill
            clb.CheckOnClick = True
            clb.IntegralHeight = False
            For b As Integer = 0 To pr.Blocks.Count - 1
                clb.Items.Add((b + 1) & ". " & pr.Blocks(b).Name, b >= pr.pStartBlock AndAlso b <= pr.pEndBlock)
            Next
            ok.Text = "Записать"
            ok.DialogResult = Windows.Forms.DialogResult.OK
            cancel.Text = "Отмена"
            cancel.DialogResult = Windows.Forms.DialogResult.Cancel
            pnl.Dock = DockStyle.Bottom
            pnl.FlowDirection = FlowDirection.RightToLeft
            pnl.Height = 34
            pnl.Controls.Add(cancel)
            pnl.Controls.Add(ok)
            f.Controls.Add(clb)
            f.Controls.Add(pnl)
            f.AcceptButton = ok
            f.CancelButton = cancel
            If f.ShowDialog(Me) <> Windows.Forms.DialogResult.OK OrElse clb.CheckedIndices.Count = 0 Then Return Nothing
            Dim res As New BitArray(pr.Blocks.Count, False)
            For Each i As Integer In clb.CheckedIndices
                res(i) = True
            Next
            Return res
        End Using
    End Function

    ''' <summary>
    ''' Stops writing. Forced stops the running files at once and deletes them; otherwise the
    ''' running files are finished and the rest of the queue is dropped. Writes waiting for text
    ''' preparation are dropped in both cases.
    ''' </summary>
    Friend Sub StopWrite(ByVal Forced As Boolean)
        SyncLock pQueue
            For Each key As String In pQueue.Keys
                Dim p As kbProject = Nothing
                If kbLibrary.Libb.TryGetValue(key, p) Then
                    If p.status = kbProject.ProjectStatus.ToWrite Then p.status = kbProject.ProjectStatus.Preparing
                    If p.status = kbProject.ProjectStatus.ToPrepare Then p.status = kbProject.ProjectStatus.Ready
                    LibRedraw(p.lIndex)
                End If
            Next
            pQueue.Clear()
        End SyncLock
        If KBW Is Nothing Then Exit Sub
        If Forced Then
            KBW.Cancel()
        Else
            KBW.Job.Clear()
        End If
    End Sub

#End Region

#Region "Подготовка текста"

    Private Sub TextProcessor_ProgressUpdate(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextProcessor.ProgressUpdate
        Dim p As kbProject = Nothing
        If kbLibrary.Libb.TryGetValue(TextProcessor.Key, p) Then
            p.Progress = TextProcessor.Progress.Progress * 100
            LibRedraw(p.lIndex)
        End If
    End Sub

    ''' <summary>
    ''' A project's text is prepared: it is saved with its prompts, marked ready in the library,
    ''' the writes waiting for it start (FillLib) and the next project is prepared (DiQ).
    ''' </summary>
    Private Sub TextProcessor_ProcessComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextProcessor.ProcessComplete
        Dim key As String = TextProcessor.Key
        Dim pr As kbProject = TextProcessor.Task.Proj
        Try
            pr.Save()
        Catch ex As Exception
        End Try
        Dim p As kbProject = Nothing
        If kbLibrary.Libb.TryGetValue(key, p) Then
            p.Stat.Ready = pr.Stat.Ready
            p.Stat.DictHash = pr.Stat.DictHash
            p.Progress = 0
            p.status = kbProject.ProjectStatus.Ready
            LibRedraw(p.lIndex)
        End If
        FillLib()
        DiQ()
    End Sub

#End Region

    ''' <summary>
    ''' "Обработать текст": the selected projects are prepared again (DiQ), their prompts rebuilt
    ''' from the current dictionaries; the library shows the progress and then Ready.
    ''' </summary>
    Private Sub lmCleradDicCache_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lmCleradDicCache.Click
        For Each i As Integer In ListView1.SelectedIndices
            Dim p As kbProject = LibF(i)
            If TextProcessor.IsBusy AndAlso p.FullFileName.ToLower = TextProcessor.Key.ToLower Then TextProcessor.Cancel()
            p.Stat.Ready = False
            p.status = kbProject.ProjectStatus.Init
        Next
        DiQ()
    End Sub

    ''' <summary>
    ''' The window hidden in the tray (frmWrite_SizeChanged) comes back: a double click on the
    ''' tray icon or its menu item "Развернуть".
    ''' </summary>
    Private Sub TrayIcon_MouseDoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrayIcon.MouseDoubleClick, trayMainForm.Click
        If WindowState = FormWindowState.Minimized Then WindowState = FormWindowState.Normal
        Activate()
    End Sub

    ''' <summary>
    ''' Dictionary analysis of the selected projects' text, as frmImport's Button6 does for the
    ''' book being imported: frmDicAn opens over the dictionary editor.
    ''' </summary>
    Private Sub lmDicAn_Click(sender As Object, e As EventArgs) Handles tmDicAn.Click, lmDicAn.Click
        Dim sb As New System.Text.StringBuilder
        For Each i As Integer In ListView1.SelectedIndices
            sb.Append(kbProject.LoadProj(LibF(i).FullFileName, True).Blocks.Text)
        Next
        If sb.Length = 0 Then Exit Sub
        If Not frmDicAn.Visible Then
            frmDiced.Show()
            frmDicAn.Show(frmDiced)
        End If
        frmDicAn.DictAnalyze(sb.ToString)
    End Sub

    ''' <summary>
    ''' Asks for book files and adds their text to the selected project, as the right-button
    ''' drop's "append" does (rdAppend_Click).
    ''' </summary>
    Private Sub tOpenFileCombine_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tOpenFileCombine.Click, mmOpenCombine.Click
        If ListView1.SelectedIndices.Count <> 1 Then Exit Sub
        Using dlg As New OpenFileDialog
            dlg.Title = tOpenFileCombine.Text
            dlg.Filter = kbImport.SupportedFormatDialogMask
            dlg.Multiselect = True
            If Not String.IsNullOrEmpty(Settings.LastDir) AndAlso Directory.Exists(Settings.LastDir) Then dlg.InitialDirectory = Settings.LastDir
            If dlg.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub
            Settings.LastDir = Path.GetDirectoryName(dlg.FileName)
            dropbunch = dlg.FileNames.ToList
        End Using
        rdAppend_Click(sender, e)
    End Sub

    ''' <summary>
    ''' A right click on a project row opens the project menu, elsewhere in the list the column
    ''' menu the designer gives it; the project menu puts the column menu back when it closes.
    ''' </summary>
    Private Sub ListView1_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles ListView1.MouseDown
        If e.Button = MouseButtons.Right AndAlso ListView1.GetItemAt(e.X, e.Y) IsNot Nothing Then ListView1.ContextMenuStrip = cmenuLib
    End Sub

    ''' <summary>
    ''' The project menu, on a row or as the Проект drop-down, offers what the selection allows;
    ''' with nothing selected it stays closed.
    ''' </summary>
    Private Sub cmenuLib_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmenuLib.Opening
        ListView1_SelectedIndexChanged(ListView1, EventArgs.Empty)
        lmDelete.Enabled = tDelete.Enabled
        e.Cancel = ListView1.SelectedIndices.Count = 0
    End Sub

    Private Sub cmenuLib_Closed(ByVal sender As Object, ByVal e As ToolStripDropDownClosedEventArgs) Handles cmenuLib.Closed
        ListView1.ContextMenuStrip = cmenuHeader
        ' The menu is Проект's drop-down too: as frmWrite_Load does, it is left with no owner item,
        ' so on a row it opens as a menu of its own.
        cmenuLib.OwnerItem = Nothing
    End Sub

    Private Sub cmenuLib_Opened(ByVal sender As Object, ByVal e As EventArgs) Handles cmenuLib.Opened
        FixMenu()
    End Sub

    ''' <summary>О программе: the program's name and version.</summary>
    Private Sub mmAbout_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mmAbout.Click, btnHelp.ButtonClick
        MessageBox.Show(Me, My.Application.Info.ProductName & " " & My.Application.Info.Version.ToString, mmAbout.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>The update check the user asks for: it also says when there is nothing new.</summary>
    Private Sub tAutoUpdate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tAutoUpdate.Click, mmUpdate.Click
        frmUpdate.CheckUpdate(Me, False)
    End Sub

End Class
End Namespace
