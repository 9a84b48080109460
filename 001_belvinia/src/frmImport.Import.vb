' Turns files, pasted text or saved projects into the form's working project proJ, then fills the
' editing controls and the block list from it. Import takes the first result of one file, ImportM
' merges every result of several files, ImportText wraps raw text in one block, and both
' ImportProj overloads load an existing project. The file imports rename blocks, report
' ImportSuccess and call SplitByPatterns before the UI is refreshed. AddProj later writes the
' edited fields back and sends the project to frmWrite, or takes the shorter LightUpdate path when
' only metadata differs from EditProj. The unch flag marks a loaded project as unchanged until the
' user edits a name.
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Text
Imports System.Text.RegularExpressions
Namespace belvinia
Partial Friend Class frmImport
    Inherits System.Windows.Forms.Form
#Region "Специфичный код импорта"
    Friend Property unch As Boolean
        Get
            ' Backing field for the flag that marks the current project as unchanged since it was
            ' loaded.
            Return _unch
        End Get
        Set(value As Boolean)
            _unch = value
            ' The label is updated only on the UI thread, so a set from another thread changes the
            ' flag but leaves lUnch as it was.
            If Not Me.InvokeRequired Then
                lUnch.Visible = Not value
            End If
        End Set
    End Property
    'Высокоуровневый импорт нескольких файлов, объединение всех импортированных файлов в один проект
    Friend Sub ImportM(filenames As String(), Optional clear As Boolean = True)
        ' An empty array returns at once, keeping the current project and controls as they are.
        If filenames.Length = 0 Then Exit Sub
        'Новый проект
        If clear Then
            proJ = New kbProject
            ClearUndo()
        End If
        For Each filename In filenames
            ' Files without a matching importer are skipped silently, so a mixed selection still
            ' imports the files that are supported.
            Dim imp = kbImport.GetImporter(filename, True)
            If imp Is Nothing Then
                Continue For
            End If
            ' Importer dialogs are owned by this form only while it is shown, otherwise by the
            ' main form.
            If Me.Visible Then
                imp.OwnerForm = Me
            Else
                imp.OwnerForm = frmWrite
            End If
            imp.Import(filename)
            ' Every result of a file is appended, so a file that yields several projects adds all
            ' of them to the merged one.
            For Each imported As kbProject In imp.Result
                If Not imported Is Nothing Then
                    DbgBox(imported.Info.Images.Count)
                    kbProject.Append(proJ, imported)
                End If
            Next
        Next
        ' Tag markers are removed from block names once, after all files have been merged.
        validateblocknames(proJ)
        unch = False
        ' Success needs at least one block, so a set of files that produced no text counts as a
        ' failed import.
        ImportSuccess = Not IsNothing(proJ) AndAlso proJ.Blocks.Count > 0
        UpdateChapterButtons()
        btnAdd.Enabled = ImportSuccess
        If ImportSuccess = False Then Exit Sub
        SplitByPatterns(Nothing)
        If Not Silent Then
            Cover = proJ.Info.Cover
            tPicNext.Visible = proJ.Info.Images.Count > 1
            tPicPrev.Visible = proJ.Info.Images.Count > 1
            TextName.Text = proJ.Info.Name
            TextAuthor.Text = proJ.Info.Author
            TextSeq.Text = proJ.Info.Sequence
            TextSeqN.Text = proJ.Info.SequenceIndex
            fillList()
        End If
        ' Changing the file name text moves the user to the first tab. The same check and button
        ' update are repeated after the UI fill.
        If (ImportSuccess) And (Not tFileName.Text = proJ.Info.SourceFile) Then
            TabControl1.SelectedIndex = 0
            tFileName.Text = proJ.Info.SourceFile
        End If
        UpdateChapterButtons()
        btnAdd.Enabled = ImportSuccess
        If Not Silent Then
            txtUpdTimer.Enabled = True
            UpdOutFolder()
        End If
    End Sub
    Private Sub validateblocknames(p As kbProject)
        For Each b In p.Blocks
            For Each tag As String In kbTags.AllTags
                ' CompareMethod.Text makes the removal case-insensitive, and every tag in
                ' kbTags.AllTags is removed wherever it occurs.
                b.Name = Replace(b.Name, tag, "", , , CompareMethod.Text)
            Next
            b.Name = Trim(b.Name)
        Next
    End Sub
    'Высокоуровневый импорт
    Friend Sub Import(FileName As String)
        unch = False
        ClearUndo()
        Dim imp = kbImport.GetImporter(FileName, True)
        ' A project file with no text importer is loaded as a saved project, and its full setup is
        ' left to ImportProj.
        If imp Is Nothing AndAlso (FileName.ToLower.EndsWith(".xml") Or FileName.ToLower.EndsWith(".xml.gz")) Then
            ImportProj(FileName)
            Exit Sub
        End If
        If imp Is Nothing Then
            ImportSuccess = False
            Exit Sub
        End If
        If Me.Visible Then
            imp.OwnerForm = Me
        Else
            imp.OwnerForm = frmWrite
        End If
        imp.Import(FileName)
        ' Only the first result becomes the working project. Later results are still renamed and
        ' validated below but are not shown.
        proJ = If(imp.Result.Count > 0, imp.Result.Item(0), New kbProject)
        For Each project In imp.Result
            ' Projects with a blank name or the clipboardtmp name get one derived from their text.
            If project.Info.Name = "clipboardtmp" OrElse String.IsNullOrWhiteSpace(project.Info.Name) Then TryGetName(project)
            validateblocknames(project)
        Next
        ' The FB2 and HTML option menus are shown only for the importer that produced this
        ' project.
        tFB2.Visible = imp.id = "fb2"
        tHTML.Visible = imp.id = "html"
        ImportSuccess = Not IsNothing(proJ) AndAlso proJ.Blocks.Count > 0
        UpdateChapterButtons()
        btnAdd.Enabled = ImportSuccess
        If ImportSuccess = False Then Exit Sub
        For Each p In proJ.Blocks
            If p.Text Is Nothing Then p.Text = String.Empty
            ' Three Unicode dash variants are folded into a plain hyphen before the control
            ' characters are stripped.
            p.Text = Regex.Replace(p.Text, "[\uFE58\uFE63\uFF0D]", "-")
            ' Removes characters 0x00–0x08, 0x0E–0x19 and every character from U+D800 through
            ' U+FFFF. Tabs, line feeds and carriage returns (0x09–0x0D) are kept.
            p.Text = Regex.Replace(p.Text, "[\x00-\x08]|[\x0E-\x19]|[\uD800-\uFFFF]", "")
        Next
        SplitByPatterns(Nothing)
        If Not Silent Then
            Cover = proJ.Info.Cover
            tPicNext.Visible = proJ.Info.Images.Count > 1
            tPicPrev.Visible = proJ.Info.Images.Count > 1
            TextName.Text = proJ.Info.Name
            TextAuthor.Text = proJ.Info.Author
            TextSeq.Text = proJ.Info.Sequence
            ' The sequence number box is left blank when the project has no sequence name.
            TextSeqN.Text = IIf(String.IsNullOrEmpty(proJ.Info.Sequence), "", proJ.Info.SequenceIndex)
            fillList()
        End If
        If (ImportSuccess) And (tFileName.Text <> proJ.Info.SourceFile) Then
            TabControl1.SelectedIndex = 0
            tFileName.Text = proJ.Info.SourceFile
        End If
        UpdateChapterButtons()
        btnAdd.Enabled = ImportSuccess
        If Not Silent Then
            txtUpdTimer.Enabled = True
            UpdOutFolder()
        End If
    End Sub
    ''' <summary>
    ''' Derives a project name from its text in three steps. First it looks for the first run of
    ''' 2–100 allowed characters that ends in punctuation or a line break. Then it tries any leading
    ''' run. Last it uses a numbered default name that has no file in the Lib folder.
    ''' </summary>
    Private Sub TryGetName(p As kbProject)
        Try
            Dim b = p.Blocks.Text
            ' The match includes the closing character. In "Chapter one. Next" it yields "Chapter
            ' one.", and a closing line break is removed below.
            Dim m = Regex.Match(b, "[a-zA-Zа-яА-ЯёЁ ,0-9№:\-\*]{2,100}[\.!,\?\n\r]")
            If m.Success Then
                p.Info.Name = Trim(m.Value.Replace(vbCr, "").Replace(vbLf, ""))
            Else
                ' With {0,100} the first match can be empty at position 0 when the text starts
                ' with a character outside the set, so the length check sends such text to the
                ' default name.
                m = Regex.Match(b, "[a-zA-Zа-яА-ЯёЁ ,0-9№:\-\*]{0,100}")
                If m.Success AndAlso Trim(m.Value.Replace(vbCr, "").Replace(vbLf, "")).Length > 0 Then
                    p.Info.Name = Trim(m.Value.Replace(vbCr, "").Replace(vbLf, ""))
                Else
                    Dim i As Integer = 2
                    Dim t = "Безымянный"
                    ' The extension follows the CompressText setting. If the base name exists,
                    ' "(2)", "(3)" and so on are tried until one has no file.
                    While IO.File.Exists(kbDataFolder.appPath("") & "\Lib\" & kbStringFunctions.validFileName(t) & IIf(SettingsContainer.Settings.CompressText, ".xml.gz", ".xml"))
                        t = "Безымянный" & " (" & i & ")"
                        i += 1
                    End While
                    p.Info.Name = t
                End If
            End If
            ' The first block takes the project name. Any exception here is swallowed, and the
            ' name stays as far as it got.
            p.Blocks(0).Name = p.Info.Name
        Catch ex As Exception
        End Try
    End Sub
    'Импортировать указанный текст
    Friend Sub ImportText(t As String)
        ' Unifies line endings in three passes: CRLF→LF, CR→LF, then LF→CRLF. For example,
        ' "a\rb\r\nc\n" becomes "a\r\nb\r\nc\r\n".
        t = Replace(Replace(Replace(t, vbCrLf, vbLf), vbCr, vbLf), vbLf, vbCrLf)
        Cover.Clear()
        ' Leading blank lines are dropped so that TryGetName does not meet an empty line first.
        While t.StartsWith(vbCrLf)
            t = t.Substring(2)
        End While
        proJ = New kbProject
        With proJ
            .Blocks.Clear()
            .pStartBlock = 0
            .pEndBlock = 0
            .Info.Author = ""
            ' The single block starts with whatever name the new project has and is renamed by
            ' TryGetName right after.
            .Blocks.Add(New kbProject.kbProjectBlock(.Info.Name, t))
        End With
        TryGetName(proJ)
        SplitByPatterns(Nothing)
        If Not Silent Then
            TextName.Text = proJ.Info.Name
            TextAuthor.Text = ""
            TextSeq.Text = ""
            TextSeqN.Text = ""
            fillList()
        End If
        UpdateChapterButtons()
        If Not Silent Then txtUpdTimer.Enabled = True
        ' Undo history is cleared last, after the split, so the pattern split cannot be undone
        ' back to the raw text.
        ClearUndo()
    End Sub
    Friend Sub ImportProj(projct As kbProject)
        Me.tFileName.Text = projct.Info.SourceFile
        ' The form works on a clone, so edits here do not change the caller's project object.
        proJ = projct.Clone()
        ' EditProj is only set when empty and keeps the first loaded state as the baseline that
        ' LightUpdate compares against.
        If EditProj Is Nothing Then EditProj = proJ.Clone()
        ImportSuccess = Not proJ.IsInvalid
        Cover = proJ.Info.Cover
        tPicNext.Visible = proJ.Info.Images.Count > 1
        tPicPrev.Visible = proJ.Info.Images.Count > 1
        TextName.Text = proJ.Info.Name
        TextAuthor.Text = proJ.Info.Author
        TextSeq.Text = proJ.Info.Sequence
        TextSeqN.Text = proJ.Info.SequenceIndex
        ' Checkbox states come from the project's saved statistics rather than from the import
        ' settings.
        CheckBox1.Checked = proJ.Stat.dialAnFlag
        CheckBox2.Checked = proJ.Stat.dictFlag
        CheckBox3.Checked = proJ.Stat.dictNum
        CheckBox4.Checked = proJ.Stat.DictNumR
        CheckBox5.Checked = proJ.Stat.BiLang
        fillList()
        UpdateChapterButtons()
        txtUpdTimer.Enabled = True
        ' The load is marked unchanged. frmImport_Load tests this flag so it will not overwrite
        ' these checkboxes with defaults.
        unch = True

        ClearUndo()
        UpdOutFolder()
    End Sub
    Friend Sub ImportProj(pfile As String)
        ImportSuccess = False
        ' An invalid project is still shown in full. Only ImportSuccess and the error count report
        ' the problem.
        proJ = kbProject.LoadProj(pfile, True)
        tFileName.Text = proJ.Info.SourceFile
        ImportSuccess = Not proJ.IsInvalid
        If proJ.IsInvalid Then
            DbgBox(proJ.Errors.Count)
        End If
        If EditProj Is Nothing Then EditProj = proJ.Clone()
        Cover = proJ.Info.Cover
        tPicNext.Visible = proJ.Info.Images.Count > 1
        tPicPrev.Visible = proJ.Info.Images.Count > 1
        TextName.Text = proJ.Info.Name
        TextAuthor.Text = proJ.Info.Author
        TextSeq.Text = proJ.Info.Sequence
        TextSeqN.Text = proJ.Info.SequenceIndex
        CheckBox1.Checked = proJ.Stat.dialAnFlag
        CheckBox2.Checked = proJ.Stat.dictFlag
        CheckBox3.Checked = proJ.Stat.dictNum
        CheckBox4.Checked = proJ.Stat.DictNumR
        CheckBox5.Checked = proJ.Stat.BiLang
        fillList()
        UpdateChapterButtons()
        txtUpdTimer.Enabled = True
        unch = True
        ClearUndo()
        UpdOutFolder()
    End Sub

#End Region
#Region "Стандартные обработчики"
    Private Sub frmImport_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Hands control back to the main form to open whatever is still queued.
        frmWrite.OpenQueued()
    End Sub
    Private Sub frmImport_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The window is brought to its normal state first, so the form settings are saved from the
        ' normal window.
        Me.WindowState = FormWindowState.Normal
        SettingsContainer.Settings.Forms.frmImport.Save(Me)
        SettingsContainer.Settings.Import.DialogAn = CheckBox1.Checked
        SettingsContainer.Settings.Import.Dict = CheckBox2.Checked
        SettingsContainer.Settings.Import.DictNum = CheckBox3.Checked
        SettingsContainer.Settings.Import.DictNumRoman = CheckBox4.Checked
        SettingsContainer.Settings.Import.TBmode = TBmode
    End Sub
    Private Sub OrderSummaryDetails_MouseMove(sender As Object, e As MouseEventArgs) Handles SearchTable.MouseMove
        ' Shows tooltips for disabled controls in the table, since a disabled control gets no
        ' mouse events and shows no tooltip of its own.
        Dim pt As Point = e.Location
        ' don't process the message if it's just a wrong move
        If pt = SearchTablePrevMousePosition Then Exit Sub
        ' save the position
        SearchTablePrevMousePosition = pt
        ' get the child control under the mouse at specified point
        Dim ctrl As Control = SearchTable.GetChildAtPoint(pt)
        ' Only disabled children show the hint here, placed just below the control. Over enabled
        ' ones or empty space the tooltip is hidden.
        If (Not ctrl Is Nothing) AndAlso Not ctrl.Enabled Then
            Dim sHint As String = ToolTip1.GetToolTip(ctrl)
            ToolTip1.Show(sHint, ctrl, 0, ctrl.Height)
        Else
            ToolTip1.Hide(Me)
        End If
    End Sub
    Private Sub frmImport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SplitContainer2.Panel1Collapsed = True
        hlp = New kbHelpPopup(Me, "belvinia.help_import.xml", HelpProvider1, ToolTip1, False, HelpPath & "\help_import.xml")
        SettingsContainer.Settings.Forms.frmImport.Apply(Me)
        ToolTip1.SetToolTip(PictureBox1, "Обложка отсутствует")
        PictureBox1.BackgroundImage = PictureBox1.InitialImage
        ' Checks the menu item matching the FB2 notes mode 0–3. The parent item is checked for
        ' modes 1–3 only, and any other value leaves the menus unchanged.
        Select Case SettingsContainer.Settings.Import.FB2Notes
            Case 0
                tMenuFB2Notes0.Checked = True
                tMenuFB2Notes1.Checked = False
                tMenuFB2Notes2.Checked = False
                tMenuFB2Notes3.Checked = False
                tMenuFB2Notes.Checked = False
            Case 1
                tMenuFB2Notes0.Checked = False
                tMenuFB2Notes1.Checked = True
                tMenuFB2Notes2.Checked = False
                tMenuFB2Notes3.Checked = False
                tMenuFB2Notes.Checked = True
            Case 2
                tMenuFB2Notes0.Checked = False
                tMenuFB2Notes2.Checked = True
                tMenuFB2Notes1.Checked = False
                tMenuFB2Notes3.Checked = False
                tMenuFB2Notes.Checked = True
            Case 3
                tMenuFB2Notes0.Checked = False
                tMenuFB2Notes1.Checked = False
                tMenuFB2Notes2.Checked = False
                tMenuFB2Notes3.Checked = True
                tMenuFB2Notes.Checked = True
        End Select
        tMenuFB2Annotation.Checked = SettingsContainer.Settings.Import.FB2Annotation
        tMenuFB2Cover.Checked = SettingsContainer.Settings.Import.FB2Cover
        tMenuFB2SplitSub.Checked = SettingsContainer.Settings.Import.FB2SubSection
        tMenuFB2SplitSections.Checked = SettingsContainer.Settings.Import.FB2Section
        TBmode = SettingsContainer.Settings.Import.TBmode
        ' Defaults from the settings are applied only when no unchanged project has already set
        ' these boxes.
        If Not unch Then
            CheckBox1.Checked = SettingsContainer.Settings.Import.DialogAn
            CheckBox2.Checked = SettingsContainer.Settings.Import.Dict
            CheckBox3.Checked = SettingsContainer.Settings.Import.DictNum
            ' Roman dictionary numbering starts enabled only when the bilingual mode is off.
            CheckBox4.Checked = SettingsContainer.Settings.Import.DictNumRoman _
                    And Not SettingsContainer.Settings.TTS.BiLang.Enabled
            CheckBox5.Checked = SettingsContainer.Settings.TTS.BiLang.Enabled
        End If
        ' The add button gets its context menu only while more files are queued.
        If (frmWrite.OpenQ.Count > 0) Then btnAdd.ContextMenuStrip = addMenu Else btnAdd.ContextMenuStrip = Nothing
        CoverDrop = New FileDropHandler
        CoverDrop.DropConrols.Add(PictureBox1)
        CoverDrop.FileTypes = {"jpg", "jpeg", "png", "bmp"}
        CoverDrop.Register()
        TabControl1.TabPages.Remove(TabScripts)
    End Sub
    ''' <summary>
    ''' Rebuilds the block list with each block's name and text length, and a tag that places the
    ''' block within its split group.
    ''' </summary>
    Friend Sub fillList()
        ListView1.Items.Clear()
        Dim i As Long
        For i = 0 To proJ.Blocks.Count - 1
            Dim Text As String = proJ.Blocks.Item(i).Name
            With ListView1.Items.Add(Text)
                .SubItems.Add(proJ.Blocks.Item(i).Text.Length)
                .ToolTipText = Text & vbCrLf & proJ.Blocks.Item(i).SplitPattern
                ' Tag 0 is a block with no split. Otherwise it is 1 for the first part, 3 for the
                ' last and 2 between them. With SubCount 3, indices 0, 1, 2 get tags 1, 2, 3.
                If proJ.Blocks.Item(i).SubCount <= 1 Then .Tag = 0 _
                    Else If proJ.Blocks.Item(i).SubIndex = 0 Then .Tag = 1 _
                    Else If proJ.Blocks.Item(i).SubIndex = proJ.Blocks.Item(i).SubCount - 1 Then .Tag = 3 _
                    Else .Tag = 2
            End With
        Next i
        TabControl1.TabPages.Item(1).Text = "[" & proJ.Blocks.Count & "]"
        ListView1.AutoResizeColumn(1, ColumnHeaderAutoResizeStyle.ColumnContent)
        ' The name column takes the width left after the length column, a scrollbar's width and 6
        ' pixels of margin.
        ListView1.Columns(0).Width = ListView1.Width - ListView1.Columns(1).Width _
                        - SystemInformation.VerticalScrollBarWidth - 6
        If ListView1.Items.Count > 0 Then
            ListView1.Items(0).Selected = True
        End If
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Without Shift, and unless the user confirms dropping the whole queue, the next queued
        ' files are imported. The form stays open at the first one that succeeds.
        If Not My.Computer.Keyboard.ShiftKeyDown AndAlso
            (Not frmWrite.OpenQ.Count > 0 OrElse _
            MessageBox.Show("Отменить импорт всех файлов?", "BelviNia", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes) Then
            While frmWrite.OpenQ.Count > 0
                Dim filename = frmWrite.OpenQ.Dequeue
                Me.Import(filename)
                If Me.ImportSuccess Then Exit Sub
            End While
        Else
            frmWrite.OpenQ.Clear()
        End If
        ' Reached when the queue is cleared, empty or yields no successful import.
        Cancelled = True
        Me.Close()
    End Sub
    Private Sub TextName_Enter(sender As Object, e As EventArgs) Handles TextName.Enter, TextAuthor.Enter, TextSeq.Enter, TextSeqN.Enter
        btnGetHide()
    End Sub
    Private Sub TextName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextName.TextChanged
        unch = False
    End Sub
#End Region
#Region "Обложка"
    Friend ReadOnly Property Projtext As String
        Get
            Return proJ.Blocks.Text
        End Get
    End Property
    ''' <summary>
    ''' Returns True and sends only metadata when the text and analysis flags equal EditProj's, with
    ''' both projects marked ready. This skips the full text processing in AddProj.
    ''' </summary>
    Private Function LightUpdate() As Boolean
        If Silent OrElse EditProj Is Nothing OrElse Not EditProj.Stat.Ready OrElse Not proJ.Stat.Ready _
               OrElse EditProj.Stat.BiLang <> proJ.Stat.BiLang OrElse EditProj.Stat.dialAnFlag <> proJ.Stat.dialAnFlag _
               OrElse EditProj.Stat.dictFlag <> proJ.Stat.dictFlag OrElse EditProj.Stat.dictNum <> proJ.Stat.dictNum _
               OrElse EditProj.Stat.DictNumR <> proJ.Stat.DictNumR OrElse EditProj.Blocks.Count <> proJ.Blocks.Count _
          Then Return False
        ' Texts are compared block by block. Any difference means the text must be processed
        ' again, so False is returned.
        For i As Integer = 0 To EditProj.Blocks.Count - 1
            If EditProj.Blocks.Item(i).Text <> proJ.Blocks.Item(i).Text Then Return False
        Next
        proJ.Info.Cover = Cover
        proJ.Info.Name = TextName.Text
        proJ.Info.Author = TextAuthor.Text
        proJ.Info.Sequence = TextSeq.Text
        Try
            ' Val reads the leading number, so "12abc" gives 12 and a non-number gives 0.
            proJ.Info.SequenceIndex = Val(TextSeqN.Text)
        Catch ex As Exception
            proJ.Info.SequenceIndex = 0
        End Try
        ' The whole project is sent, from the first block through the last.
        proJ.pStartBlock = 0
        proJ.pEndBlock = proJ.Blocks.Count - 1
        frmWrite.UpdProj(proJ.Save)
        Return True
    End Function
    ''' <summary>
    ''' Fires when the current cover object reports a change. Because _cover is handled by events,
    ''' assigning a new object moves this handler to it.
    ''' </summary>
    Private Sub UpdateCover() Handles _cover.Updated
        PictureBox1.Image = _cover.Image
    End Sub
    Friend Property Cover As MemoryImage
        Get
            Return _cover
        End Get
        Set(value As MemoryImage)
            ' Nothing clears the existing cover object instead of replacing it, so Cover keeps
            ' referring to an object.
            If value Is Nothing Then
                _cover.Clear()
            Else
                _cover = value
            End If
            PictureBox1.Image = _cover.Image
        End Set
    End Property
#End Region
#Region "Другие обработчики"
    Private Sub AddProj()
        ' The edit toggle is turned off while the project is sent and restored afterwards on both
        ' paths.
        Dim e As Boolean = tEdit.Checked
        tEdit.Checked = False
        If Not Silent Then
            proJ.Info.Cover = Cover
            proJ.Info.Name = TextName.Text
            proJ.Info.Author = TextAuthor.Text
            proJ.Info.Sequence = TextSeq.Text
            Try
                proJ.Info.SequenceIndex = Val(TextSeqN.Text)
            Catch ex As Exception
                proJ.Info.SequenceIndex = 0
            End Try
        End If
        ' Flags are copied before LightUpdate so that its comparison sees the user's current
        ' choices.
        proJ.Stat.dialAnFlag = CheckBox1.Checked
        proJ.Stat.dictFlag = CheckBox2.Checked
        proJ.Stat.dictNum = CheckBox3.Checked
        proJ.Stat.DictNumR = CheckBox4.Checked
        proJ.Stat.BiLang = CheckBox5.Checked
        If LightUpdate() Then
            tEdit.Checked = e
            Exit Sub
        End If
        For i = 0 To proJ.Blocks.Count - 1
            proJ.Blocks.Item(i).Text = Regex.Replace(proJ.Blocks.Item(i).Text, "[\uFE58\uFE63\uFF0D]", "-")
            proJ.Blocks.Item(i).Text = Regex.Replace(proJ.Blocks.Item(i).Text, "[\x00-\x08]|[\x0E-\x19]|[\uD800-\uFFFF]", "")
            ' Full update path: texts are cleaned as in Import, prompts are dropped and line
            ' breaks are stripped from block names.
            proJ.Blocks.Item(i).Prompt = Nothing
            proJ.Blocks.Item(i).Name = Replace(proJ.Blocks.Item(i).Name, vbCr, "")
            proJ.Blocks.Item(i).Name = Replace(proJ.Blocks.Item(i).Name, vbLf, "")
        Next
        ' The project is marked not ready, which also makes LightUpdate return False until that
        ' state is set again.
        proJ.Stat.Ready = False
        proJ.pStartBlock = 0
        proJ.pEndBlock = proJ.Blocks.Count - 1
        frmWrite.UpdProj(proJ.Save)
        tEdit.Checked = e
    End Sub
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim sb As New StringBuilder()
        ' Block texts are joined with no separator for the dictionary analysis.
        For i = 0 To proJ.Blocks.Count - 1
            sb.Append(proJ.Blocks.Item(i).Text)
        Next
        If frmDicAn.Panel1.Visible Then
            frmDicAn.DictAnalyze(sb.ToString)
        Else
            ' When the analysis panel is not showing, the dictionary editor opens first and owns
            ' the analysis window.
            frmDiced.Show()
            frmDicAn.Show(frmDiced)
            frmDicAn.DictAnalyze(sb.ToString)
        End If
    End Sub
#End Region
    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click, tPicZoom.Click
        ' The cover opens in a modal viewer, with a file name made from the project name, and the
        ' viewer is disposed when closed.
        frmShowPic.LoadPic(Cover, kbStringFunctions.validFileName(proJ.Info.Name))
        frmShowPic.ShowDialog(Me)
        frmShowPic.Dispose()
    End Sub

#Region "Обложка"

    Private Sub PictureBox1_Invalidated(sender As Object, e As System.Windows.Forms.InvalidateEventArgs) Handles PictureBox1.Invalidated
        If Cover.IsEmpty Then
            ToolTip1.SetToolTip(PictureBox1, "Обложка отсутствует")
            PictureBox1.BackgroundImage = PictureBox1.InitialImage
            tPicText.Text = "Обложка отсутствует"
        Else
            ToolTip1.SetToolTip(PictureBox1, "Обложка")
            PictureBox1.BackgroundImage = Nothing
            Dim s As New StringBuilder()
            ' Builds a caption such as "#2 PNG 600x800". An image format other than JPEG, PNG or
            ' BMP adds no format word.
            s.Append("#")
            s.Append(Cover.index)
            s.Append(" ")
            Select Case PictureBox1.Image.RawFormat.Guid
                Case ImageFormat.Jpeg.Guid
                    s.Append("JPEG ")
                Case ImageFormat.Png.Guid
                    s.Append("PNG ")
                Case ImageFormat.Bmp.Guid
                    s.Append("BMP ")
            End Select
            s.Append(PictureBox1.Image.Size.Width & "x" & PictureBox1.Image.Size.Height)
            tPicText.Text = s.ToString
        End If
    End Sub
    Private Sub PictureBox1_MouseEnter(sender As Object, e As EventArgs) Handles PictureBox1.MouseEnter
        ' ShowTpic counts how many of the picture and the tPic panel are under the mouse, so
        ' moving from one to the other keeps tPic visible.
        ShowTpic += 1
        tPic.Visible = True
        Dim map As Bitmap = PicZoom.Image
        Dim gr As Graphics = PictureBox1.CreateGraphics()
        ' Centres the zoom icon. A 200-pixel-wide box and a 32-pixel icon give x = 84.
        Dim x As Integer = Int(PictureBox1.Width / 2 - map.Width / 2)
        Dim y As Integer = Int(PictureBox1.Height / 2 - map.Height / 2)
        ' Draws straight onto the control surface, so the icon lasts only until the next repaint,
        ' such as the Refresh on leave.
        gr.DrawImage(map, x, y)
        gr.Dispose()
    End Sub
    Private Sub PictureBox1_MouseLeave(sender As Object, e As EventArgs) Handles PictureBox1.MouseLeave
        ShowTpic -= 1
        tHideTpic.Start()
        PictureBox1.Refresh()
    End Sub
    Private Sub tPic_MouseEnter(sender As Object, e As EventArgs) Handles tPic.MouseEnter
        ShowTpic += 1
        tPic.Visible = True
    End Sub
    Private Sub tPic_MouseLeave(sender As Object, e As EventArgs) Handles tPic.MouseLeave
        ShowTpic -= 1
        tHideTpic.Start()
    End Sub
    Private Sub tHideTpic_Tick(sender As Object, e As EventArgs) Handles tHideTpic.Tick
        tHideTpic.Enabled = False
        ' Clamps the counter to 0–2 in case enter and leave events arrive unpaired, and hides the
        ' panel only when nothing is hovered.
        If ShowTpic < 0 Then ShowTpic = 0
        If ShowTpic > 2 Then ShowTpic = 2
        If ShowTpic = 0 Then tPic.Visible = False
    End Sub
#End Region
    Private Sub ListView1_AfterLabelEdit(sender As Object, e As LabelEditEventArgs) Handles ListView1.AfterLabelEdit
        ' A null or empty label, which is also what a cancelled edit gives, keeps the old block
        ' name.
        If String.IsNullOrEmpty(e.Label) Then e.CancelEdit = True : Exit Sub
        Try
            ' The block and its tooltip are renamed together. If this fails, the edit is rejected
            ' so the list and the project stay in step.
            proJ.Blocks.Item(e.Item).Name = e.Label
            ListView1.Items.Item(e.Item).ToolTipText = e.Label
        Catch ex As Exception
            e.CancelEdit = True
        End Try
        unch = False
    End Sub
End Class
End Namespace
