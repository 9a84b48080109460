' Runs the library window of an audiobook writer. At load it restores sort, column, menu and panel
' settings, and at close it saves them back. It shows projects in a virtual ListView that SortLib
' fills from kbLibrary. FillLib, LibUpdated and the DiQ timer chain reload the library, start
' pending writes and step projects through preparation states. Files reach the app through the
' command line, drag and drop, and the right-drop menu. They are either queued in OpenQ for
' OpenQueued or handed to frmImport. Deleting removes project files from disk and then rebuilds
' the list with a nearby item selected.
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Namespace belvinia
Partial Friend Class frmWrite
    Inherits Form

    Friend Sub frmWrite_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' While an audiobook is being written the user must confirm. Answering No cancels the
        ' close before any setting is saved or any worker is stopped.
        If KBWActive Then
            If MessageBox.Show("Запись аудиокниги будет прервана, действительно хотите выйти?", "BelviNia", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                e.Cancel = True
                Exit Sub
            End If
        End If
        Dim sortCode As Integer = Me.SortC
        ' A reversed sort is stored as a negative number, and frmWrite_Load decodes it. Column 2
        ' reversed is stored as -3, and Abs(-3)-1 gives 2 back. Column 0 reversed becomes -1, so
        ' it never collides with an ascending 0.
        If Me.SortRev Then sortCode = -sortCode - 1
        SettingsContainer.Settings.Library.Sort = sortCode
        SettingsContainer.Settings.Library.ShowFilter = Me.SearchTextBoxHost.Visible
        ' Menu layout is stored as 2 for menu and toolbar, 1 for menu only and 0 otherwise.
        ' frmWrite_Load maps 0 back to toolbar only.
        If Me.ToolStrip1.Visible And Me.MenuStrip1.Visible Then
            SettingsContainer.Settings.Library.MenuDisplay = 2
        ElseIf Me.MenuStrip1.Visible Then
            SettingsContainer.Settings.Library.MenuDisplay = 1
        Else
            SettingsContainer.Settings.Library.MenuDisplay = 0
        End If
        ' The first four columns are saved as fractions of the usable width, which excludes the
        ' scrollbar and a 6-pixel margin, so they scale with the window. For a 623-pixel list and
        ' a 17-pixel scrollbar, iWidth is 600, and a 300-pixel title column is stored as 0.5. The
        ' created and modified columns are saved in raw pixels.
        Dim iWidth As Integer = Me.ListView1.Width - SystemInformation.VerticalScrollBarWidth - 6
        SettingsContainer.Settings.Library.ColumnWidth = New Single() {Me.lTitle.Width / iWidth, Me.lAuthor.Width / iWidth, Me.lSeq.Width / iWidth, Me.lState.Width / iWidth, Me.lCreated.Width, Me.lModified.Width}

        ' Restores a minimized window first, so the state handed to Save is never Minimized.
        If Me.WindowState = FormWindowState.Minimized Then Me.WindowState = FormWindowState.Normal
        SettingsContainer.Settings.Forms.frmWrite.Save(Me)

        aaSave()
        ' Disposing the tray icon takes it out of the notification area as the app exits.
        If Not IsNothing(TrayIcon) Then TrayIcon.Dispose()

        ' Background work is stopped only after every setting has been saved: text preparation,
        ' project loaders and registered pool threads.
        If TextProcessor.IsBusy Then
            TextProcessor.Cancel()
        End If
        kbStats.Save(True)
        frmProjLoader.AbortAll()
        ThreadPool.ShutDownAllregistred()
    End Sub
    Friend Sub ShowTrayNotify(text As String, Optional ticon As ToolTipIcon = ToolTipIcon.None)
        ' Balloons are shown only while the tray icon is visible, for 1000 ms. Any exception from
        ' the shell is ignored, so a failed notification never interrupts the caller.
        If TrayIcon.Visible Then
            Try
                TrayIcon.ShowBalloonTip(1000, "BelviNia", text, ticon)
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub frmWrite_Invalidated(sender As Object, e As System.Windows.Forms.InvalidateEventArgs) Handles Me.Invalidated
    End Sub

    Private Sub frmWrite_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
    End Sub

    Private Sub frmWrite_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyData
            ' Shortcuts call the click handlers directly and honour each button's Enabled state,
            ' so a key cannot run an action the toolbar currently forbids.
            Case Keys.Control Or Keys.I
                tOpenFile_ButtonClick(tOpenFile, New System.EventArgs)
            Case Keys.Control Or Keys.V
                tClipBoardPaste_Click(tClipBoardPaste, New System.EventArgs)
            Case Keys.Control Or Keys.X
                If tDelete.Enabled Then tDelete_Click(tDelete, New System.EventArgs)
            Case Keys.Control Or Keys.R
                If btnRead.Enabled Then btnRead_Click(btnRead, New System.EventArgs)
            Case Keys.Control Or Keys.W
                If btnWriteProj.Enabled Then btnWriteProj_Click(btnWriteProj, New System.EventArgs)
            Case Keys.Control Or Keys.Shift Or Keys.W
                ' Passes lmStartEnd as the sender, the same sender its menu item supplies through
                ' the handler added in frmWrite_Load. This way the shortcut and the menu item
                ' reach btnWriteProj_Click identically.
                If btnWriteProj.Enabled Then btnWriteProj_Click(lmStartEnd, New System.EventArgs)
            Case Keys.Control Or Keys.S
                If btnStop.Enabled Then btnStop_ButtonClick(btnStop, New System.EventArgs)
            Case Keys.Control Or Keys.O, Keys.Control Or Keys.Y
                tOptions_Click(tOptions, New System.EventArgs)
            Case Keys.Control Or Keys.F
                ShowHideFilterPanel(mmShowFilter, New System.EventArgs)
            Case Keys.Control Or Keys.Alt Or Keys.X
                If tClearLib.Enabled Then tClearLib_Click(tClearLib, New System.EventArgs)
            Case Keys.Delete, Keys.Control Or Keys.X
                If tDelete.Enabled Then tDelete_Click(tDelete, New System.EventArgs)
        End Select
    End Sub

    Friend Sub frmWrite_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Publishes this form in MainWindowSync before anything else in Load runs.
        MainWindowSync = Me
        ' The search box is hosted inside the toolbar and right-aligned. Its visibility also
        ' decides whether SortLib applies its text as a filter.
        SearchTextBoxHost = New ToolStripControlHost(SearchTextBox21)
        SearchTextBoxHost.AutoSize = False
        SearchTextBoxHost.Width = 200
        SearchTextBoxHost.Alignment = ToolStripItemAlignment.Right
        SearchTextBoxHost.ToolTipText = "Поиск проектов в библиотеке"
        ToolStrip1.Items.Add(SearchTextBoxHost)
        ToolTip1.SetToolTip(SearchTextBox21.TextBox1, "Поиск проектов в библиотеке")
        ToolTip1.SetToolTip(SearchTextBox21.PictureBox1, "Поиск проектов в библиотеке")
        ToolTip1.SetToolTip(SearchTextBox21.ClearButton, "Очистить строку поиска")
        SearchTextBoxHost.Visible = SettingsContainer.Settings.Library.ShowFilter

        w7tb = New Win7TaskBar(Me)
        SplitContainer1.Panel2Collapsed = True
        ' Decodes the sort code written in frmWrite_FormClosing. Non-negative values are ascending
        ' column codes, and -n means code n-1 reversed.
        If SettingsContainer.Settings.Library.Sort >= 0 Then
            SortC = SettingsContainer.Settings.Library.Sort
            SortRev = False
        Else
            SortC = Math.Abs(SettingsContainer.Settings.Library.Sort) - 1
            SortRev = True
        End If
        TrayIcon.Text = "BelviNia"
        TrayIcon.Icon = My.Resources._idle
        Dim TimeOut As TimeSpan
        ' Startup mode checks for updates when at least 3 hours have passed since the last check,
        ' and Weekly mode when at least 7 days have passed.
        If SettingsContainer.Settings.AutoUpdate <> UpdMode.Disabled Then
            If SettingsContainer.Settings.AutoUpdate = UpdMode.Startup Then
                SplashScreen1.StatusText = "Проверка обновлений..."
                TimeOut = Now - SettingsContainer.Settings.LastUpdateCheck
                If TimeOut.TotalHours >= 3 Then frmUpdate.CheckUpdate(Me, True)
            ElseIf SettingsContainer.Settings.AutoUpdate = UpdMode.Weekly Then
                SplashScreen1.StatusText = "Проверка обновлений..."
                TimeOut = Now - SettingsContainer.Settings.LastUpdateCheck
                If TimeOut.TotalDays >= 7 Then frmUpdate.CheckUpdate(Me, True)
            End If
        End If

        If SettingsContainer.Settings.Library.ShowStatPanel Then btnShowStat_Click(Me, New EventArgs)
        SettingsContainer.Settings.Forms.frmWrite.Apply(Me)
        SplashScreen1.StatusText = "Загрузка библиотеки..."
        ' updCol runs before LibColumnResizer is created, which is why updCol tests the resizer
        ' for Nothing.
        updCol()
        LibColumnResizer = New userinterface.ListviewColumnResizer(ListView1)
        LibColumnResizer.Resize(True)
        StatColumnResizer = New userinterface.ListviewColumnResizer(ListStat)
        StatColumnResizer.Resize(True)
        TrayIcon.Visible = SettingsContainer.Settings.ShowInTray
        ' The LibUpdated handler is attached before the first FillLib, so the first library load
        ' already sorts the list and schedules DiQ.
        AddHandler kbLibrary.LibUpdated, AddressOf LibUpdated
        FillLib()
        setStatPnlMinH()
        aaLoad()
        tOptions.DropDown = mmOptions.DropDown
        MenuStrip1.Visible = SettingsContainer.Settings.Library.MenuDisplay > 0
        ToolStrip1.Visible = SettingsContainer.Settings.Library.MenuDisplay <> 1
        ' Command-line files are queued only after the library has been filled.
        If My.Application.CommandLineArgs.Count > 0 Then OpenCmd(My.Application.CommandLineArgs.ToArray)
        btnProj.Visible = SettingsContainer.Settings.Library.ToolBarProjBtn
        ListView1.OwnerDraw = SettingsContainer.Settings.Library.AdvDraw
        cmenuLib.OwnerItem = Nothing
        cmenuHeader.OwnerItem = Nothing
        kbStats.Load()
        ' Reuses lmStartEnd as a plain menu command: its sub-items are removed and its click is
        ' routed to btnWriteProj_Click.
        lmStartEnd.DropDownItems.Clear()
        lmStartEnd.Text = "Выбрать блоки для записи"
        lmStartEnd.ShortcutKeyDisplayString = "Ctrl+Shift+W"
        AddHandler lmStartEnd.Click, AddressOf btnWriteProj_Click
    End Sub

    Private Sub FixMenu()
        If menuFixed Then Exit Sub
        menuFixed = True
    End Sub
    Public Sub OpenCmd(cmdL As String())
        ' A "/d" switch also consumes the next argument. Any other argument containing a slash
        ' followed by a word character is treated as a switch and skipped.
        For i = 0 To cmdL.Length - 1
            If cmdL(i) = "/d" Then
                i += 1
            Else
                If Not Regex.IsMatch(cmdL(i), "/\w") Then
                    Try
                        Dim fInfo As New FileInfo(cmdL(i))
                        ' A file is queued only if it exists, has a supported extension (compared
                        ' in lower case, dot included) and is not already in OpenQ. Paths that
                        ' FileInfo rejects are silently ignored.
                        If fInfo.Exists AndAlso kbImport.SupportedFormatExtensions.Contains(fInfo.Extension.ToLower) AndAlso Not OpenQ.Contains(fInfo.FullName) Then
                            OpenQ.Enqueue(fInfo.FullName)
                        End If
                    Catch ex As Exception

                    End Try
                End If
            End If
        Next
        ' OpenQueued is called even when nothing new was queued.
        OpenQueued()
    End Sub
    Public Sub UpdProj(pName As String)
        ' Drops the cached entry and cancels text preparation if it is running on this project
        ' (names compared case-insensitively). It then refills the list with the project selected.
        If kbLibrary.Libb.ContainsKey(pName) Then kbLibrary.Libb.Remove(pName)
        If TextProcessor.IsBusy Then
            If pName.ToLower = TextProcessor.Key.ToLower Then TextProcessor.Cancel()
        End If
        FillLib(pName)
    End Sub

    ''' <summary>
    ''' A non-empty sel replaces the current selection. The new selection is applied later by
    ''' SortLib, which LibUpdated calls.
    ''' </summary>
    Friend Sub FillLib(Optional sel As String = Nothing)
        If Not String.IsNullOrEmpty(sel) Then
            LibSel.Clear()
            LibSel.Add(sel)
        End If
        kbLibrary.UpdateLib()
        ' pQueue is locked because other code can touch it too. Keys to drop are collected in derp
        ' and removed after the loop, since a dictionary cannot change while it is being
        ' enumerated.
        SyncLock pQueue
            Dim derp As New List(Of String)
            For Each kvp In pQueue
                ' Each queued write ends one of three ways. Entries without a project are
                ' discarded. Projects that are in the library and Ready are marked Writing,
                ' started and released. Projects no longer in the library are discarded. Projects
                ' still being prepared stay queued for a later FillLib.
                If kvp.Value.Project Is Nothing Then
                    derp.Add(kvp.Key)
                Else
                    If kbLibrary.Libb.ContainsKey(kvp.Key) Then
                        If kbLibrary.Libb(kvp.Key).status = kbProject.ProjectStatus.Ready Then
                            kbLibrary.Libb(kvp.Key).status = kbProject.ProjectStatus.Writing
                            writeProj(kvp.Key, kvp.Value.Project.GetSelectedBlocks, kvp.Value.Project(Nothing), kvp.Value.WriteSettings, True)
                            kvp.Value.Project = Nothing
                            derp.Add(kvp.Key)
                        End If
                    Else
                        kvp.Value.Project = Nothing
                        derp.Add(kvp.Key)
                    End If
                End If
            Next
            For Each item In derp
                pQueue.Remove(item)
            Next
        End SyncLock
    End Sub

    Private Sub LibUpdated(newprojects As IList(Of kbProject))
        ' When new projects arrive and something was already selected, the selection switches to
        ' the new projects so they are highlighted after sorting.
        If newprojects.Count > 0 And LibSel.Count > 0 Then
            LibSel.Clear()
            For Each item In newprojects
                LibSel.Add(item.FullFileName)
            Next
        End If
        SortLib()
        DiQ()
    End Sub

    Friend Sub SortLib()
        Dim selProj As String() = LibSel.ToArray
        LibColumnResizer.Auto = False
        For Each it As ColumnHeader In ListView1.Columns
            ' The sorted column shows arrow image 1 when reversed and 0 when ascending. Every
            ' other column shows no image (-1).
            it.ImageIndex = IIf(it.Tag = SortC, IIf(SortRev, 1, 0), -1)
            it.TextAlign = it.TextAlign
        Next

        ListView1.BeginUpdate()
        ' The search text filters only while the search box is visible. A hidden box means an
        ' empty filter, so the list shows everything.
        LibF = kbLibrary.GetProjects(Me.SortC, Me.SortRev, IIf(SearchTextBoxHost.Visible, SearchTextBox21.TextBox1.Text, ""))
        ListView1.VirtualListSize = LibF.Count
        ListView1.EndUpdate()
        ' With nothing selected, the first row is chosen, so a non-empty list always ends up with
        ' a selection.
        If selProj.Length = 0 And LibF.Count > 0 Then selProj = New String() {LibF(0).FullFileName}

        ' Walks from the bottom up so that the last EnsureVisible call is made for the topmost
        ' selected row, which keeps that row in view. Rows outside the selection are deselected.
        For i As Integer = LibF.Count - 1 To 0 Step -1
            If selProj.Contains(LibF(i).FullFileName) Then
                ListView1.Items(i).Selected = True
                ListView1.Items(i).EnsureVisible()
            Else
                If ListView1.SelectedIndices.Contains(i) Then ListView1.Items(i).Selected = False
            End If
        Next
        ' The column resizer is paused while the list is rebuilt and turned back on at the end.
        LibColumnResizer.Auto = True
    End Sub
    Private Sub LibRedraw(ind As Integer)
        If Not ListView1.Visible Then Exit Sub
        ' Indexes outside the current item range are ignored, as is any redraw exception. This
        ' matters because stale lIndex values can outlive a re-sort.
        If ind < 0 Or ind > ListView1.Items.Count - 1 Then Exit Sub
        Try
            ListView1.RedrawItems(ind, ind, True)
        Catch ex As Exception
        End Try

    End Sub
    Friend Sub DiQ()
        ' Debounces the work: enabling a timer that is already running does not restart it, so
        ' several DiQ calls before the tick lead to one pass of DiQ_delayed.
        DiQ_timer.Enabled = True
    End Sub
    Friend Sub DiQ_delayed(sender As Object, e As System.EventArgs) Handles DiQ_timer.Tick
        DiQ_timer.Enabled = False
        ' While files are still waiting to be opened, the pass is skipped, and nothing runs until
        ' the next DiQ call.
        If OpenQ.Count > 0 Then Exit Sub
        ' Scans every project without the search filter, so hidden projects also move forward.
        ' Only projects in the Init state are examined.
        For Each item In kbLibrary.GetProjects(SortC, SortRev, "")
            If item.status = kbProject.ProjectStatus.Init Then
                ' A project without ready statistics is loaded and sent to the TextProcessor, but
                ' only when the processor is idle. A project waiting in pQueue is marked ToWrite;
                ' otherwise it is marked Preparing.
                If item.Stat.Ready = False And Not (TextProcessor.IsBusy) Then
                    Dim tmp As kbProject = kbProject.LoadProj(item.FullFileName, True)
                    TextProcessor.PrepareProject(tmp, item.FullFileName)
                    If pQueue.ContainsKey(item.FullFileName) Then
                        kbLibrary.Libb(item.FullFileName).status = kbProject.ProjectStatus.ToWrite
                    Else
                        kbLibrary.Libb(item.FullFileName).status = kbProject.ProjectStatus.Preparing
                    End If
                    LibRedraw(item.lIndex)
                ElseIf item.Stat.Ready Then
                    If pQueue.ContainsKey(item.FullFileName) Then
                        kbLibrary.Libb(item.FullFileName).status = kbProject.ProjectStatus.ToPrepare
                    Else
                        kbLibrary.Libb(item.FullFileName).status = kbProject.ProjectStatus.Ready
                    End If
                    LibRedraw(item.lIndex)
                Else
                    LibRedraw(item.lIndex)
                End If
            End If
        Next
        ' Re-runs the selection handler so that controls depending on the selection reflect the
        ' new statuses.
        ListView1_SelectedIndexChanged(ListView1, New System.EventArgs)
    End Sub

    Friend Sub tDelete_Click(sender As Object, e As System.EventArgs) Handles tDelete.ButtonClick, lmDelete.Click
        If ListView1.SelectedIndices.Count = 0 Then Exit Sub
        ' Picks the row to select after deletion: the first unselected row below the first
        ' selected one, else the row just above it, clamped to 0. With rows {2,3} selected out of
        ' 5, row 4 is chosen. With rows {3,4} selected, the search runs off the end, so row 2 is
        ' chosen.
        Dim select_next As Integer = 1
        Dim next_to_sel As Integer = ListView1.SelectedIndices(0) + select_next
        Do Until next_to_sel >= LibF.Count OrElse Not ListView1.SelectedIndices.Contains(next_to_sel)
            select_next += 1
            next_to_sel = ListView1.SelectedIndices(0) + select_next
        Loop
        If next_to_sel >= LibF.Count Then next_to_sel = ListView1.SelectedIndices(0) - 1
        If next_to_sel < 0 Then next_to_sel = 0

        Dim cSel As String
        Dim pName As String
        If ListView1.SelectedIndices.Count = 1 Then
            cSel = LibF(ListView1.SelectedIndices(0)).FullFileName
            If MsgBox("Удалить проект?" & vbNewLine & """" & Path.GetFileNameWithoutExtension(cSel) & """", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "BelviNia") <> MsgBoxResult.Yes Then Exit Sub
        Else
            ' For several projects the names are joined with quotes and commas, the trailing ", "
            ' is removed, and the text is cut to 256 characters to keep the message box small.
            Dim cMsg As New StringBuilder
            cMsg.AppendLine("Удалить проекты?")
            For Each index As Integer In ListView1.SelectedIndices
                cMsg.Append("""")
                cMsg.Append(Path.GetFileNameWithoutExtension(LibF(index).FullFileName))
                cMsg.Append(""", ")
            Next
            cMsg.Remove(cMsg.Length - 2, 2)
            cMsg.Append("?")
            Dim chunk As String
            If cMsg.Length > 256 Then
                chunk = cMsg.ToString(0, 256)
            Else
                chunk = cMsg.ToString
            End If
            If MsgBox(chunk, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "BelviNia") <> MsgBoxResult.Yes Then Exit Sub
        End If

        For Each index As Integer In ListView1.SelectedIndices
            pName = LibF(index).FullFileName
            ' Preparation of a project is cancelled before its file is deleted. The file is then
            ' removed from disk with Kill.
            If TextProcessor.IsBusy Then
                If pName.ToLower = TextProcessor.Key.ToLower Then TextProcessor.Cancel()
            End If
            If IO.File.Exists(pName) Then Kill(pName)
        Next
        ' The follow-up selection is found by file name from the LibF list taken before the
        ' refresh, so it survives re-sorting.
        FillLib(LibF(next_to_sel).FullFileName)

    End Sub

    Friend Sub tOptions_Click(sender As Object, e As System.EventArgs) Handles tOptions.ButtonClick, mmSettings.Click
        ' An options window that is already open is brought to the front instead of being shown
        ' again. ReturnForm is set in both cases.
        If frmOptions IsNot Nothing AndAlso frmOptions.Visible Then
            frmOptions.Activate()
        Else
            Cursor = Cursors.WaitCursor
            frmOptions.Show(Me)
            Cursor = Cursors.Default
        End If
        frmOptions.ReturnForm = Me
    End Sub

    Private Sub ListView1_ColumnClick(sender As Object, e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        ' A column's Tag holds its sort code. An empty Tag or -1 makes the column unsortable.
        If String.IsNullOrEmpty(ListView1.Columns(e.Column).Tag) Then Exit Sub
        Dim bSel As Integer = ListView1.Columns(e.Column).Tag
        If bSel = -1 Then Exit Sub
        ' Clicking the active column flips the direction. A new column with code 3 or higher
        ' starts reversed, and lower codes start ascending.
        If Me.SortC = bSel Then
            Me.SortRev = Not Me.SortRev
        Else
            Me.SortC = bSel
            If bSel >= 3 Then
                Me.SortRev = True
            Else
                Me.SortRev = False
            End If
        End If
        SortLib()
    End Sub
    Friend Sub updCol()
        ' Columns are rebuilt in a fixed order: title, then the optional author, sequence, created
        ' and modified columns, and state always last.
        ListView1.BeginUpdate()
        ListView1.Columns.Clear()
        With ListView1.Columns
            .Add(Me.lTitle)
            If SettingsContainer.Settings.Library.ShowAuthor Then .Add(Me.lAuthor)
            If SettingsContainer.Settings.Library.ShowSequence Then .Add(Me.lSeq)
            If SettingsContainer.Settings.Library.ShowCreated Then .Add(Me.lCreated)
            If SettingsContainer.Settings.Library.ShowModified Then .Add(Me.lModified)
            .Add(Me.lState)
        End With
        ListView1.EndUpdate()
        If LibColumnResizer IsNot Nothing Then LibColumnResizer.Resize(True)
    End Sub

    Private Sub rdAdd_Click(sender As Object, e As System.EventArgs) Handles rdAdd.Click
        ' The rd* handlers act on dropbunch, the files gathered by a right-button drop in
        ' ListView1_DragDrop.
        If dropbunch IsNot Nothing Then
            If dropbunch.Count = 0 Then Exit Sub
            ' Queues every dropped file for normal opening and then empties dropbunch.
            For Each item In dropbunch
                OpenQ.Enqueue(item)
            Next
            dropbunch.Clear()
            OpenQueued()
        End If
    End Sub

    Private Sub rdCombine_Click(sender As Object, e As System.EventArgs) Handles rdCombine.Click
        If dropbunch IsNot Nothing Then
            If dropbunch.Count = 0 Then Exit Sub
            ' Passes all dropped files to frmImport in a single ImportM call. The import form is
            ' shown only if the import succeeded.
            frmImport.ImportM(dropbunch.ToArray, True)
            If frmImport.ImportSuccess Then
                frmImport.Show(Me)
            End If
        End If
    End Sub

    Private Sub rdAppend_Click(sender As Object, e As System.EventArgs) Handles rdAppend.Click
        If dropbunch IsNot Nothing Then
            If dropbunch.Count = 0 Then Exit Sub
            ' rdAppend is visible only when exactly one project is selected, so SelectedIndices(0)
            ' exists here.
            Dim selProj As kbProject = LibF(ListView1.SelectedIndices(0))
            ' Loads the selected project into the import form first, so the dropped files are
            ' imported with False on top of it.
            frmImport.ImportProj(selProj.FullFileName)
            frmImport.ImportM(dropbunch.ToArray, False)
            If frmImport.ImportSuccess Then
                ' On success, the form edits the selected project and keeps its file name,
                ' creation date and output folder.
                frmImport.EditProj = selProj
                With frmImport.proJ
                    .pFileName = selProj.pFileName
                    .Info.Created = selProj.Info.Created
                    .OutputFolder = selProj.OutputFolder
                End With
                frmImport.Show(Me)
            End If
        End If
    End Sub

    Private Sub rdUpdate_Click(sender As Object, e As System.EventArgs) Handles rdUpdate.Click
        If dropbunch IsNot Nothing Then
            If dropbunch.Count = 0 Then Exit Sub
            ' Unlike rdAppend, this imports the dropped files on their own. It then gives the
            ' result the selected project's identity before refreshing the output folder.
            Dim selProj As kbProject = LibF(ListView1.SelectedIndices(0))
            frmImport.ImportM(dropbunch.ToArray, True)
            If frmImport.ImportSuccess Then
                With frmImport.proJ
                    .pFileName = selProj.pFileName
                    .Info.Created = selProj.Info.Created
                    .OutputFolder = selProj.OutputFolder
                End With
                frmImport.UpdOutFolder()
                frmImport.Show(Me)
            End If
        End If
    End Sub


    Friend Sub ListView1_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles ListView1.DragDrop
        Me.Activate()
        Dim sFormats As String() = kbImport.SupportedFormatExtensions
        Dim bFiles As New List(Of String)
        ' Holding Shift, or dragging with the right button, collects files into bFiles instead of
        ' queuing them directly.
        Dim bOverride As Boolean = My.Computer.Keyboard.ShiftKeyDown
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Link
            Dim files As String() = e.Data.GetData(DataFormats.FileDrop)
            For Each ofile In files

                ' Every file is checked separately for a supported extension, whether it is
                ' already queued, and whether it exists.
                If sFormats.Contains(Path.GetExtension(ofile).ToLower) AndAlso Not OpenQ.Contains(ofile) AndAlso File.Exists(ofile) Then
                    If bOverride Or RightDrop Then
                        bFiles.Add(ofile)
                    Else
                        OpenQ.Enqueue(ofile)
                    End If
                End If

            Next
            ' A right-button drop opens the choice menu at the drop point. Combining is offered
            ' only for several files, and appending or updating only when exactly one project is
            ' selected.
            If RightDrop And bFiles.Count > 0 Then
                dropbunch = bFiles
                If bFiles.Count = 1 Then
                    rdAdd.Text = "Добавить новый проект"
                    rdCombine.Visible = False
                Else
                    rdAdd.Text = "Добавить новые проекты"
                    rdCombine.Visible = True
                End If
                rdAppend.Visible = ListView1.SelectedIndices.Count = 1
                rdUpdate.Visible = ListView1.SelectedIndices.Count = 1
                Me.Activate()
                rDropMenu.Show(New Point(e.X, e.Y))
            ElseIf bOverride And bFiles.Count > 0 Then
                frmImport.ImportM(bFiles.ToArray, True)
                If frmImport.ImportSuccess Then frmImport.Show(Me)
            ElseIf OpenQ.Count > 0 Then
                OpenQueued()
            End If
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Friend Sub ListView1_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles ListView1.DragEnter
        ' Bit value 2 in KeyState is the right mouse button. It is remembered here because
        ' DragDrop uses it to choose the menu path.
        RightDrop = (e.KeyState And 2) = 2
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim ofile As String
            Try
                ' Only the first dragged file decides whether the drop is allowed. DragDrop
                ' filters every file again.
                ofile = CType(e.Data.GetData(DataFormats.FileDrop), Array)(0).ToString()
            Catch ex As Exception
                e.Effect = DragDropEffects.None
                Exit Sub
            End Try
            If kbImport.SupportedFormatExtensions.Contains(Path.GetExtension(ofile).ToLower) Then
                e.Effect = DragDropEffects.Copy
            Else
                e.Effect = DragDropEffects.None
            End If
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub ListView1_DrawColumnHeader(sender As Object, e As System.Windows.Forms.DrawListViewColumnHeaderEventArgs) Handles ListView1.DrawColumnHeader
        ' When OwnerDraw is on (the AdvDraw setting), headers still use the standard rendering.
        e.DrawDefault = True
    End Sub

    Private Sub ListView1_DrawItem(sender As Object, e As System.Windows.Forms.DrawListViewItemEventArgs) Handles ListView1.DrawItem
        ' With OwnerDraw on, the default item renderer is turned off for every row.
        e.DrawDefault = False
    End Sub
End Class
End Namespace
