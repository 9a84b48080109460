' Handles the import window's toolbar, menu and list events: it opens, saves, deletes and cycles
' the cover image, toggles HTML and FB2 import options, chooses the output folder, splits the book
' into chapters from saved settings, owner-draws the chapter list as a tree, and replaces search
' matches in the editor. The handlers share the form's project proJ, the Cover object and the flag
' unch, which is set to False after each change to the project. Undo keeps two stacks: UndoT holds
' editor snapshots and UndoP holds project clones. Which stack is used depends on tEdit.Checked,
' so SnapUndo must run before a change so that undo can restore the earlier state.
Imports FastColoredTextBoxNS
Imports System.Drawing.Drawing2D
Imports System.Text.RegularExpressions
Imports belvinia.kbStringFunctions

Namespace belvinia
Partial Friend Class frmImport
    Inherits System.Windows.Forms.Form

#Region "History events"
    ''' <summary>
    ''' Holds a copy of the editor text and its selection. SnapUndo pushes it onto UndoT in edit
    ''' mode, and btnReplaceUndo_Click restores all three fields so the caret goes back to where the
    ''' edit started.
    ''' </summary>
    Private Class EditSnap
        Public Text As String
        Public SelectionIndex As Integer
        Public SelectionLength As Integer
    End Class
#End Region

#Region "Cover buttons events"
    ''' <summary>
    ''' Loads the chosen image into Cover and sets unch to False so the project counts as modified.
    ''' </summary>
    Private Sub tPicOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tPicOpen.Click
        Dim OpenFileDialog1 As New OpenFileDialog
        OpenFileDialog1.Filter = "Изображения (*.jpg;*.jpeg;*.png;*.bmp)|*.jpg;*.jpeg;*.png;*.bmp"
        With OpenFileDialog1
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                Cover.LoadFile(.FileName, True)
                unch = False
            End If
        End With
    End Sub

    ''' <summary>
    ''' Writes the stored cover bytes to disk unchanged, with no re-encoding. The dialog filter
    ''' matches the image's raw format, so a JPEG cover can only be saved as .jpg. For a format
    ''' outside these three the filter stays empty.
    ''' </summary>
    Private Sub tPicSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tPicSave.Click
        If Cover.IsEmpty Then Exit Sub
        Dim SaveFileDialog1 As New SaveFileDialog
        Dim iFormat As Drawing.Imaging.ImageFormat = PictureBox1.Image.RawFormat
        Select Case iFormat.Guid
            Case Drawing.Imaging.ImageFormat.Jpeg.Guid : SaveFileDialog1.Filter = "JPEG (*.jpg)|*.jpg"
            Case Drawing.Imaging.ImageFormat.Png.Guid : SaveFileDialog1.Filter = "PNG (*.png)|*.png"
            Case Drawing.Imaging.ImageFormat.Bmp.Guid : SaveFileDialog1.Filter = "Bitmap (*.bmp)|*.bmp"
        End Select
        ' The suggested file name is the book name with characters that are invalid in file names
        ' handled by validFileName.
        SaveFileDialog1.FileName = kbStringFunctions.validFileName(TextName.Text)
        With SaveFileDialog1
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim ofs As New IO.FileStream(.FileName, IO.FileMode.Create, IO.FileAccess.Write)
                ' CopyTo starts from the stream's current position, so the stream is rewound
                ' before the copy. Rewinding again afterwards leaves it at the start for later
                ' readers of Cover.
                Cover.MemoryStream.Seek(0, IO.SeekOrigin.Begin)
                Cover.MemoryStream.CopyTo(ofs)
                Cover.MemoryStream.Seek(0, IO.SeekOrigin.Begin)
                ofs.Close()
            End If
        End With
    End Sub

    Private Sub tPicDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tPicDel.Click
        ' Any exception from the removal is ignored, so the cover is still cleared and the project
        ' marked modified even if removal fails.
        Try
            proJ.Info.Images.Remove(proJ.Info.CoverID)
        Catch ex As Exception
        End Try
        Cover = Nothing
        unch = False
    End Sub
#End Region

#Region "tHTML menu"
    Private Sub tHTML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tHTML.Click
    End Sub
    ''' <summary>
    ''' The click handlers below only flip the settings, so the check marks are refreshed from
    ''' Settings each time the menu opens.
    ''' </summary>
    Private Sub tHTML_DropDownOpening(sender As Object, e As System.EventArgs) Handles tHTML.DropDownOpening
        TMenuHTMLSplitbyheaders.Checked = Settings.Import.HTMLSplitbyheadres
        tMenuHTMLFormat.Checked = Settings.Import.HTMLFromatting
    End Sub

    Private Sub TMenuHTMLSplitbyheaders_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TMenuHTMLSplitbyheaders.Click
        Settings.Import.HTMLSplitbyheadres = Not Settings.Import.HTMLSplitbyheadres
    End Sub


    Private Sub tMenuHTMLFormat_Click(sender As System.Object, e As System.EventArgs) Handles tMenuHTMLFormat.Click
        Settings.Import.HTMLFromatting = Not Settings.Import.HTMLFromatting
    End Sub
#End Region

#Region "Chapters edit"
    ''' <summary>
    ''' Joins all blocks back into one: the combined text is read before Clear, then re-added as a
    ''' single block titled with the book name. The list is then refilled and the timer refreshes
    ''' the text.
    ''' </summary>
    Friend Sub tchpClear_Click(sender As System.Object, e As System.EventArgs) Handles tchpClear.Click
        Dim txt As String = proJ.Blocks.Text
        proJ.Blocks.Clear()
        proJ.Blocks.Add(proJ.Info.Name, txt)
        fillList()
        txtUpdTimer.Start()
    End Sub

    Private Sub chpDelete_EnabledChanged(sender As Object, e As System.EventArgs) Handles chpDelete.EnabledChanged
        ' The clear-chapters command follows the delete command's enabled state.
        tchpClear.Enabled = chpDelete.Enabled
    End Sub

#End Region

#Region "Set Output Folder"
    Private Sub OutFolderDefault_Click(sender As System.Object, e As System.EventArgs) Handles OutFolderDefault.Click
        proJ.OutputFolder = ""
        UpdOutFolder()
        unch = False
    End Sub
    ''' <summary>
    ''' Image 11 plus a "default" tooltip is shown when there is no project or no custom folder.
    ''' Otherwise image 12 is shown and the quoted path goes in the tooltip.
    ''' </summary>
    Friend Sub UpdOutFolder()
        If proJ Is Nothing OrElse String.IsNullOrEmpty(proJ.OutputFolder) Then
            btnSetFolder.Image = Me.ImageList1.Images(11)
            ToolTip1.SetToolTip(btnSetFolder, "Каталог назначения аудиокниги" & vbCrLf & "(по умолчанию)")
        Else
            btnSetFolder.Image = Me.ImageList1.Images(12)
            ToolTip1.SetToolTip(btnSetFolder, "Каталог назначения аудиокниги" & vbCrLf & """" & proJ.OutputFolder & """")
        End If
    End Sub

    Private Sub btnSetFolder_Click(sender As System.Object, e As System.EventArgs) Handles btnSetFolder.Click
        If proJ Is Nothing Then Exit Sub

        ' Picks the dialog's start path: the project's custom folder if set, otherwise the project
        ' default if that directory exists, otherwise the global output folder.
        Dim pth As String = Settings.Write.OutputFolder
        If String.IsNullOrEmpty(proJ.OutputFolder) Then
            pth = proJ.DefaultOutput
            If Not IO.Directory.Exists(pth) Then
                pth = Settings.Write.OutputFolder
            End If
        Else
            pth = proJ.OutputFolder
        End If
        Dim dlg As New FolderBrowserDialog
        dlg.SelectedPath = pth
        dlg.ShowNewFolderButton = True
        ' On Cancel the folder stays unchanged, but the button is still refreshed and the project
        ' is still marked modified.
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            proJ.OutputFolder = dlg.SelectedPath
        End If
        UpdOutFolder()
        unch = False
    End Sub
#End Region

#Region "Chapter detection"
    Friend Sub SplitByPatterns(Optional ByVal splitter As kbChapterSplitter = Nothing)
        unch = False

        'Attempts to read the saved settings
        If splitter Is Nothing Then

            splitter = New kbChapterSplitter
            Dim mySettings As String() = Split(Settings.Import.SplitAuto, vbCrLf)
            ' If the setting has fewer than four lines, nothing is split, although unch has
            ' already been set to False.
            If mySettings.Length < 4 Then Exit Sub
            splitter.size = mySettings(0)
            splitter.parts = mySettings(1)
            splitter.minsize = mySettings(2)
            splitter.RegexPatterns.Clear()

            ' Mode 2 always applies the saved patterns. Mode 1 applies them only while the project
            ' has at most one block. Example: mode 1 with three existing blocks sets keep instead,
            ' and the pattern list stays empty. Blank pattern lines are skipped.
            If mySettings(3) = 2 Or (mySettings(3) = 1 And proJ.Blocks.Count <= 1) Then
                For i As Integer = 4 To mySettings.Length - 1
                    If Not String.IsNullOrEmpty(mySettings(i)) Then splitter.Addpattern(mySettings(i), "")
                Next
            Else
                splitter.keep = True
            End If
        End If
        splitter.FindChapters(proJ)
    End Sub
#End Region

#Region "Chapters list"
    Private Sub ListView1_DrawColumnHeader(sender As System.Object, e As System.Windows.Forms.DrawListViewColumnHeaderEventArgs) Handles ListView1.DrawColumnHeader
        e.DrawDefault = True
    End Sub

    ''' <summary>
    ''' Draws only the tree glyph in the item area; the text is drawn in DrawSubItem. Tag 0 is a
    ''' lone bullet. Tag 1 is a bullet with a stub and a line down to the row bottom. Tag 2 is a
    ''' vertical line through the row with a branch. Tag 3 is a line from the top to the middle with
    ''' a branch.
    ''' </summary>
    Private Sub ListView1_DrawItem(sender As System.Object, e As System.Windows.Forms.DrawListViewItemEventArgs) Handles ListView1.DrawItem
        e.DrawDefault = False

        Dim bounds As Rectangle = e.Bounds
        ' The bullet is one third of the row height and starts one sixth down. Example: an
        ' 18-pixel row gives a 6x6 bullet at Top+4, centered at x = Left+4.
        Dim rBullet As New Rectangle(bounds.Left + 1, bounds.Top + bounds.Height / 6 + 1, bounds.Height / 3, bounds.Height / 3)
        ' An odd width is reduced by one so the bullet stays square with an even size.
        If rBullet.Width Mod 2 <> 0 Then
            rBullet.Width -= 1
            rBullet.Height -= 1
        End If
        Dim x As Single = rBullet.Left + rBullet.Width / 2
        Dim y As Single = rBullet.Top + rBullet.Height / 2
        Dim s As Boolean
        If Me.ListView1.Items(e.ItemIndex).Selected Then
            s = True
        End If
        Dim bx As Brush = Brushes.LightGray
        Dim pn As Pen = Pens.Gray
        Dim p1 As New PointF(bounds.Left + 2, bounds.Top + bounds.Height / 2)
        Dim p2 As New PointF(bounds.Left + 12, p1.Y)
        Dim p3 As New PointF(bounds.Left + 2, bounds.Bottom)
        Dim p4 As New PointF(bounds.Left + 2, bounds.Top)

        Select Case e.Item.Tag
            Case 0
                e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
                e.Graphics.FillEllipse(bx, rBullet)
                e.Graphics.DrawEllipse(pn, rBullet)
            Case 1
                ' These lines are drawn before AntiAlias is switched on, so they stay one pixel
                ' sharp. Only the ellipse is smoothed.
                e.Graphics.DrawLine(pn, rBullet.Right, y, rBullet.Right + 3, y)
                e.Graphics.DrawLine(pn, x, rBullet.Bottom, x, bounds.Bottom)
                e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
                e.Graphics.FillEllipse(bx, rBullet)
                e.Graphics.DrawEllipse(pn, rBullet)
            Case 2
                e.Graphics.DrawLine(pn, x, bounds.Top, x, bounds.Bottom)
                e.Graphics.DrawLine(pn, x, y, rBullet.Right + 3, y)
            Case 3
                e.Graphics.DrawLine(pn, x, bounds.Top, x, y)
                e.Graphics.DrawLine(pn, x, y, rBullet.Right + 3, y)
        End Select
    End Sub

    Private Sub ListView1_DrawSubItem(sender As System.Object, e As System.Windows.Forms.DrawListViewSubItemEventArgs) Handles ListView1.DrawSubItem
        e.DrawDefault = False

        Dim oft As Integer = 0
        ' Column 0 text and highlight are shifted right by two thirds of the row height to leave
        ' room for the glyph. Example: an 18-pixel row gives an offset of 12.
        If e.ColumnIndex = 0 Then oft = e.Bounds.Height / 3 * 2
        If Me.ListView1.Items(e.ItemIndex).Selected Then
            e.Graphics.FillRectangle(New SolidBrush(Color.FromKnownColor(KnownColor.Highlight)), e.Bounds.X + oft, e.Bounds.Y, e.Bounds.Width - oft, e.Bounds.Height)
            e.Graphics.DrawString(e.SubItem.Text, e.Item.Font, New SolidBrush(Color.FromKnownColor(KnownColor.HighlightText)), New PointF(e.Bounds.Location.X + oft, e.Bounds.Location.Y))
        Else
            e.Graphics.FillRectangle(New SolidBrush(Color.FromKnownColor(KnownColor.Window)), e.Bounds.X + oft, e.Bounds.Y, e.Bounds.Width - oft, e.Bounds.Height)
            e.Graphics.DrawString(e.SubItem.Text, e.Item.Font, New SolidBrush(Color.FromKnownColor(KnownColor.WindowText)), New PointF(e.Bounds.Location.X + oft, e.Bounds.Location.Y))
        End If
    End Sub
#End Region

#Region "Chapters menu buttons"
    Friend Sub tPicPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tPicPrev.Click
        If proJ.Info.Images.Count = 0 Then Exit Sub
        ' Defaults to the last key, so stepping back from the first image or from an unknown
        ' CoverID wraps to the last. The loop starts at 1 for that reason.
        Dim valIndex As String = proJ.Info.Images.Keys(proJ.Info.Images.Count - 1)
        For i As Integer = 1 To proJ.Info.Images.Count - 1
            If proJ.Info.Images.Keys(i) = proJ.Info.CoverID Then
                valIndex = proJ.Info.Images.Keys(i - 1)
                Exit For
            End If
        Next
        proJ.Info.CoverID = valIndex
        Cover = proJ.Info.Cover
        tPicText.ToolTipText = proJ.Info.CoverID
    End Sub

    Friend Sub tPicNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tPicNext.Click
        If proJ.Info.Images.Count = 0 Then Exit Sub
        ' Defaults to the first key. The loop stops at Count-2, so the last image wraps to the
        ' first, as does an unknown CoverID.
        Dim valIndex As String = proJ.Info.Images.Keys(0)
        For i As Integer = 0 To proJ.Info.Images.Count - 2
            If proJ.Info.Images.Keys(i) = proJ.Info.CoverID Then
                valIndex = proJ.Info.Images.Keys(i + 1)
                Exit For
            End If
        Next
        proJ.Info.CoverID = valIndex
        Cover = proJ.Info.Cover
        tPicText.ToolTipText = proJ.Info.CoverID
    End Sub

    Private Sub tFB2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tFB2.Click

    End Sub

    Private Sub tMenuFB2Cover_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tMenuFB2Cover.Click
    End Sub

    Private Sub tMenuFB2Images_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tMenuFB2Images.Click
        Settings.Import.FB2Pictures = Not Settings.Import.FB2Pictures
    End Sub

    Private Sub txtSearchString_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtSearchString.TextChanged
        ' Any edit to the search string drops the current match, so a later replace does not use a
        ' stale match.
        ResetSearch()
    End Sub
#End Region

#Region "Calculate text length"

    Private Sub tLen_Click(sender As System.Object, e As System.EventArgs) Handles tLen.Click

    End Sub

#End Region

#Region "Search&Replace"
    Private Sub tSearchPanel_Click(sender As System.Object, e As System.EventArgs) Handles tSearchPanel.Click

        SplitContainer2.Panel1Collapsed = Not SplitContainer2.Panel1Collapsed
        tSearchPanel.Checked = Not SplitContainer2.Panel1Collapsed
        ' Replacing is allowed only when TBmode is 2.
        btnReplaceSel.Enabled = TBmode = 2

    End Sub
    ''' <summary>
    ''' One handler serves three buttons. Each replaces the selection and then, depending on the
    ''' sender, either beeps when nothing was selected or searches forward or backward.
    ''' </summary>
    Private Sub btnReplaceSel_Click(sender As System.Object, e As System.EventArgs) Handles btnReplaceSel.Click, btnReplaceSelB.Click, btnReplaceSelF.Click
        If TBmode <> 2 Then Exit Sub
        If bookText.SelectionLength > 0 Then

            ' The snapshot is taken before the text changes so that undo restores the text as it
            ' was before the replacement.
            SnapUndo()
            Dim selindex As Integer = bookText.SelectionStart
            ' With no regex match the replacement text is inserted literally. Otherwise
            ' Match.Result expands substitutions such as $1 from the match. The inserted text is
            ' reselected in both cases.
            If CurrentMatch Is Nothing Then
                bookText.SelectedText = txtReplaceString.Text
                bookText.Select(selindex, txtReplaceString.Text.Length)
            Else
                Dim txn As String = CurrentMatch.Result(txtReplaceString.Text)
                bookText.SelectedText = txn
                bookText.Select(selindex, txn.Length)
            End If
            ResetSearch()
        End If
        If (sender Is btnReplaceSel) And bookText.SelectionLength = 0 Then
            Beep()
        ElseIf sender Is btnReplaceSelF Then
            btnSearchtxt_Click(btnSearchtxt, New System.EventArgs)
        ElseIf sender Is btnReplaceSelB Then
            ' btnSearchtxt_Click is given the back button as sender, which it uses to pick the
            ' search direction.
            btnSearchtxt_Click(btnSearchtxtBack, New System.EventArgs)
        End If
    End Sub

    Private Sub btnReplaceSel_EnabledChanged(sender As Object, e As System.EventArgs) Handles btnReplaceSel.EnabledChanged
        btnReplaceSelB.Enabled = btnReplaceSel.Enabled
        btnReplaceSelF.Enabled = btnReplaceSel.Enabled
    End Sub
#End Region

#Region "Undo"
    Private Sub btnReplaceUndo_Click(sender As System.Object, e As System.EventArgs) Handles btnReplaceUndo.Click
        ' In edit mode with text snapshots, the editor text and selection are restored. If edit
        ' mode is off, or the text stack is empty, a project clone is popped instead and the timer
        ' redraws from it.
        If tEdit.Checked And UndoT.Count > 0 Then
            Dim txt As EditSnap = UndoT.Pop
            bookText.Text = txt.Text
            bookText.SelectionStart = txt.SelectionIndex
            bookText.SelectionLength = txt.SelectionLength
            bookText.ScrollToCaret()
        ElseIf UndoP.Count > 0 Then
            proJ = UndoP.Pop
            txtUpdTimer.Enabled = True
        End If
        CheckUndoAvailable()
    End Sub


    Private Sub SnapUndo()

        ' Edit mode snapshots only the editor. Otherwise the whole project is cloned so that
        ' chapter operations can be undone.
        If tEdit.Checked Then
            Dim spth As New EditSnap
            spth.Text = bookText.Text
            spth.SelectionIndex = bookText.SelectionStart
            spth.SelectionLength = bookText.SelectionLength
            UndoT.Push(spth)
        Else
            UndoP.Push(proJ.Clone)
        End If
        CheckUndoAvailable()
    End Sub

    Private Sub CheckUndoAvailable()
        ' And binds tighter than OrElse, so the button is enabled when the text stack has entries
        ' in edit mode, or when the project stack has any entries. This matches the fallback in
        ' btnReplaceUndo_Click.
        btnReplaceUndo.Enabled = tEdit.Checked And UndoT.Count > 0 OrElse UndoP.Count > 0
    End Sub

    ''' <summary>
    ''' Empties both stacks at once and refreshes the undo button.
    ''' </summary>
    Private Sub ClearUndo()
        UndoT.Clear()
        UndoP.Clear()
        CheckUndoAvailable()
    End Sub
#End Region


    Private Sub tchpSearch_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tchpSearch.EnabledChanged
        ' The caption explains why chapter search is disabled while editing.
        If tchpSearch.Enabled Then
            tchpSearch.Text = "Поиск глав и разделение на блоки"
        Else
            tchpSearch.Text = "Поиск глав и разделение на блоки" & vbCrLf & "(недоступно в режиме редактирования)"
        End If
    End Sub

#Region "wsh script"
    Private Sub tScriptRun_Click(sender As System.Object, e As System.EventArgs) Handles tScriptRun.Click

    End Sub
#End Region

#Region "Formatting"
    Private Sub tMenuFB2Format_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tMenuFB2Format.Click
        Settings.Import.FB2Fromatting = Not Settings.Import.FB2Fromatting
    End Sub
#End Region

    Private Sub UpdateChapterButtons()
        ' All chapter commands need a successful import and edit mode off. Delete, rename and the
        ' tchpConj button also need a selection.
        tchpSearch.Enabled = ImportSuccess And Not tEdit.Checked
        tchpDel.Enabled = ImportSuccess And ListView1.SelectedIndices.Count > 0 And Not tEdit.Checked
        ' AndAlso skips reading SelectedIndices(0) when nothing is selected. tchpConj also stays
        ' disabled when the first selected row is row 0.
        tchpConj.Enabled = ImportSuccess And ListView1.SelectedIndices.Count > 0 AndAlso ListView1.SelectedIndices(0) > 0 And Not tEdit.Checked
        tchpRename.Enabled = ImportSuccess And ListView1.SelectedIndices.Count > 0 And Not tEdit.Checked
    End Sub

End Class
End Namespace
