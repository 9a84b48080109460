Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Namespace belvinia
Partial Friend Class frmDiced
    Inherits Form

    ''' <summary>
    ''' Full path of a dictionary named relative to the Dic folder (as in comboDic, for example
    ''' "names.dic" or "1\pre.dic"); full paths come back unchanged.
    ''' </summary>
    Private Shared Function DicPath(ByVal DicFile As String) As String
        If String.IsNullOrEmpty(DicFile) OrElse Path.IsPathRooted(DicFile) Then Return DicFile
        Return appPath() & "\Dic\" & DicFile
    End Function

    ''' <summary>
    ''' Marks a dictionary as changed, so UnSaved asks about it and ToolSave is enabled.
    ''' </summary>
    Friend Sub DicChanged(ByVal DicFile As String)
        Dim f As String = DicPath(DicFile)
        If String.IsNullOrEmpty(f) Then Exit Sub
        For Each c As String In ChangedFile
            If String.Equals(c, f, StringComparison.OrdinalIgnoreCase) Then ToolSave.Enabled = True : Exit Sub
        Next
        ChangedFile.Add(f)
        ToolSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Writes a dictionary file in UTF-8. With DicFile empty every rule in the editor is written;
    ''' otherwise only the rules that belong to DicFile (all dictionaries are loaded at once in the
    ''' merged view). In text mode the editor's text is the current dictionary.
    ''' </summary>
    Private Sub saveDic(ByVal FileName As String, ByVal DicFile As String)
        Dim target As String = DicPath(FileName)
        If DicTb.Visible AndAlso String.Equals(target, DicPath(comboDic.Text), StringComparison.OrdinalIgnoreCase) Then
            File.WriteAllText(target, DicTb.Text, Encoding.UTF8)
        Else
            Dim key As String = DicPath(DicFile)
            Dim sb As New StringBuilder
            For Each r As ruleElement In dicEdB
                If String.IsNullOrEmpty(key) OrElse String.Equals(DicPath(r.DicFile), key, StringComparison.OrdinalIgnoreCase) Then sb.AppendLine(r.RuleString)
            Next
            File.WriteAllText(target, sb.ToString, Encoding.UTF8)
        End If
    End Sub

    ''' <summary>
    ''' Reads a dictionary file into the editor. Append adds its rules to those already loaded
    ''' (the merged view of all dictionaries, which filters afterwards); otherwise the editor shows
    ''' this dictionary alone.
    ''' </summary>
    Private Sub loadDic(ByVal FileName As String, ByVal Append As Boolean)
        Dim f As String = DicPath(FileName)
        Dim lines As String() = {}
        If File.Exists(f) Then
            Using sr As New StreamReader(f, Encoding.Default, True)
                lines = Split(Replace(sr.ReadToEnd, vbCrLf, vbLf), vbLf)
            End Using
        End If
        If Not Append Then
            dicList.VirtualListSize = 0
            dicEdB.Clear()
            dicEd.Clear()
            rIndex = 0
        End If
        If DicTb.Visible AndAlso Not Append Then
            DicTBPreventunsaved = True
            DicTb.Text = String.Join(vbCrLf, lines)
            DicTb.ClearUndo()
            DicTBPreventunsaved = False
        End If
        For Each line As String In lines
            Dim r As ruleElement = ruleElement.Parse(line)
            If r Is Nothing Then Continue For
            r.DicFile = f
            r.index = dicEdB.Count
            dicEdB.Add(r)
        Next
        If Not Append Then FilterList()
    End Sub

    ''' <summary>
    ''' Lists the active dictionaries in comboDic and opens SelectDic, or the one edited last, or
    ''' the first. False when there is no dictionary to edit.
    ''' </summary>
    Private Function fillDicList(ByVal SelectDic As String) As Boolean
        Dim root As String = TextProcessing.Dictionary.DicConfig.DicFolder()
        comboDic.Items.Clear()
        For Each f As String In TextProcessing.Dictionary.DicConfig.DicFiles(TextProcessing.Dictionary.DicConfig.DicGroup.AllActive)
            comboDic.Items.Add(f.Substring(root.Length + 1))
        Next
        If comboDic.Items.Count = 0 Then
            MessageBox.Show("Нет выбранных словарей." & vbCrLf & "Выберите или создайте словарь.", "BelviNia", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        Dim i As Integer = -1
        If Not String.IsNullOrEmpty(SelectDic) Then i = comboDic.ComboBox.FindStringExact(SelectDic)
        If i < 0 Then i = comboDic.ComboBox.FindStringExact(Settings.DicEd.DicFile)
        If i < 0 Then i = 0
        If comboDic.SelectedIndex = i Then
            loadDic(comboDic.Text, False)
        Else
            comboDic.SelectedIndex = i
        End If
        Return True
    End Function

    ''' <summary>
    ''' Another dictionary chosen: changes to the one open are asked about, then it is loaded.
    ''' In the merged view the box only shows the dictionary of the selected rule.
    ''' </summary>
    Private Sub comboDic_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboDic.SelectedIndexChanged
        If ToolMetaD.Checked OrElse comboDic.SelectedIndex < 0 Then Exit Sub
        UnSaved()
        loadDic(comboDic.Text, False)
        Settings.DicEd.DicFile = comboDic.Text
    End Sub

    ''' <summary>
    ''' Shows the rules that pass the filter bar: the filter text as a regular expression or a
    ''' plain substring (Settings.DicEd.FilterRegEx, FilterICase), searched in the pattern, the
    ''' replacement or the whole rule (SearchIn), inverted by FilterNegative; comments are hidden
    ''' with HideComments. In text mode the matches are highlighted in the text instead and
    ''' MoveTBMatch steps through them.
    ''' </summary>
    Friend Sub FilterList()
        lERR.Visible = False
        Dim ft As String = filterText.Text
        Dim rx As Regex = Nothing
        If ft.Length > 0 Then
            Dim opt As RegexOptions = If(Settings.DicEd.FilterICase, RegexOptions.IgnoreCase, RegexOptions.None)
            Try
                rx = New Regex(If(Settings.DicEd.FilterRegEx, ft, Regex.Escape(ft)), opt)
            Catch ex As ArgumentException
                lERR.Text = ex.Message
                lERR.Visible = True
                rx = Nothing
            End Try
        End If

        If DicTb.Visible Then
            If tbRegex IsNot Nothing Then DicTb.Range.ClearStyle(tbMatchstyle)
            tbRegex = rx
            If rx Is Nothing Then
                tbMatches = Nothing
                tFilterCount.Text = DicTb.Lines.Count
            Else
                tbMatches = rx.Matches(DicTb.Text)
                tFilterCount.Text = tbMatches.Count
            End If
            DicTb_VisibleRangeChangedDelayed(DicTb, New EventArgs)
            Exit Sub
        End If

        dicList.VirtualListSize = 0
        dicEd.Clear()
        For Each r As ruleElement In dicEdB
            If Settings.DicEd.HideComments AndAlso r.IsComment Then Continue For
            If ft.Length > 0 Then
                ' A filter that does not compile shows nothing.
                If rx Is Nothing Then Continue For
                Dim s As String = r.SearchString
                If s Is Nothing Then s = ""
                If rx.IsMatch(s) = Settings.DicEd.FilterNegative Then Continue For
            End If
            dicEd.Add(r)
        Next
        dicList.VirtualListSize = dicEd.Count
        tFilterCount.Text = dicEd.Count
        ' The selected rule stays in view when it passed the filter.
        For i As Integer = 0 To dicEd.Count - 1
            If dicEd(i).index = rIndex Then
                dicList.EnsureVisible(i)
                Exit For
            End If
        Next
        dicList.Invalidate()
    End Sub

    ''' <summary>
    ''' In text mode, selects the next (1) or previous (-1) filter match after the caret, going
    ''' round at the ends.
    ''' </summary>
    Private Sub MoveTBMatch(ByVal Direction As Integer)
        If tbMatches Is Nothing OrElse tbMatches.Count = 0 Then Exit Sub
        Dim pos As Integer = DicTb.SelectionStart
        Dim m As Match = Nothing
        If Direction > 0 Then
            For Each mt As Match In tbMatches
                If mt.Index > pos Then m = mt : Exit For
            Next
            If m Is Nothing Then m = tbMatches(0)
        Else
            For i As Integer = tbMatches.Count - 1 To 0 Step -1
                If tbMatches(i).Index < pos Then m = tbMatches(i) : Exit For
            Next
            If m Is Nothing Then m = tbMatches(tbMatches.Count - 1)
        End If
        DicTb.SelectionStart = m.Index
        DicTb.SelectionLength = m.Length
        DicTb.DoSelectionVisible()
    End Sub

    Private Sub frmDiced_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The window and the editor as frmDiced_FormClosed left them.
        Settings.Forms.frmDiced.Apply(Me)
        dicList.Font = Settings.DicEd.Font
        FastColoredTextBox1.Font = Settings.DicEd.Font2 : DicTb.Font = Settings.DicEd.Font2
        AutoSpeak.Checked = Settings.DicEd.AutoSpeak
        cPatternAutoSize.Checked = Settings.DicEd.PatternAutoSize
        tFilterAutoCopy.Checked = Settings.DicEd.FilterCopy
        If Settings.DicEd.FilterAlign <> FilterAlignment.Top Then ToolStripFilter.Dock = DockStyle.Bottom : dicList.Top = 28
        RegexHL.SettingString = Settings.DicEd.HlPattern : DicHL.SettingString = Settings.DicEd.HlTextMode
        Try
            SplitContainer1.SplitterDistance = CInt(SplitContainer1.Width * Settings.DicEd.PatternResultSplitter)
        Catch ex As ArgumentException
        End Try
        tVoice.DropDown = kbTextToSpeech.SpeakTest.SpeakTestSettingsMenu
        fPresetLoad()
        If Not fillDicList(Settings.DicEd.DicFile) Then BeginInvoke(New MethodInvoker(AddressOf Close))
    End Sub

    Private Sub frmDiced_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        UnSaved()
    End Sub

    Private Sub frmDiced_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Settings.Forms.frmDiced.Save(Me)
        Settings.DicEd.Font = dicList.Font
        Settings.DicEd.PatternAutoSize = cPatternAutoSize.Checked
        Settings.DicEd.PatternResultSplitter = CSng(SplitContainer1.SplitterDistance / Math.Max(1, SplitContainer1.Width))
    End Sub

End Class
End Namespace
