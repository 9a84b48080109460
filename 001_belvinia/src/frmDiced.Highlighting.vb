' Part of a dictionary-editor form that switches one dictionary between a virtual list of parsed
' rules and a plain FastColoredTextBox editor, and keeps the two editors' highlighting in step.
' Switching out of text mode parses each line into a ruleElement; switching back rebuilds the text
' from those elements' RuleString. Keyboard shortcuts insert regex tokens into the text editor,
' and moving through its lines sends the current rule's regex to frmDicTest when that form is
' shown. ruleElement converts between "pattern=replacement" lines, with their "#", "$", "\" and
' "//" prefixes, and fields. Appender opens an existing file for adding lines, rewriting it as
' UTF-8 first when needed.
Imports System.Text.RegularExpressions
Imports System.Text
Imports FastColoredTextBoxNS
Imports belvinia.kbTextToSpeech

Namespace belvinia
Partial Friend Class frmDiced
    Inherits Form


    ''' <summary>
    ''' Wraps FastColoredTextBox1's text; the setter returns early on an identical value, so a no-op
    ''' assignment does not reset the caret and scroll position to the top.
    ''' </summary>
    Private Property tbPattern As String
        Get
            Return FastColoredTextBox1.Text
        End Get
        Set(value As String)
            If FastColoredTextBox1.Text = value Then Return
            FastColoredTextBox1.Text = value
            FastColoredTextBox1.SelectionStart = 0
            FastColoredTextBox1.SelectionLength = 0
            FastColoredTextBox1.VerticalScroll.Value = 0
        End Set
    End Property


    ''' <summary>
    ''' Mirrors this check into tHighLight, whose handler mirrors it back; setting a check to the
    ''' value it already has raises no CheckedChanged, so the pair stops after one round.
    ''' </summary>
    Private Sub CheckRegexHL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckRegexHL.CheckedChanged

        tHighLight.Checked = CheckRegexHL.Checked
        If Not CheckRegexHL.Checked Then
            ' The mask has all 16 bits set, so every style index is cleared, not only the
            ' highlighting ones.
            FastColoredTextBox1.ClearStyle(UInt16.MaxValue)
        Else
            ' Calls the delayed text-change handler directly over the whole range, so highlighting
            ' comes back at once instead of after the next edit.
            FastColoredTextBox1_TextChangedDelayed(FastColoredTextBox1, New TextChangedEventArgs(FastColoredTextBox1.Range))
        End If


    End Sub

    Private Sub lERR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lERR.Click
        lERR.Visible = False
    End Sub

    Private Sub tHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tHelp.Click
        Try
            ' Opens the help page from the application folder with its associated program; a
            ' missing file or failed launch is ignored.
            Diagnostics.Process.Start(Application.StartupPath & "\Dic.htm")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CheckRegexHL_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CheckRegexHL.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' A right-click opens the highlighter's settings, reapplies them to the whole text and
            ' stores the resulting settings string.
            RegexHL.Configure(Me)
            FastColoredTextBox1_TextChangedDelayed(FastColoredTextBox1, New TextChangedEventArgs(FastColoredTextBox1.Range))
            SettingsContainer.Settings.DicEd.HlPattern = RegexHL.SettingString

        End If
    End Sub




    Private Sub HLDicTest(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckComment.CheckedChanged

        If frmDicTest.Visible Then
            If CheckComment.Checked Then
                ' While the comment check is on, the test form gets no highlight regex.
                frmDicTest.HLregex = Nothing
            ElseIf CheckRegEx.Checked Then
                frmDicTest.HLregex = frmDicTest.HLregex
            Else
                frmDicTest.HLregex = frmDicTest.HLregex
            End If
        End If
    End Sub

    Private Sub FastColoredTextBox1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FastColoredTextBox1.Load

    End Sub

#Region "Dicedit"




    Private Sub tTextMode_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tTextMode.CheckedChanged


        ' Toolbar items that only apply to the list view; they are shown in list mode and hidden
        ' in text mode.
        Dim cs As ToolStripItem() = New ToolStripItem() {tSort, tMultiSelect, tDel, tSendTo, ToolMetaD, tRoots, ToolStripSeparator4}

        ' Leaving text mode: every non-blank line becomes a ruleElement added to both dicEdB and
        ' dicEd, and index is its position in dicEdB; blank lines parse to Nothing and are
        ' dropped, so "a=b", "", "//x" gives two rules with indices 0 and 1.
        If Not tTextMode.Checked And DicTb.Visible Then

            dicEdB.Clear()
            dicEd.Clear()

            ' Every parsed rule is stamped with the full path of the dictionary chosen in
            ' comboDic.
            Dim dicPath As String = IO.Path.Combine(kbDataFolder.appPath, "Dic", comboDic.Text)
            For Each line As String In DicTb.Lines

                Dim r As ruleElement = ruleElement.Parse(line)
                If r IsNot Nothing Then
                    r.DicFile = dicPath
                    r.index = dicEdB.Count
                    dicEdB.Add(r)
                    dicEd.Add(r)
                End If
            Next
            DicTb.Visible = False
            dicList.Visible = True
            SplitContainer2.Panel2Collapsed = False
            For Each ctl As ToolStripItem In cs
                ctl.Enabled = True
                ctl.Visible = True
            Next
            tHighLight.Visible = False


            ' The list is virtual, so only its item count is set here.
            dicList.VirtualListSize = dicEd.Count
            tFilterCount.Text = dicEdB.Count
            filterDelayTimer.Enabled = True


        ElseIf dicList.Visible Then

            ' Entering text mode: the virtual list is emptied before the text is rebuilt, one
            ' RuleString per line, from dicEdB (not dicEd).
            dicList.VirtualListSize = 0
            DicTb.BeginUpdate()
            ' Suppresses the text-change handlers while the text is replaced, so regenerating it
            ' does not report the dictionary as changed; cleared again at the end of this branch.
            DicTBPreventunsaved = True
            DicTb.Clear()
            Dim sb As New StringBuilder
            For Each r As ruleElement In dicEdB
                sb.AppendLine(r.RuleString)
            Next
            DicTb.ClearUndo()
            DicTb.Text = sb.ToString
            DicTb.EndUpdate()
            DicTb.Refresh()
            dicList.Visible = False
            DicTb.Visible = True
            SplitContainer2.Panel2Collapsed = True
            For Each ctl As ToolStripItem In cs
                ctl.Enabled = False
                ctl.Visible = False
            Next
            tHighLight.Visible = True
            tFilterCount.Text = DicTb.Lines.Count
            filterDelayTimer.Enabled = True
            DicTBPreventunsaved = False

        End If


    End Sub

#End Region

    Private Sub tTextMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tTextMode.Click

    End Sub

#Region "DicText"

    Private Sub DicTb_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DicTb.KeyDown
        ' Every key starts out marked handled; each shortcut below inserts its token over the
        ' selection and returns, and only keys that match none fall through to the reset at the
        ' end for normal processing.
        e.Handled = True
        e.SuppressKeyPress = True
        If e.KeyData = (Keys.Control Or Keys.OemPipe) Then
            DicTb.SelectedText = "|" : Return
        ElseIf e.KeyData = (Keys.Control Or Keys.I) Then
            DicTb.SelectedText = "(?i)" : Return
        ElseIf e.KeyData = (Keys.Control Or Keys.Shift Or Keys.I) Then
            DicTb.SelectedText = "(?-i)" : Return
        ElseIf e.KeyData = (Keys.Control Or Keys.D6) Then
            DicTb.SelectedText = "^" : Return
        ElseIf e.KeyData = (Keys.Control Or Keys.D4) Then
            DicTb.SelectedText = "$" : Return
        ElseIf e.KeyData = (Keys.Control Or Keys.D7) Then
            DicTb.SelectedText = "&" : Return

        ElseIf e.KeyData = (Keys.Control Or Keys.B) Then
            DicTb.SelectedText = "\b" : Return
        ElseIf e.KeyData = (Keys.Control Or Keys.Shift Or Keys.B) Then
            DicTb.SelectedText = "\B" : Return
        ElseIf e.KeyData = (Keys.Control Or Keys.OemOpenBrackets) Then
            ' At the end of the text (caret on or after the last character) a bracket pair is
            ' inserted and the caret stepped back one; e.g. in "ab" with the caret at 2, "[]" goes
            ' in and the caret lands at 3, between the brackets.
            If DicTb.SelectionStart >= DicTb.Text.Length - 1 Then
                DicTb.SelectedText = "[]"
                DicTb.SelectionStart -= 1
            Else
                DicTb.SelectedText = "["
            End If
            Return
        ElseIf e.KeyData = (Keys.Control Or Keys.OemCloseBrackets) Then
            DicTb.SelectedText = "]" : Return
        ElseIf e.KeyData = (Keys.Control Or Keys.Shift Or Keys.OemOpenBrackets) Then
            If DicTb.SelectionStart >= DicTb.Text.Length - 1 Then
                DicTb.SelectedText = "{}"
                DicTb.SelectionStart -= 1
            Else
                DicTb.SelectedText = "{"
            End If
            Return

        ElseIf e.KeyData = (Keys.Control Or Keys.Shift Or Keys.OemCloseBrackets) Then
            DicTb.SelectedText = "}" : Return
        ElseIf e.KeyData = (Keys.Control Or Keys.Oemcomma) Or e.KeyData = Keys.Insert Then
            DicTb.SelectedText = "<" : Return
        ElseIf e.KeyData = (Keys.Control Or Keys.OemPeriod) Or e.KeyData = (Keys.Alt Or Keys.Insert) Then
            DicTb.SelectedText = ">" : Return

        ElseIf e.KeyData = (Keys.Control Or Keys.C) Or e.KeyData = (Keys.Control Or Keys.Insert) Then
            DicTBCopy() : Return
        ElseIf e.KeyData = (Keys.Control Or Keys.X) Or e.KeyData = (Keys.Shift Or Keys.Delete) Then
            DicTBCut() : Return
        ElseIf e.KeyData = (Keys.Control Or Keys.Space) Then
            If DicTb.SelectionLength > 0 Then
                kbTextToSpeech.SpeakTest.Speak(DicTb.SelectedText)
            Else
                Dim line As String = DicTb.Lines(DicTb.Selection.Start.iLine)
                Dim r As ruleElement = Nothing
                If ruleElement.TryParse(line, r) Then
                    If r.Replacement.Length > 0 Then kbTextToSpeech.SpeakTest.Speak(r.Replacement)
                End If
            End If
            Return
        ElseIf e.KeyData = (Keys.Control Or Keys.D3) Then
            DicTb.SelectedText = "#" : Return
        End If
        e.Handled = False
        e.SuppressKeyPress = False
    End Sub

    Private Sub DicTb_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DicTb.Load

    End Sub

    Private Sub DicTb_TextChanged(ByVal sender As System.Object, ByVal e As FastColoredTextBoxNS.TextChangedEventArgs) Handles DicTb.TextChanged
        ' Only user edits reach DicChanged; text rebuilt by tTextMode_CheckedChanged is skipped
        ' through DicTBPreventunsaved.
        If DicTBPreventunsaved Then Exit Sub
        DicChanged(comboDic.Text)

    End Sub

    Private Sub DicTb_SelectionChangedDelayed(ByVal sender As Object, ByVal e As System.EventArgs) Handles DicTb.SelectionChangedDelayed

        If frmDicTest.Visible Then

            Dim startline As Integer = DicTb.Selection.Start.iLine
            ' Works only for a single-line selection and only when the line differs from
            ' DicTBPrevLine, so moving within one line does not rebuild the test regex.
            If startline = DicTb.Selection.End.iLine AndAlso DicTb.Selection.Start.iLine <> DicTBPrevLine Then
                DicTBPrevLine = DicTb.Selection.Start.iLine
                DicTBHLtest()

            End If

        End If
    End Sub

    ''' <summary>
    ''' Sends the current line's regex to the test form; blank and comment lines leave the previous
    ''' HLregex in place, and an invalid pattern clears it and shows the parse error as a tooltip.
    ''' </summary>
    Private Sub DicTBHLtest()
        Dim RR As ruleElement = ruleElement.Parse(DicTb.Lines(DicTb.Selection.Start.iLine))
        If RR Is Nothing OrElse RR.IsComment Then Exit Sub
        Try


            frmDicTest.HLregex = New Regex(RR.PatternRegex)

        Catch ex As Exception
            frmDicTest.HLregex = Nothing
            DicTb.ToolTip.Show(ex.Message, Me)
        End Try
    End Sub

    Private Sub DicTb_TextChangedDelayed(ByVal sender As System.Object, ByVal e As FastColoredTextBoxNS.TextChangedEventArgs) Handles DicTb.TextChangedDelayed
        If DicTBPreventunsaved Then Exit Sub
        ' Unlike the selection handler this ignores DicTBPrevLine, so edits inside the same line
        ' still refresh the test regex.
        If frmDicTest.Visible Then
            Dim startline As Integer = DicTb.Selection.Start.iLine
            If startline = DicTb.Selection.End.iLine Then
                DicTBHLtest()
            End If

        End If
    End Sub

    Private Sub DicTb_VisibleRangeChangedDelayed(ByVal sender As Object, ByVal e As System.EventArgs) Handles DicTb.VisibleRangeChangedDelayed
        ' Syntax highlighting covers only the visible range, bounding its cost on large
        ' dictionaries; the tbRegex match style is applied whether or not tHighLight is on.
        If tHighLight.Checked Then DicHL.HighlightSyntax(DicTb.VisibleRange)
        If tbRegex IsNot Nothing Then
            DicTb.VisibleRange.SetStyle(tbMatchstyle, tbRegex)
        End If

    End Sub

#End Region

    Private Sub tFont1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tFont1.Click

        Dim FontDialog2 As New FontDialog
        ' Changes only the list font, and unlike tFont2 it is not written to the settings.
        FontDialog2.Font = dicList.Font

        If (FontDialog2.ShowDialog = DialogResult.OK) Then
            dicList.Font = FontDialog2.Font

        End If

    End Sub

    Private Sub tFont2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tFont2.Click

        Dim FontDialog2 As New FontDialog
        FontDialog2.Font = FastColoredTextBox1.Font

        ' Both editors share one fixed-pitch font; the settings keep a clone rather than the
        ' dialog's own Font object.
        FontDialog2.FixedPitchOnly = True

        If (FontDialog2.ShowDialog = DialogResult.OK) Then
            FastColoredTextBox1.Font = FontDialog2.Font
            DicTb.Font = FontDialog2.Font
            SettingsContainer.Settings.DicEd.Font2 = DirectCast(FontDialog2.Font.Clone, Font)
        End If

    End Sub

    Private Sub tHighLight_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tHighLight.CheckedChanged
        ' Mirrors into CheckRegexHL; when off, all styles are cleared from DicTb, and when on, the
        ' visible range is re-highlighted at once.
        CheckRegexHL.Checked = tHighLight.Checked
        If DicTb.Visible Then
            If Not tHighLight.Checked Then

                DicTb.ClearStyle(UInt16.MaxValue)
            Else
                DicTb_VisibleRangeChangedDelayed(DicTb, New System.EventArgs)
            End If

        End If

    End Sub

    Private Sub tHighLight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tHighLight.Click

    End Sub

    Private Sub tHighLight_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tHighLight.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' A right-click configures the text-mode highlighter, reapplies it and stores its
            ' settings string.
            DicHL.Configure(Me)
            DicTb_VisibleRangeChangedDelayed(DicTb, New System.EventArgs)
            SettingsContainer.Settings.DicEd.HlTextMode = DicHL.SettingString

        End If
    End Sub

    Private Sub SplitContainer2_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer2.SplitterMoved
        userSplit2 = True
    End Sub

    Private Sub cPatternAutoSize_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cPatternAutoSize.CheckedChanged
        cPatternAutoSize.ImageKey = If(cPatternAutoSize.Checked, "size_height_16_checked.png", "size_height_16.png")

    End Sub

    ''' <summary>
    ''' One line of a dictionary file. IsComment marks lines that are not active rules, RuleType
    ''' says how Pattern is read, and PatternRegex is the regex sent to the test form.
    ''' </summary>
    Friend Class ruleElement

        Public IsComment As Boolean = False
        Public Pattern As String
        Public Replacement As String
        Public CaseSens As Boolean
        Public index As Integer
        Public PatternRegex As String
        Public DicFile As String
        Public RuleType As RuleElementType

        ''' <summary>
        ''' The first group is greedy, so the split is at the last "=": "a=b=c" gives pattern "a=b"
        ''' and replacement "c", "a=" gives an empty replacement, and "=b" does not match because
        ''' the pattern needs one character.
        ''' </summary>
        Friend Shared Ruleparser As New Regex("^(.+)=(.+)?$")

        ''' <summary>
        ''' Text of the line when written commented out, keeping the rule's own prefix after "//"
        ''' and adding "=Replacement" only when a replacement exists.
        ''' </summary>
        Public ReadOnly Property Comment() As String
            Get
                Dim result As String
                If RuleType = RuleElementType.RegEx Then
                    result = "//#" & Pattern
                ElseIf RuleType = RuleElementType.Simple Then
                    If CaseSens Then
                        result = "//$" & Pattern
                    Else
                        If Pattern.StartsWith("#") Then
                            result = "//\" & Pattern
                        Else
                            result = "//" & Pattern

                        End If
                    End If
                Else
                    result = "//" & Pattern

                End If
                If Not String.IsNullOrEmpty(Replacement) Then

                    result &= "=" & Replacement
                End If

                Return result
            End Get
        End Property

        ''' <summary>
        ''' Inverse of Parse: a case-insensitive simple pattern starting with "#" gets a "\" so it
        ''' does not read back as a regex; Pattern "#5" with Replacement "x" gives "\#5=x", which
        ''' Parse turns back into "#5".
        ''' </summary>
        Public ReadOnly Property RuleString() As String
            Get
                If IsComment Then
                    Return Comment
                ElseIf RuleType = RuleElementType.RegEx Then
                    Return "#" & Pattern & "=" & Replacement
                ElseIf RuleType = RuleElementType.Simple Then
                    If CaseSens Then
                        Return "$" & Pattern & "=" & Replacement
                    Else
                        If Pattern.StartsWith("#") Then
                            Return "\" & Pattern & "=" & Replacement
                        Else
                            Return Pattern & "=" & Replacement
                        End If
                    End If
                Else
                    Return ""
                End If
            End Get
        End Property

        ''' <summary>
        ''' Fails only for blank or whitespace input, and then leaves r untouched.
        ''' </summary>
        Friend Shared Function TryParse(ByVal RuleString As String, ByRef r As ruleElement) As Boolean
            Dim p As ruleElement = Parse(RuleString)
            If p Is Nothing Then Return False
            r = p
            Return True
        End Function

        ''' <summary>
        ''' Blank input gives Nothing; anything else gives an element. A "//" prefix makes a comment
        ''' of type Com; a non-comment line without "pattern=replacement" is also flagged as a
        ''' comment but keeps the default Simple type, so "hello" is written back as "//hello".
        ''' </summary>
        Friend Shared Function Parse(ByVal RuleString As String) As ruleElement
            If String.IsNullOrWhiteSpace(RuleString) Then Return Nothing
            Dim R As New ruleElement
            If RuleString.StartsWith("//") Then RuleString = RuleString.Substring(2) : R.IsComment = True
            Dim m As Match = Ruleparser.Match(RuleString)
            If Not R.IsComment And m.Success Then
                R.Pattern = m.Groups(1).Value
                R.Replacement = IIf(m.Groups(2).Success, m.Groups(2).Value, "")

                ' A lone "#" is not a regex marker and stays a simple pattern "#"; for regex rules
                ' the pattern is used unchanged as PatternRegex.
                If R.Pattern.StartsWith("#") And R.Pattern.Length > 1 Then
                    R.Pattern = R.Pattern.Substring(1)
                    R.CaseSens = False
                    R.RuleType = RuleElementType.RegEx
                    R.PatternRegex = R.Pattern
                Else
                    ' A leading backslash escapes "#" or a second backslash; after this a pattern
                    ' starting with "#" is not rechecked as a regex.
                    If R.Pattern.StartsWith("\#") Then R.Pattern = R.Pattern.Substring(1)
                    If R.Pattern.StartsWith("\\") Then R.Pattern = R.Pattern.Substring(1)

                    ' "$Foo=bar" gives a case-sensitive simple rule with Pattern "Foo"; a lone "$"
                    ' stays a literal pattern.
                    If R.Pattern.StartsWith("$") And R.Pattern.Length > 1 Then
                        R.CaseSens = True
                        R.Pattern = R.Pattern.Substring(1)
                    Else
                        R.CaseSens = False
                    End If

                    R.PatternRegex = DicFunctions.PatternToRegEx(R.Pattern, -1, False)
                    R.RuleType = RuleElementType.Simple

                End If

            ElseIf R.IsComment Then
                R.Pattern = RuleString
                R.Replacement = String.Empty
                R.RuleType = RuleElementType.Com
            Else
                R.Pattern = RuleString
                R.Replacement = String.Empty
                R.IsComment = True
            End If
            Return R
        End Function

        ''' <summary>
        ''' Same prefixes as RuleString without the "=Replacement" part, except that comments still
        ''' return their full Comment text.
        ''' </summary>
        Public ReadOnly Property rawPatternString() As String
            Get
                If IsComment Then
                    Return Comment
                ElseIf RuleType = RuleElementType.RegEx Then
                    Return "#" & Pattern
                ElseIf RuleType = RuleElementType.Simple Then
                    If CaseSens Then
                        Return "$" & Pattern
                    Else
                        If Pattern.StartsWith("#") Then
                            Return "\" & Pattern
                        Else
                            Return Pattern
                        End If
                    End If
                Else
                    Return ""
                End If
            End Get
        End Property

        ''' <summary>
        ''' SearchIn 0 searches the pattern, 1 the replacement, and any other value the whole rule
        ''' line.
        ''' </summary>
        Public ReadOnly Property SearchString() As String
            Get
                If SettingsContainer.Settings.DicEd.SearchIn = 0 Then
                    Return Pattern
                ElseIf SettingsContainer.Settings.DicEd.SearchIn = 1 Then
                    Return Replacement
                Else
                    Return RuleString
                End If
            End Get
        End Property

        ''' <summary>
        ''' Simple is 0, so it is the type an element has until Parse assigns another one.
        ''' </summary>
        Public Enum RuleElementType
            Simple = 0
            RegEx = 1
            Com = 3
        End Enum

    End Class

    ''' <summary>
    ''' Keeps a file open for adding lines, always writing UTF-8; construction fails if the file
    ''' does not exist.
    ''' </summary>
    Private Class Appender

        Private str As IO.Stream
        Private w As IO.StreamWriter

        Public Sub New(ByVal Filename As String)
            str = New IO.FileStream(Filename, IO.FileMode.Open, IO.FileAccess.ReadWrite)
            Dim r As New IO.StreamReader(str, System.Text.Encoding.Default, True)
            ' Reading one character makes the reader check for a byte-order mark before
            ' CurrentEncoding is compared.
            r.Read()
            If r.CurrentEncoding Is System.Text.Encoding.UTF8 Then
                ' An existing UTF-8 file is appended to in place; the writer starts mid-stream, so
                ' no second byte-order mark is written, and the leading newline keeps new lines
                ' off the file's last line.
                str.Seek(0, IO.SeekOrigin.End)
                w = New IO.StreamWriter(str, System.Text.Encoding.UTF8)
                w.WriteLine()
            Else
                ' Any other file is re-read from the start in the detected encoding, recreated and
                ' written back as UTF-8, so later appends share one encoding.
                str.Seek(0, IO.SeekOrigin.Begin)
                r.DiscardBufferedData()
                Dim content As String = r.ReadToEnd()
                r.Close()
                str.Close()
                str = New IO.FileStream(Filename, IO.FileMode.Create, IO.FileAccess.Write)
                w = New IO.StreamWriter(str, System.Text.Encoding.UTF8)
                w.WriteLine(content)
            End If
        End Sub

        Friend Sub AppendLine(ByVal t As String)
            w.WriteLine(t)
        End Sub

        Friend Sub Close()
            ' The writer is closed first so its buffered text is flushed before the stream closes.
            w.Close()
            str.Close()

        End Sub

    End Class

    Private Structure DicFilesElements
        Dim filename As String
        Dim Enabled As Boolean

    End Structure

End Class
End Namespace
