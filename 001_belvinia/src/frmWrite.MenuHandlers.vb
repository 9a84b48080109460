' Handles the menu and toolbar items of the form. Most toggles flip a flag in Settings.Library and
' then apply it to a control, so the saved setting and the user interface stay in step. The
' profile drop-down is rebuilt every time it opens. UpdateCache compares each library project's
' stored dictionary hash with the current one, resets the projects that differ and then calls DiQ.
' The nested aatype class keeps three options where only one can be active at a time.
Imports System.Runtime.InteropServices

Namespace belvinia
Partial Friend Class frmWrite
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Pairs a project with the write settings to use for it. The constructor sets both fields, and
    ''' they stay publicly writable afterwards.
    ''' </summary>
    Private Class WriteTask
        Public Project As kbProject
        Public WriteSettings As kbSettingsElements.WriteSettings

        Public Sub New(Project As kbProject, WriteSettings As kbSettingsElements.WriteSettings)
            Me.Project = Project
            Me.WriteSettings = WriteSettings
        End Sub

    End Class

    Private Sub mmDicTest_Click(sender As Object, e As EventArgs) Handles mmDicTest.Click, tmDicTest.Click
        frmDicTest.Show()
    End Sub

    
    Private Sub mmToolBarButtons_Click(sender As Object, e As EventArgs) Handles mmToolBarButtons.Click
    End Sub
    ''' <summary>
    ''' The check mark is read from the stored setting each time the menu opens, so it shows the
    ''' current value even if the setting was changed elsewhere.
    ''' </summary>
    Private Sub mmToolBarButtons_DropDownOpening(sender As Object, e As EventArgs) Handles mmToolBarButtons.DropDownOpening
        mmShowBtnProj.Checked = Settings.Library.ToolBarProjBtn

    End Sub
    Private Sub mmShowBtnProj_Click(sender As Object, e As EventArgs) Handles mmShowBtnProj.Click
        Settings.Library.ToolBarProjBtn = Not Settings.Library.ToolBarProjBtn
        btnProj.Visible = Settings.Library.ToolBarProjBtn

    End Sub


    Private Sub lmDebug_EnabledChanged(sender As Object, e As EventArgs) Handles lmDebug.EnabledChanged
        btnProj.Enabled = lmDebug.Enabled
    End Sub

    Private Sub mmGlobalProfiles_Click(sender As Object, e As EventArgs) Handles mmGlobalProfiles.Click
    End Sub
    ''' <summary>
    ''' The text of the clicked item is used as the profile name. The wait cursor is shown only
    ''' while LoadProfile runs.
    ''' </summary>
    Sub mmGlobalProfiles_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mmGlobalProfiles.DropDownItemClicked
        Cursor = Cursors.WaitCursor
        Profiles.LoadProfile(Settings, e.ClickedItem.Text)
        Cursor = Cursors.Default
    End Sub
    Private Sub mmGlobalProfiles_DropDownOpening(sender As Object, e As EventArgs) Handles mmGlobalProfiles.DropDownOpening
        ' The items are copied into an array before Clear so that each one can be disposed after
        ' it has been removed. With 3 items the array has indices 0 to 2. With none, the upper
        ' bound is -1, which gives an empty array and a loop that does nothing.
        Dim oldItems(mmGlobalProfiles.DropDownItems.Count - 1) As ToolStripItem
        mmGlobalProfiles.DropDownItems.CopyTo(oldItems, 0)
        mmGlobalProfiles.DropDownItems.Clear()
        For Each oldItem As ToolStripItem In oldItems
            oldItem.Dispose()
        Next
        ' The bold font from the previous opening is disposed because a new one may be created
        ' below.
        If profileBoldFont IsNot Nothing Then
            profileBoldFont.Dispose()
            profileBoldFont = Nothing
        End If
        ' One radio item is added per preset. A name that matches Settings.Presetname, ignoring
        ' case under the invariant culture, gets the bold font and the check mark. The bold font
        ' is created only on the first match and shared by any later matches.
        For Each rb As PresetItem In Profiles.rb
            Dim tsm As New ToolStripRadioButtonMenuItem
            tsm.Text = rb.PresetName
            If String.Equals(rb.PresetName, Settings.Presetname, StringComparison.InvariantCultureIgnoreCase) Then
                If profileBoldFont Is Nothing Then profileBoldFont = New Font(tsm.Font, FontStyle.Bold)
                tsm.Font = profileBoldFont
                tsm.Checked = True
            End If

            mmGlobalProfiles.DropDownItems.Add(tsm)
        Next


    End Sub

    ''' <summary>
    ''' The form owns this font. It is replaced each time the profile drop-down opens.
    ''' </summary>
    Private profileBoldFont As Font

    Private Sub mLibOwnerDraw_Click(sender As Object, e As EventArgs) Handles mLibOwnerDraw.Click
        Settings.Library.AdvDraw = Not Settings.Library.AdvDraw
        ListView1.OwnerDraw = Settings.Library.AdvDraw
    End Sub

    Private Sub lmStartC_Click(sender As Object, e As EventArgs) Handles lmStartC.Click

    End Sub

    Private Sub mmFile_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub mmFile_DropDownOpening(sender As Object, e As EventArgs) Handles mmFile.DropDownOpening
        ' Opening a combined item is enabled only when exactly one list row is selected. Zero rows
        ' or two or more rows disable it.
        mmOpenCombine.Enabled = (ListView1.SelectedIndices.Count = 1)
    End Sub

    Private Sub tDicHelp_Click(sender As Object, e As EventArgs) Handles tDicHelp.Click, mmDicHelp.Click
        Try
            ' Opens Dic.htm from the application folder through the shell. Any exception is caught
            ' and nothing is shown.
            Process.Start(Application.StartupPath & "\Dic.htm")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub mShowCreated_Click(sender As Object, e As EventArgs) Handles mShowCreated.Click
        Settings.Library.ShowCreated = Not Settings.Library.ShowCreated
        updCol()
    End Sub

    Private Sub mShowModified_Click(sender As Object, e As EventArgs) Handles mShowModified.Click
        Settings.Library.ShowModified = Not Settings.Library.ShowModified
        updCol()
    End Sub

    Private Sub tStats_Click(sender As Object, e As EventArgs) Handles tStats.Click
        frmStats.Show()
    End Sub

  
    Private Sub ShowHideFilterPanel(sender As Object, e As EventArgs) Handles mmShowFilter.Click
        ' SortLib runs after every toggle of the panel and after every Search event, so the list
        ' is rebuilt in both cases.
        SearchTextBoxHost.Visible = Not SearchTextBoxHost.Visible

        SortLib()

        If SearchTextBoxHost.Visible Then SearchTextBox21.TextBox1.Focus()
    End Sub

    Private Sub SearchTextBox1_Search(sender As Object, e As userinterface.SearchTextBox.SearchEventArgs) Handles SearchTextBox21.Search
        SortLib()
    End Sub
    Private Sub SearchTextBox1_TextChanged(sender As Object, e As EventArgs)
    End Sub
    Private Sub SearchTextBox1_TextChanged_1(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Item tooltips are turned off while the drop-down is open and turned back on when it closes.
    ''' </summary>
    Private Sub mmDiced_DropDownClosed(sender As Object, e As EventArgs)
        ToolStrip1.ShowItemToolTips = True
    End Sub

    Private Sub mmDiced_DropDownOpening(sender As Object, e As EventArgs)
        ToolStrip1.ShowItemToolTips = False
    End Sub

    Private Sub DbgToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DbgToolStripMenuItem.Click
        MsgBox(kbTextToSpeech.DebugCollector.GetBriefInfo)
    End Sub

    Private Sub mmDicUpdateAll_Click(sender As System.Object, e As System.EventArgs) Handles mmDicUpdateAll.Click
        UpdateCache()
    End Sub

    ''' <summary>
    ''' Projects whose stored DictHash differs from the current hash are reset: Ready is cleared and
    ''' the status is set to Init. Force resets every project. For example, with Force False and
    ''' equal hashes, a project is left unchanged.
    ''' </summary>
    Friend Sub UpdateCache(Optional Force As Boolean = False)
        Dim hash As String = TextProcessing.Dictionary.DictionaryHash.CalculateHash
        ' Any running text processing is cancelled before any project status is reset.
        If TextProcessor.IsBusy Then TextProcessor.Cancel()

        For Each project As kbProject In kbLibrary.GetProjects(SortC, SortRev, "")
            If Force OrElse project.Stat.DictHash <> hash Then
                Dim tmp As String = project.FullFileName
                project.Stat.Ready = False
                project.Status = kbProject.ProjectStatus.Init
            End If
        Next
        ' DiQ is called once after the loop, whether or not any project was reset.
        DiQ()

    End Sub


    ''' <summary>
    ''' Setting one option to an active value clears the other two through their backing fields, so
    ''' upd fires only for the property being assigned, and only if its value changed. For example,
    ''' setting ShutDown to 5 while ShowMsg is True clears _ShowMsg and _RunCmd, changes _ShutDown
    ''' from 0 to 5 and raises upd once.
    ''' </summary>
    Friend Class aatype

        Friend Event upd()

        Private _ShowMsg As Boolean
        Public Property ShowMsg As Boolean
            Get
                Return _ShowMsg
            End Get
            Set(value As Boolean)
                If value Then
                    _ShutDown = 0
                    _RunCmd = 0
                End If

                If _ShowMsg <> value Then
                    _ShowMsg = value
                    RaiseEvent upd()
                End If

            End Set
        End Property

        Private _ShutDown As Integer
        Public Property ShutDown As Integer
            Get
                Return _ShutDown
            End Get
            Set(value As Integer)
                ' Only values above zero count as active. Zero or a negative value leaves the
                ' other options unchanged.
                If value > 0 Then
                    _ShowMsg = False
                    _RunCmd = 0
                End If

                If _ShutDown <> value Then
                    _ShutDown = value
                    RaiseEvent upd()
                End If

            End Set
        End Property

        Private _RunCmd As Integer
        Public Property RunCmd As Integer
            Get
                Return _RunCmd
            End Get
            Set(value As Integer)
                If value > 0 Then
                    _ShowMsg = False
                    _ShutDown = 0
                End If

                If _RunCmd <> value Then
                    _RunCmd = value
                    RaiseEvent upd()
                End If

            End Set
        End Property

    End Class

    Private Sub tDbg_Click(sender As Object, e As EventArgs) Handles tDbg.Click

    End Sub

    Private Sub mmInfo_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub mmInfo_DropDownOpening(sender As Object, e As EventArgs) Handles mmInfo.DropDownOpening
        Dim tmp = False
        ' Because tmp is False, the debug item is shown only if Shift is held down when the menu
        ' opens.
        DbgToolStripMenuItem.Visible = tmp Or My.Computer.Keyboard.ShiftKeyDown


    End Sub

End Class
End Namespace
