' Handles the main library window's menus and toolbar: opening output folders and help files,
' starting the reader and dictionary tools, showing or hiding the statistics panel, flashing the
' taskbar, choosing the action taken after writing, choosing how writing stops, toggling list
' columns and combining projects. ListView1 runs in virtual mode, so every handler maps its
' selected indices straight into LibF, and settings are read and written through
' SettingsContainer.Settings. The automation menus read and set aa's ShowMsg, RunCmd and ShutDown,
' and UpdAAbutton redraws the toolbar button whenever aa raises upd. Option Strict Off lets Tag
' values convert to numbers implicitly and allows the late-bound sender.ShowDropDown call.
Option Strict Off

Imports System.ComponentModel
Imports System.Drawing.Imaging

Namespace belvinia
Partial Friend Class frmWrite
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Library projects in display order; ListView1 selected indices are used directly as positions
    ''' in this list, so its order must match the rows shown.
    ''' </summary>
    Dim LibF As IList(Of kbProject) = New List(Of kbProject)
    Dim LibSel As New List(Of String)

    ''' <summary>
    ''' Declared WithEvents so its events reach this form; lmCombineProj checks IsBusy and Key to
    ''' cancel work on a file before deleting it.
    ''' </summary>
    Private WithEvents TextProcessor As New TextProcessing.ProjectProcessorManager(Me)

    Dim pQueue As New Dictionary(Of String, WriteTask)
    Friend OpenQ As New Queue(Of String)
    Dim WrittenStat As New List(Of String())
    Dim menuFixed As Boolean = 0
    Dim SortRev As Boolean = False
    Dim RightDrop As Boolean = False
    Dim hcol As Color = Color.FromKnownColor(KnownColor.Highlight)
    Dim htcol As Color = Color.FromKnownColor(KnownColor.HighlightText)

    Public Sub New()
        InitializeComponent()
        ' In virtual mode the control does not store items itself, which is why handlers look
        ' projects up in LibF by index.
        ListView1.VirtualMode = True
    End Sub

#Region "Меню приложения"

#Region "Файл"

#Region "Открыть"

    ''' <summary>
    ''' One selection opens that project's output directory if it exists, or else the configured
    ''' output folder; several selections open the output folder; no selection does nothing. Any
    ''' exception from Process.Start is swallowed.
    ''' </summary>
    Friend Sub lmOpenFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lmOpenFolder.Click
        If ListView1.SelectedIndices.Count = 1 Then
            Dim p As kbProject = LibF(ListView1.SelectedIndices(0))
            Dim s As String = p.GetProjOutputName()

            Try

                If IO.Directory.Exists(s) Then Diagnostics.Process.Start(s) Else Process.Start(SettingsContainer.Settings.Write.OutputFolder)
            Catch ex As Exception

            End Try
        ElseIf ListView1.SelectedIndices.Count > 1 Then
            Try
                Process.Start(SettingsContainer.Settings.Write.OutputFolder)
            Catch ex As Exception

            End Try

        End If
    End Sub

#End Region

#Region " Readme "



#End Region

#End Region

#Region "Форма"


#End Region

    Private Sub frmWrite_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
    End Sub
    ''' <summary>
    ''' Keeps the Normal-state size in fSize. WindowState 0 is Normal: after a maximize and restore,
    ''' fState still holds Maximized, so the form takes back fSize; while it stays Normal, each
    ''' resize stores the new size.
    ''' </summary>
    Friend Sub frmWrite_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged

        If Me.WindowState = 0 Then
            If Not (fState = WindowState) Then Me.Size = fSize Else fSize = Me.Size
        End If

        fState = WindowState

        ' The taskbar button is hidden only when the tray icon is on, hide-to-tray is on and the
        ' window is minimized.
        ShowInTaskbar = Not (SettingsContainer.Settings.ShowInTray And SettingsContainer.Settings.HideToTray And WindowState = FormWindowState.Minimized)
    End Sub
#End Region

    ''' <summary>
    ''' Brings an already visible reader forward first. With nothing selected the reader opens with
    ''' Nothing; an invalid first selection does nothing; otherwise only the first selected
    ''' project's file is passed on.
    ''' </summary>
    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click, lmRead.Click
        If Not (My.Forms.frmRead Is Nothing) AndAlso My.Forms.frmRead.Visible Then My.Forms.frmRead.Activate()

        If Not (ListView1.SelectedIndices.Count > 0) Then
            My.Forms.frmRead.ShowProj(Nothing)
        ElseIf LibF(ListView1.SelectedIndices(0)).IsInvalid Then
            Exit Sub
        Else
            frmRead.ShowProj(LibF(ListView1.SelectedIndices(0)).FullFileName)
        End If

    End Sub

#Region "Редактор словарей"

    Private Sub tmSelctDic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmSelctDic.Click, mmDicList.Click
        My.Forms.frmDicSelect.ShowDialog(Me)
    End Sub

    Private Sub ToolStripButton3_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tDicEditor.ButtonClick, mmDiced.Click
        My.Forms.frmDiced.Show()
        My.Forms.frmDiced.Activate()
    End Sub

#End Region

#Region "Файл"

#Region "Кнопка Файл"

    Private Sub lmEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lmEdit.Click
        ShowProjProp()
    End Sub

    Private Sub tOpenFile_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles tOpenFile.DropDownOpening
        ' Combining is enabled only for exactly one selected project.
        tOpenFileCombine.Enabled = (ListView1.SelectedIndices.Count = 1)
    End Sub

    ''' <summary>
    ''' A right click on any of these buttons opens its drop-down, just as a left click on the arrow
    ''' does.
    ''' </summary>
    Private Sub SplitButtonsRMB(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tOpenFile.MouseUp, tDelete.MouseUp, btnHelp.MouseUp, tOptions.MouseUp, tDicEditor.MouseUp
        If e.Button <> MouseButtons.Right Then Exit Sub

        If TypeOf (sender) Is ToolStripSplitButton OrElse TypeOf (sender) Is ToolStripDropDownButton Then
            sender.ShowDropDown()
        End If

    End Sub

    Private Sub btnRead_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.EnabledChanged
        lmRead.Enabled = btnRead.Enabled
    End Sub

#End Region

#End Region

    Dim LibDateFmt As String = "dd.MM.yyyy HH\:mm\:ss"

    Friend WithEvents aa As New aatype

#Region "Статистика"

    ''' <summary>
    ''' Collapsing shrinks the form by the panel height plus the splitter width, so the list keeps
    ''' its size, and resets the minimum size. Expanding grows the form by the same amount, then
    ''' limits the height to the working area and to the space below Top. It raises the minimum
    ''' height by Panel2MinSize plus SplitterWidth and moves the window up if its bottom is still
    ''' off screen. The height changes only in the Normal state. Example: panel 150, splitter 4,
    ''' height 400 gives 554; with Top 300 and an area height of 768, the sum 854 exceeds 768, so
    ''' the height becomes 468.
    ''' </summary>
    Private Sub btnShowStat_Click(sender As Object, e As EventArgs) Handles btnShowStat.Click
        ' Tooltips are switched off during the change and back on at the end, even if an exception
        ' was swallowed.
        ToolTip1.Active = 0
        Try
            If SplitContainer1.Panel2Collapsed = False Then
                btnShowStat.Image = My.Resources.Expand13
                ToolTip1.SetToolTip(btnShowStat, "Показать подробную статистику записи")
                Me.MinimumSize = New Size(480, 270)
                If Me.WindowState = 0 Then Me.Height -= (SplitContainer1.Panel2.Height + SplitContainer1.SplitterWidth)
                SplitContainer1.Panel2Collapsed = True

                SettingsContainer.Settings.Library.ShowStatPanel = False
            Else

                SplitContainer1.Panel2Collapsed = False
                SettingsContainer.Settings.Library.ShowStatPanel = True
                btnShowStat.Image = My.Resources.Collapse13
                ToolTip1.SetToolTip(btnShowStat, "Скрыть подробную статистику записи")

                If Me.WindowState = 0 Then
                    Me.Height += SplitContainer1.Panel2.Height + SplitContainer1.SplitterWidth
                    If Me.Height > Screen.GetWorkingArea(Me).Height Then Me.Height = Screen.GetWorkingArea(Me).Height
                    If Me.Height + Me.Top > Screen.GetWorkingArea(Me).Height Then Me.Height = Screen.GetWorkingArea(Me).Height - Me.Top
                End If

                Me.MinimumSize = New Size(Me.MinimumSize.Width, Me.MinimumSize.Height + (SplitContainer1.Panel2MinSize + SplitContainer1.SplitterWidth))
                If Me.WindowState = 0 Then
                    If Me.Height + Me.Top > Screen.GetWorkingArea(Me).Height Then Me.Top = Screen.GetWorkingArea(Me).Height - Me.Height
                End If
            End If
        Catch ex As Exception

        End Try
        ToolTip1.Active = 1
    End Sub

    ''' <summary>
    ''' Draws a 2-pixel grip strip across the splitter, inset 3 pixels on each side and 2 pixels
    ''' below SplitterDistance. Tile wrap mode repeats the bitmap along the full width.
    ''' </summary>
    Private Sub SplitContainer1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles SplitContainer1.Paint
        If SplitContainer1.Panel2Collapsed Then Exit Sub
        Dim g As Bitmap = My.Resources.grip2
        Dim graphicPicture As Graphics = e.Graphics
        Dim attributes As ImageAttributes = New ImageAttributes()
        attributes.SetWrapMode(Drawing2D.WrapMode.Tile)

        Dim r = New Rectangle(3, SplitContainer1.SplitterDistance + 2, SplitContainer1.Width - 6, 2)

        graphicPicture.DrawImage(g, r, 0, 0, r.Width, 2, GraphicsUnit.Pixel, attributes)
        attributes.Dispose()
        g.Dispose()

    End Sub

    ''' <summary>
    ''' Invalidates only the splitter band, so the grip is redrawn at the new width.
    ''' </summary>
    Private Sub SplitContainer1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SplitContainer1.SizeChanged
        If SplitContainer1.Panel2Collapsed Then Exit Sub

        Dim r = New Rectangle(0, SplitContainer1.SplitterDistance, SplitContainer1.Width, SplitContainer1.SplitterWidth)
        SplitContainer1.Invalidate(r)
    End Sub


    Private Sub btnDbg_Click(sender As Object, e As EventArgs) Handles btnDbg.Click

        Dim cul As System.Globalization.CultureInfo = System.Globalization.CultureInfo.GetCultureInfoByIetfLanguageTag("RU")

        MsgBox(cul.NativeName)

    End Sub

    ''' <summary>
    ''' Does nothing while the taskbar button is hidden. FlashCount sets the number of timer ticks:
    ''' 4 when this window is already in the foreground, 90 otherwise, and 4 if the foreground check
    ''' throws.
    ''' </summary>
    Friend Sub FlashTaskBar()
        If Not ShowInTaskbar Then Exit Sub
        Try

            If Pinvoke.GetForegroundWindow = Me.Handle Then FlashCount = 4 Else FlashCount = 3 * 30

        Catch ex As Exception
            FlashCount = 4
        End Try
        tmrFlash.Start()
    End Sub

    ''' <summary>
    ''' Each tick fills the taskbar progress bar. An even FlashCount shows the paused state, and an
    ''' odd one shows the normal state, or clears the bar and stops the timer once the count is 0 or
    ''' less. Example from 4: paused, normal, paused, normal, paused at 0, then at -1 the bar is
    ''' cleared and the timer stops. Without taskbar support the timer just stops.
    ''' </summary>
    Private Sub tmrFlash_Tick(sender As Object, e As EventArgs) Handles tmrFlash.Tick
        If w7tb.Supported Then
            w7tb.Progress(100, 100)
            Dim d As Single = FlashCount / 2
            ' In this one-line If, both colon-separated statements after the inner Then run
            ' together, only when FlashCount <= 0.
            If Int(d) = d Then w7tb.ProgressState(Win7TaskBar.TBPFLAG.TBPF_PAUSED) Else If FlashCount <= 0 Then w7tb.ProgressState(Win7TaskBar.TBPFLAG.TBPF_NOPROGRESS) : tmrFlash.Enabled = 0 Else w7tb.ProgressState(Win7TaskBar.TBPFLAG.TBPF_NORMAL)
            FlashCount -= 1
        Else
            tmrFlash.Enabled = 0
        End If
    End Sub

    ''' <summary>
    ''' The target height is the table's Top plus eight rows of lst1 height and vertical margin,
    ''' plus the table's margin. Example: Top 6, row 15 with margin 6, table margin 6 gives 6 + 21*8
    ''' + 6 = 180. The splitter is placed so Panel2 gets exactly that height. SplitContainer
    ''' exceptions for values out of range are swallowed.
    ''' </summary>
    Private Sub setStatPnlMinH()


        Dim y = lst8.PointToScreen(New Point(0, 0))
        Dim desH = TableLayoutPanel2.Top + (lst1.Height + lst1.Margin.Vertical) * 8 + TableLayoutPanel2.Margin.Vertical
        Try
            If desH > 0 Then SplitContainer1.Panel2MinSize = desH
            SplitContainer1.SplitterDistance = SplitContainer1.Height - desH
        Catch ex As Exception

        End Try
    End Sub

#End Region


    Private Sub tReadMe_Click(sender As Object, e As EventArgs) Handles tReadMe.Click, mmReadMe.Click
        Try
            ' Opens the file beside the executable with its default shell handler; failures are
            ' ignored.
            Diagnostics.Process.Start(Application.StartupPath & "\readme.htm")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub tAutomation_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub tAutomation_DragDrop(sender As Object, e As DragEventArgs)

    End Sub

    Private Sub cmauto_DropDownItemClicked(sender As Object, e As ToolStripItemClickedEventArgs)

    End Sub

    ''' <summary>
    ''' Updates marks each time the menu opens. The "no action" item is checked only when ShutDown
    ''' and RunCmd are 0 and ShowMsg is false. Each submenu shows the image of its chosen entry, and
    ''' checked items are drawn bold and underlined with freshly built fonts.
    ''' </summary>
    Private Sub cmauto_DropDownOpening(sender As Object, e As EventArgs) Handles tAutomation.DropDownOpening, mmAutomation.DropDownOpening
        If aa.ShutDown = 0 And aa.RunCmd = 0 And Not aa.ShowMsg Then tAutoNope.Checked = 1 : tAutoNope.Font = New Font(tAutoNope.Font, FontStyle.Bold Or FontStyle.Underline) Else tAutoNope.Checked = 0 : tAutoNope.Font = New Font(tAutoNope.Font, FontStyle.Regular)
        If aa.ShowMsg Then aaMessage.Checked = 1 : aaMessage.Font = New Font(aaMessage.Font, FontStyle.Bold Or FontStyle.Underline) Else aaMessage.Checked = 0 : aaMessage.Font = New Font(aaMessage.Font, FontStyle.Regular)

        If aa.ShutDown > 0 Then
            ' ShutDown is the item's index (index 0 is the hidden "no action" item), RunCmd below a
            ' 1-based position; 0 means the action is off.
            aaShutDownSub.Image = aaShutDownSub.DropDownItems(aa.ShutDown).Image
            aaShutDownSub.Checked = 1
            aaShutDownSub.Font = New Font(aaShutDownSub.Font, FontStyle.Bold Or FontStyle.Underline)
        Else
            aaShutDownSub.Image = Nothing
            aaShutDownSub.Checked = 0
            aaShutDownSub.Font = New Font(aaShutDownSub.Font, FontStyle.Regular)
        End If

        If aa.RunCmd > 0 Then
            aaRunSub.Checked = 1
            aaRunSub.Image = aaRunSub.DropDownItems(aa.RunCmd - 1).Image
            aaRunSub.Font = New Font(aaRunSub.Font, FontStyle.Bold Or FontStyle.Underline)
        Else
            aaRunSub.Checked = 0
            aaRunSub.Image = Nothing
            aaRunSub.Font = New Font(aaRunSub.Font, FontStyle.Regular)
        End If
    End Sub

    Private Sub aaShutDownSub_DropDownItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles aaShutDownSub.DropDownItemClicked
        ' Tag converts implicitly to the numeric field under Option Strict Off.
        aa.ShutDown = e.ClickedItem.Tag
    End Sub

    ''' <summary>
    ''' Checks the item whose Tag equals ShutDown. The loop casts every entry to ToolStripMenuItem,
    ''' so this drop-down must hold only menu items.
    ''' </summary>
    Private Sub aaShutDownSub_DropDownOpening(sender As Object, e As EventArgs) Handles aaShutDownSub.DropDownOpening
        For Each itm As ToolStripMenuItem In aaShutDownSub.DropDownItems
            If itm.Tag = aa.ShutDown Then
                itm.Checked = 1
                itm.Font = New Font(itm.Font, FontStyle.Bold Or FontStyle.Underline)
            Else
                itm.Checked = 0
                itm.Font = New Font(itm.Font, FontStyle.Regular)
            End If
        Next
    End Sub

    Private Sub aaRunSub_DropDownItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles aaRunSub.DropDownItemClicked
        ' Items without a Tag leave RunCmd unchanged; value 4 also opens the command editor owned
        ' by this form.
        If Not e.ClickedItem.Tag Is Nothing Then aa.RunCmd = e.ClickedItem.Tag

        If aa.RunCmd = 4 Then
            frmCmdEdit.Show(Me)
        End If
    End Sub

    Private Sub aaRunSub_DropDownOpening(sender As Object, e As EventArgs) Handles aaRunSub.DropDownOpening
        ' Unlike the shutdown menu, this loop skips non-menu entries and Tag-less items, so
        ' separators are allowed here.
        For Each itm1 In aaRunSub.DropDownItems
            If TypeOf itm1 Is ToolStripMenuItem Then
                Dim itm As ToolStripMenuItem = itm1
                If Not (itm.Tag Is Nothing) Then
                    If itm.Tag = aa.RunCmd Then
                        itm.Checked = 1
                        itm.Font = New Font(itm.Font, FontStyle.Bold Or FontStyle.Underline)
                    Else
                        itm.Checked = 0
                        itm.Font = New Font(itm.Font, FontStyle.Regular)
                    End If
                End If
            End If

        Next
    End Sub

    Private Sub btnStop_ButtonClick(sender As Object, e As EventArgs) Handles btnStop.ButtonClick, mmStop.Click
        ' WriteStopAction 0 asks, 1 stops at once and 2 waits. In the dialog, Yes waits (False),
        ' No stops at once and removes unfinished files (True), and Cancel leaves writing running.
        Select Case SettingsContainer.Settings.Library.WriteStopAction
            Case 0
                Select Case MessageBox.Show("Завершить запись активных потоков?" & vbNewLine & vbNewLine & "[Да] - дождаться завершения" & vbNewLine & "[Нет] - Остановить запись немедленно, удалить незавершенные файлы" & vbNewLine & "[Отмена] - Не останавливать (продолжить запись)", "BelviNia - отмена записи", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                    Case Windows.Forms.DialogResult.Yes
                        StopWrite(False)
                    Case Windows.Forms.DialogResult.No
                        StopWrite(True)
                End Select
            Case 1
                StopWrite(True)
            Case 2
                StopWrite(False)
        End Select
    End Sub

    Private Sub tStopForced_Click(sender As Object, e As EventArgs) Handles tStopForced.Click
        StopWrite(True)

    End Sub

    Private Sub tStopWait_Click(sender As Object, e As EventArgs) Handles tStopWait.Click

        StopWrite(False)
    End Sub

    Private Sub tStopDefMenu_DropDownItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles tStopDefMenu.DropDownItemClicked
        ' Untagged items are ignored; the Tag becomes the stored default stop action.
        If e.ClickedItem.Tag Is Nothing Then Exit Sub
        SettingsContainer.Settings.Library.WriteStopAction = e.ClickedItem.Tag
    End Sub

    Private Sub tStopDefMenu_DropDownOpening(sender As Object, e As EventArgs) Handles tStopDefMenu.DropDownOpening

        ' Every entry is cast to ToolStripMenuItem, so this drop-down must not contain separators.
        For Each itm As ToolStripMenuItem In tStopDefMenu.DropDownItems
            If itm.Tag = SettingsContainer.Settings.Library.WriteStopAction Then
                itm.Checked = 1
                itm.Font = New Font(itm.Font, FontStyle.Bold Or FontStyle.Underline)
            Else
                itm.Checked = 0
                itm.Font = New Font(itm.Font, FontStyle.Regular)
            End If
        Next

    End Sub

    Private Sub OpenfileToolStripMenuItem_DropDownOpening(sender As Object, e As EventArgs) Handles OpenfileToolStripMenuItem.DropDownOpening
        ' Paste is enabled only if the clipboard holds text when the menu opens.
        tClipBoardPaste.Enabled = Clipboard.ContainsText
    End Sub

    Private Sub colMenu_Opening(sender As Object, e As CancelEventArgs) Handles cmenuHeader.Opening
        ' Check marks are read again from settings on every opening, so they stay in step with
        ' changes made elsewhere.
        mShowAuthor.Checked = SettingsContainer.Settings.Library.ShowAuthor
        mShowSeq.Checked = SettingsContainer.Settings.Library.ShowSequence
        mLibOwnerDraw.Checked = SettingsContainer.Settings.Library.AdvDraw
        mShowCreated.Checked = SettingsContainer.Settings.Library.ShowCreated
        mShowModified.Checked = SettingsContainer.Settings.Library.ShowModified

    End Sub

    Private Sub mShowAuthor_Click(sender As Object, e As EventArgs) Handles mShowAuthor.Click
        ' Flips the setting, then updCol rebuilds the columns.
        SettingsContainer.Settings.Library.ShowAuthor = Not SettingsContainer.Settings.Library.ShowAuthor
        updCol()
    End Sub

    Private Sub mShowSeq_Click(sender As Object, e As EventArgs) Handles mShowSeq.Click
        SettingsContainer.Settings.Library.ShowSequence = Not SettingsContainer.Settings.Library.ShowSequence
        updCol()
    End Sub

    Private Sub tChangeLog_Click(sender As Object, e As EventArgs) Handles tChangeLog.Click, mmChangeLog.Click
        Try
            Diagnostics.Process.Start(Application.StartupPath & "\changelog.txt")
        Catch ex As Exception
        End Try


    End Sub

    Private Sub aaLoad()
        ' The stored form is "ShowMsg|RunCmd|ShutDown"; the limit of 3 keeps any further '|'
        ' inside the third part. Example: "True|2|0" sets ShowMsg True, RunCmd 2 and ShutDown 0. A
        ' missing part or a bad value throws; fields already set keep their new values and the
        ' rest keep their old ones.
        Dim s = Split(SettingsContainer.Settings.Write.AutoAction, "|", 3)
        Try
            aa.ShowMsg = CType(s(0), Boolean)
            aa.RunCmd = s(1)
            aa.ShutDown = s(2)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub aaSave()
        ' Uses the pipe-separated layout aaLoad reads; a Boolean converts to "True" or "False",
        ' which CType turns back into a Boolean.
        Dim s As String() = {CType(aa.ShowMsg, String), aa.RunCmd, 0}
        SettingsContainer.Settings.Write.AutoAction = Join(s, "|")
    End Sub

    ''' <summary>
    ''' Runs on aa's upd event. Priority is message, then run command, then shutdown, then none.
    ''' Image list positions: 0 none, 1 message, ShutDown+1 for shutdown entries and RunCmd+5 for
    ''' run entries. Example: RunCmd 2 uses image 7 and drop-down item 1.
    ''' </summary>
    Private Sub UpdAAbutton() Handles aa.upd
        If aa.ShowMsg Then
            tAutomation.Image = ilAA.Images(1)
            mmAutomation.Image = aaMessage.Image
            tAutomation.ToolTipText = "Действие по завершении записи: показать сообщение"
        ElseIf aa.RunCmd > 0 Then
            tAutomation.Image = ilAA.Images(aa.RunCmd + 5)
            mmAutomation.Image = aaRunSub.DropDownItems(aa.RunCmd - 1).Image
            tAutomation.ToolTipText = "Действие по завершении записи: " & aaRunSub.DropDownItems(aa.RunCmd - 1).Text.ToLower
        ElseIf aa.ShutDown > 0 Then
            tAutomation.Image = ilAA.Images(aa.ShutDown + 1)
            mmAutomation.Image = aaShutDownSub.DropDownItems(aa.ShutDown).Image
            tAutomation.ToolTipText = "Действие по завершении записи: " & aaShutDownSub.DropDownItems(aa.ShutDown).Text.ToLower
        Else
            tAutomation.Image = ilAA.Images(0)
            mmAutomation.Image = tAutoNope.Image
            tAutomation.ToolTipText = "Действие по завершении записи"
        End If
    End Sub

    Private Sub aaMessage_Click(sender As Object, e As EventArgs) Handles aaMessage.Click
        aa.ShowMsg = 1
    End Sub

    Private Sub ToolStrip1_GotFocus(sender As Object, e As EventArgs) Handles ToolStrip1.GotFocus
        ' Selects the first item when the strip gets focus, so arrow-key navigation starts from a
        ' known item.
        ToolStrip1.Items(0).Select()
    End Sub

    Private Sub ToolStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked
        ' Switching tooltips off and on again clears any tooltip still showing from before the
        ' click.
        ToolStrip1.ShowItemToolTips = 0
        ToolStrip1.ShowItemToolTips = 1
    End Sub

    Private Sub tAutoNope_Click(sender As Object, e As EventArgs) Handles tAutoNope.Click
        ' Clearing all three values is the "no action" state that DropDownOpening checks.
        aa.ShowMsg = 0
        aa.RunCmd = 0
        aa.ShutDown = 0
    End Sub

    Private Sub mmExit_Click(sender As Object, e As EventArgs) Handles mmExit.Click
        Me.Close()
    End Sub

    Private Sub ToolStrip1_KeyDown(sender As Object, e As KeyEventArgs) Handles ToolStrip1.KeyDown
        ' Only a plain Tab, with no modifier keys, moves focus from the toolbar to the list.
        If e.KeyCode = Keys.Tab And Not e.Control And Not e.Shift And Not e.Alt Then ListView1.Focus()

    End Sub

    Private Sub mmOptions_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub mmOptions_DropDownOpening(sender As Object, e As EventArgs) Handles tOptions.DropDownOpening, mmOptions.DropDownOpening
        mmShowMenu.Checked = MenuStrip1.Visible
        mmShowToolBar.Checked = ToolStrip1.Visible
        mmShowFilter.Checked = SearchTextBoxHost.Visible

        ' Each checkbox is disabled only when its bar is visible and the other is hidden, so both
        ' bars cannot be hidden together.
        mmShowMenu.Enabled = Not MenuStrip1.Visible Or ToolStrip1.Visible
        mmShowToolBar.Enabled = Not ToolStrip1.Visible Or MenuStrip1.Visible

        mmShowStat.Checked = Not SplitContainer1.Panel2Collapsed
    End Sub

    Private Sub mmShowMenu_Click(sender As Object, e As EventArgs) Handles mmShowMenu.Click
        MenuStrip1.Visible = Not MenuStrip1.Visible
        ' As a guard, the menu is shown again if both bars ended up hidden.
        If Not (MenuStrip1.Visible Or ToolStrip1.Visible) Then MenuStrip1.Visible = True
    End Sub

    Private Sub mmShowToolBar_Click(sender As Object, e As EventArgs) Handles mmShowToolBar.Click
        ToolStrip1.Visible = Not ToolStrip1.Visible
        If Not (MenuStrip1.Visible Or ToolStrip1.Visible) Then MenuStrip1.Visible = True
    End Sub

    Private Sub mmShowStat_Click(sender As Object, e As EventArgs) Handles mmShowStat.Click
        ' Reuses the button handler so the resizing and settings logic stays the same.
        btnShowStat_Click(btnShowStat, New EventArgs)
    End Sub

    Private Sub mmWrite_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub mmWrite_DropDownOpening(sender As Object, e As EventArgs) Handles mmWrite.DropDownOpening
        ' Mirrors the toolbar buttons' enabled states at the moment the menu opens.
        mmStop.Enabled = btnStop.Enabled
        mmStartWrite.Enabled = btnWriteProj.Enabled

    End Sub

    ''' <summary>
    ''' Passes every selected project's file name, in selected-index order, to the loader.
    ''' </summary>
    Private Sub lmDebug_Click(sender As Object, e As EventArgs) Handles btnProj.Click, lmDebug.Click
        Dim l As New List(Of String)
        For i = 0 To ListView1.SelectedIndices.Count - 1
            l.Add(LibF(ListView1.SelectedIndices(i)).FullFileName)
        Next

        frmProjLoader.ShowProj(l.ToArray)
    End Sub

    ''' <summary>
    ''' The dialog receives Clone results of the selected entries. On OK, each listed project is
    ''' cleared and reloaded from its file. The first becomes the base clone. Later ones fill in an
    ''' empty cover, file name, name, author and sequence, and append their blocks in list order.
    ''' With CheckBox1 checked, each source file is deleted. The result then gets a generated file
    ''' name and a Ready value of 0, goes to the import dialog, and the library is refreshed
    ''' afterwards.
    ''' </summary>
    Private Sub lmCombineProj_Click(sender As Object, e As EventArgs) Handles lmCombineProj.Click
        Dim res As kbProject = Nothing
        Dim f As New frmCombineProj

        Dim ni As Integer
        For Each ni In ListView1.SelectedIndices
            f.ListBox1.Items.Add(LibF(ni).Clone)
        Next


        If f.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then f.Dispose() : Exit Sub

        Dim i As kbProject

        For Each i In f.ListBox1.Items

            i.Blocks.Clear()
            i.Load(i.FullFileName, True)


            If res Is Nothing Then
                res = i.Clone
            Else

                If res.Info.Cover.IsEmpty AndAlso Not i.Info.Cover.IsEmpty Then res.Info.Cover = CType(i.Info.Cover.Clone, MemoryImage)

                If String.IsNullOrEmpty(res.pFileName) Then res.pFileName = i.pFileName
                If String.IsNullOrEmpty(res.Info.Name) Then res.Info.Name = i.Info.Name
                If String.IsNullOrEmpty(res.Info.Author) Then res.Info.Author = i.Info.Author
                ' In a one-line If, the colon-joined SequenceIndex assignment also runs only when
                ' Sequence is empty, so the name and index always come from the same project.
                If String.IsNullOrEmpty(res.Info.Sequence) Then res.Info.Sequence = i.Info.Sequence : res.Info.SequenceIndex = i.Info.SequenceIndex

                res.Blocks.AddRange(i.Blocks)
            End If

            If f.CheckBox1.Checked Then
                Dim file As String = i.FullFileName

                ' Key is compared with the lower-cased path; any processing of that file is
                ' cancelled before Kill removes it.
                If TextProcessor.IsBusy AndAlso file.ToLower = TextProcessor.Key Then TextProcessor.Cancel()
                If IO.File.Exists(file) Then Kill(file)
            End If

        Next

        f.Dispose()

        Dim frmImpr As New frmImport

        res.GenerateFileName(1)
        res.Stat.Ready = 0
        frmImpr.ImportProj(res)
        frmImpr.unch = 0

        frmImpr.ShowDialog(Me)
        frmImpr.Dispose()
        FillLib(Nothing)

    End Sub

End Class
End Namespace
