' Test bench for text processing with three modes sharing the same two text boxes: dictionary
' processing, numeric processing, and regular-expression matching. Each mode keeps its own text in
' the buf* fields, which are swapped into the boxes when the mode changes, read from the test
' folder on load and written back on close. pr runs the current mode and fills RichTextBox2 or
' colours matches, while edits restart updTimer so that pr and hl run once after typing pauses.
' SuppressTextChanged is raised around every recolouring pass so that formatting changes do not
' schedule another update. In dictionary mode the rules that touched the text are listed in
' ListView1, and selecting one highlights its source and output spans.
Imports System.Text.RegularExpressions

Namespace belvinia
Friend Class frmDicTest
    ''' <summary>
    ''' Per-mode text: bufD and bufN hold RichTextBox1 for dictionary and numeric mode; bufR holds
    ''' the regex test text (RichTextBox2) and bufRR the pattern (RichTextBox1). Only the active
    ''' mode's text lives in the boxes, so each mode switch first saves the boxes into the outgoing
    ''' mode's buffers.
    ''' </summary>
    Dim bufD, bufN, bufR, bufRR As String
    ''' <summary>
    ''' Processor for dictionary mode; ToolStripButton5 reloads its dictionaries through
    ''' UpdateDictionaries(False).
    ''' </summary>
    Dim dic As New TextProcessing.DebugProcessor(False)
    Dim lwres As userinterface.ListviewColumnResizer
    Dim Prompt As TextProcessing.Prompt
    ''' <summary>
    ''' Times only the ProcessString call, not the rendering that follows it.
    ''' </summary>
    Dim sw As New Stopwatch

    ''' <summary>
    ''' Switches to dictionary mode: saves the outgoing mode's text, loads bufD and reprocesses at
    ''' once, so the output matches the restored input.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tDic.Click
        If tNum.Checked Then
            bufN = RichTextBox1.Text
        ElseIf tRegex.Checked Then
            bufR = RichTextBox2.Text
            bufRR = RichTextBox1.Text
        End If
        RichTextBox1.Text = bufD
        tNum.Checked = False
        tRegex.Checked = False
        tDic.Checked = True
        ' The second panel of SplitContainer2 is shown only in dictionary mode; the other modes
        ' collapse it.
        SplitContainer2.Panel2Collapsed = False
        ToolStripButton5.Enabled = True
        RichTextBox2.ReadOnly = True
        Speak1.Visible = True
        ToolTip1.SetToolTip(RichTextBox1, "Исходный текст для обработки словарями")
        ToolTip1.SetToolTip(RichTextBox2, "Результат обработки")
        pr()
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tNum.Click
        If tDic.Checked Then
            bufD = RichTextBox1.Text
        ElseIf tRegex.Checked Then
            bufR = RichTextBox2.Text
            bufRR = RichTextBox1.Text
        End If
        RichTextBox1.Text = bufN
        tDic.Checked = False
        tRegex.Checked = False
        tNum.Checked = True
        SplitContainer2.Panel2Collapsed = True
        ToolStripButton5.Enabled = True
        RichTextBox2.ReadOnly = True
        Speak1.Visible = True
        ToolTip1.SetToolTip(RichTextBox1, "Исходный текст для обработки")
        ToolTip1.SetToolTip(RichTextBox2, "Результат обработки")
        pr()
    End Sub

    ''' <summary>
    ''' Regex mode turns RichTextBox2 into an editable test text and disables reloading, since there
    ''' are no dictionaries to reload. pr is not called here; assigning RichTextBox1.Text fires
    ''' TextChanged, which schedules the refresh through updTimer.
    ''' </summary>
    Private Sub tRegex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tRegex.Click
        If tDic.Checked Then
            bufD = RichTextBox1.Text
        ElseIf tNum.Checked Then
            bufN = RichTextBox1.Text
        End If
        RichTextBox1.Text = bufRR
        RichTextBox2.Text = bufR
        ToolStripButton5.Enabled = False
        tDic.Checked = False
        tNum.Checked = False
        tRegex.Checked = True
        Speak1.Visible = False
        SplitContainer2.Panel2Collapsed = True
        RichTextBox2.ReadOnly = False
        ToolTip1.SetToolTip(RichTextBox1, "Регулярное выражение")
        ToolTip1.SetToolTip(RichTextBox2, "Текст для проверки")
    End Sub

    ''' <summary>
    ''' Captures the active mode's text and then writes three of the buffers into the test folder.
    ''' Each write has its own Try, so one failing write does not skip the others, and failures are
    ''' ignored. The numeric buffer is not written.
    ''' </summary>
    Private Sub frmDicTest_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If tDic.Checked Then
            bufD = RichTextBox1.Text
        ElseIf tRegex.Checked Then
            bufR = RichTextBox2.Text
            bufRR = RichTextBox1.Text
        ElseIf tNum.Checked Then
            bufN = RichTextBox1.Text
        End If
        Try
            If Not IO.Directory.Exists(appPath("") & "\test") Then
                IO.Directory.CreateDirectory(appPath("") & "\test")
            End If
        Catch ex As Exception

        End Try
        Try
            IO.File.WriteAllText(appPath("") & "\test\testdic.txt", bufD, System.Text.Encoding.UTF8)
        Catch ex As Exception

        End Try
        Try
            IO.File.WriteAllText(appPath("") & "\test\testregex.txt", bufR, System.Text.Encoding.UTF8)
        Catch ex As Exception

        End Try
        Try
            IO.File.WriteAllText(appPath("") & "\test\testregexpattern.txt", bufRR, System.Text.Encoding.UTF8)
        Catch ex As Exception

        End Try
        ' Detaches from kbTextToSpeech.SpeakTest.StatusUpdate so the speech status no longer calls
        ' into this form after it closes.
        RemoveHandler kbTextToSpeech.SpeakTest.StatusUpdate, AddressOf Me.speakupd
    End Sub

    ''' <summary>
    ''' Files are read only when a buffer is still Nothing, so text already held in memory wins over
    ''' the saved copy. Only bufD is put into a box here; the regex buffers wait until regex mode is
    ''' chosen.
    ''' </summary>
    Private Sub frmDicTest_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RichTextBox1.Font = Settings.DicEd.DicTestFont
        RichTextBox2.Font = Settings.DicEd.DicTestFont
        ListView1.Font = Settings.DicEd.DicTestFont
        tAuto.Checked = Settings.DicEd.DicTestAuto
        If IsNothing(bufD) Then
            Try
                bufD = IO.File.ReadAllText(appPath("") & "\test\testdic.txt")
                RichTextBox1.Text = bufD
            Catch ex As Exception
                Exit Try
            End Try
        End If
        If IsNothing(bufR) Then
            Try
                bufR = IO.File.ReadAllText(appPath("") & "\test\testregex.txt")
            Catch ex As Exception
                Exit Try
            End Try
        End If
        If IsNothing(bufRR) Then
            Try
                bufRR = IO.File.ReadAllText(appPath("") & "\test\testregexpattern.txt")
            Catch ex As Exception
                Exit Try
            End Try
        End If
        AddHandler kbTextToSpeech.SpeakTest.StatusUpdate, AddressOf Me.speakupd
        lwres = New userinterface.ListviewColumnResizer(ListView1)
        lwres.Resize(True)
    End Sub
    ''' <summary>
    ''' Runs the checked mode on the current input. Dictionary mode renders the token stream into
    ''' RichTextBox2 and lists the rules it found. Numeric mode replaces RichTextBox2 with the
    ''' converted text. Regex mode colours the matches of the pattern inside RichTextBox2.
    ''' </summary>
    Sub pr()
        ToolStripLabel1.Text = ""
        ToolStripLabel2.Text = ""
        If tDic.Checked Then
            sw.Restart()
            Prompt = dic.ProcessString(RichTextBox1.Text)
            sw.Stop()
            ToolStripLabel2.Text = CStr(Int(sw.ElapsedMilliseconds)) & "ms"
            ListView1.Items.Clear()
            RichTextBox2.Clear()
            ' Resets the insertion formatting so that appended text does not inherit colours from
            ' the previous run.
            RichTextBox2.SelectionFont = RichTextBox2.Font
            RichTextBox2.SelectionColor = RichTextBox2.ForeColor
            Dim repls As New List(Of TextProcessing.Token.DicReplace)
            For Each tok As TextProcessing.Token In Prompt
                Select Case tok.Type
                    Case TextProcessing.Token.TokenType.text
                        ' Invalid text and newline tokens produce no output at all.
                        If tok.IsInvalid Then Continue For
                        RichTextBox2.SelectionFont = RichTextBox2.Font
                        RichTextBox2.SelectionColor = RichTextBox2.ForeColor
                        RichTextBox2.SelectionBackColor = RichTextBox2.BackColor
                        RichTextBox2.AppendText(tok.Cast.Text.re)
                    Case TextProcessing.Token.TokenType.newline
                        If tok.IsInvalid Then Continue For
                        RichTextBox2.AppendText(vbCrLf)
                    Case TextProcessing.Token.TokenType.dicreplace
                        If Not tok.IsInvalid Then
                            RichTextBox2.SelectionFont = RichTextBox2.Font
                            ' Records where the replacement landed in RichTextBox2 as {start,
                            ' length}; ListView1_SelectedIndexChanged reads it back. For example,
                            ' with 10 characters already in the box and a replacement of "abc",
                            ' Tag becomes {10, 3}.
                            tok.Tag = {RichTextBox2.TextLength, tok.Cast.Replace.ReplacementString.Length}
                            RichTextBox2.AppendText(tok.Cast.Replace.ReplacementString)
                        End If
                        ' The rule is collected even for invalid replacements, so rejected rules
                        ' still appear in the list, struck out.
                        Dim rule As TextProcessing.Dictionary.Rule = tok.Cast.DicReplace.Rule
                        If Not rule Is Nothing Then repls.Add(tok)
                End Select
            Next
            ' Orders replacements by source position so that overlapping ones sit next to each
            ' other for the grouping below.
            repls.Sort(Function(x, y) x.Index - y.Index)
            ' grp(i) is a group id equal to the index of the group's first member; grp(0) is 0.
            ' Each item starts its own group and joins the previous group if it overlaps any
            ' member of it, scanning from grp(i-1) to i-1. Example: spans 0–5, 3–8 and 10–12 give
            ' grp = {0, 0, 2}. With no replacements the array is empty and the loop does not run.
            Dim grp(repls.Count - 1) As Integer
            For i As Integer = 1 To repls.Count - 1
                grp(i) = i
                For j As Integer = grp(i - 1) To i - 1
                    If repls(i).OverlapsIncludingInvalid(repls(j)) Then
                        grp(i) = grp(i - 1)
                        Exit For
                    End If
                Next
            Next
            ' Final order: by overlap group, then by ascending rule Preference, then by position.
            ' Competing rules for the same stretch of text therefore appear together, ranked by
            ' preference.
            repls = Enumerable.Range(0, repls.Count).OrderBy(Function(k) grp(k)).ThenBy(Function(k) repls(k).Rule.Preference).ThenBy(Function(k) repls(k).Index).Select(Function(k) repls(k)).ToList()
            For Each rep In repls
                Dim rule As TextProcessing.Dictionary.Rule = rep.Rule
                If Not rule Is Nothing Then
                    Dim ds As String = rule.DicFile
                    Try
                        ' Strips the dictionary folder and its separator to show a relative path.
                        ' If DicFile is shorter than that prefix, Substring throws and the full
                        ' path is kept.
                        ds = ds.Substring(TextProcessing.Dictionary.DicConfig.DicFolder(TextProcessing.Dictionary.DicConfig.DicGroup.Dictionary).Length + 1)
                    Catch ex As Exception

                    End Try
                    Dim lvi As New ListViewItem({CStr(rule.Preference), ds, rule.rawPattern, rule.Result})
                    lvi.Tag = rep
                    ' Struck-out items are rules that matched but were not applied; bold items
                    ' were applied.
                    If rep.IsInvalid Then
                        lvi.Font = New Font(ListView1.Font, FontStyle.Strikeout)
                    Else
                        lvi.Font = New Font(ListView1.Font, FontStyle.Bold)
                    End If
                    ListView1.Items.Add(lvi)
                End If
            Next
        ElseIf tNum.Checked Then
            RichTextBox2.Text = modNumeric.DictNumeric(RichTextBox1.Text)
        ElseIf tRegex.Checked Then
            ' The flag stops the recolouring from re-entering RichTextBox2_TextChanged. The
            ' selection is saved, all colours are reset, matches are painted, and the selection is
            ' restored. An invalid pattern shows the exception message in ToolStripLabel1. An
            ' empty pattern matches at every position with zero length, so the text "abc" reports
            ' 4 matches.
            SuppressTextChanged = True
            Try
                With RichTextBox2
                    Dim pos = .SelectionStart
                    Dim len = .SelectionLength
                    Dim mc As MatchCollection = Regex.Matches(.Text, RichTextBox1.Text)

                    .SelectAll()
                    .SelectionColor = Color.FromKnownColor(KnownColor.WindowText)
                    .SelectionBackColor = Color.FromKnownColor(KnownColor.Window)

                    For Each m As Match In mc
                        .SelectionStart = m.Index
                        .SelectionLength = m.Length
                        .SelectionColor = Color.Red
                        .SelectionBackColor = Color.LightGray
                    Next
                    ToolStripLabel1.Text = "Совпадений: " & mc.Count
                    .ForeColor = Color.FromKnownColor(KnownColor.WindowText)
                    .SelectionStart = pos
                    .SelectionLength = len
                End With
            Catch ex As Exception
                ToolStripLabel1.Text = ex.Message
            End Try
            SuppressTextChanged = False
        End If
    End Sub
    Private Sub RichTextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RichTextBox1.KeyDown
        ' Only Shift+Enter, without Ctrl or Alt, reprocesses, and the key press is swallowed so no
        ' line break is inserted; a plain Enter still types a newline.
        If e.Shift And Not e.Control And Not e.Alt And e.KeyCode = Keys.Enter Then
            pr()
            e.SuppressKeyPress = True
        End If
    End Sub

    ''' <summary>
    ''' Set when the pointer leaves a box and cleared when it enters the box or moves over that
    ''' box's speak button. hideTimer hides a button only if its flag is still set at the tick, so
    ''' the pointer can travel from the box onto the button without the button disappearing.
    ''' </summary>
    Dim Hide1, Hide2 As Boolean
    Private Sub RichTextBox1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox1.MouseEnter
        Speak1.Visible = True
        Hide1 = False
    End Sub

    Private Sub RichTextBox1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox1.MouseLeave
        Hide1 = True
    End Sub

    Private Sub RichTextBox2_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox2.MouseEnter
        Speak2.Visible = True
        Hide2 = False
    End Sub

    Private Sub RichTextBox2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox2.MouseLeave
        Hide2 = True
    End Sub

    Private Sub hideTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hideTimer.Tick
        If Hide1 Then Speak1.Visible = False
        If Hide2 Then Speak2.Visible = False
    End Sub
    Private Sub Speak1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Speak1.MouseMove
        Hide1 = False
    End Sub

    Private Sub Speak2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Speak2.MouseMove
        Hide2 = False
    End Sub

    ''' <summary>
    ''' Acts as a toggle: it stops speech in progress, otherwise it speaks the selection, or the
    ''' whole text if nothing is selected. Empty text does nothing. Focus goes back to the box
    ''' afterwards.
    ''' </summary>
    Private Sub Speak1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Speak1.Click
        If kbTextToSpeech.SpeakTest.Speaking Then
            kbTextToSpeech.SpeakTest.Shutup()
        Else
            If RichTextBox1.SelectedText.Length > 0 Then
                kbTextToSpeech.SpeakTest.Speak(RichTextBox1.SelectedText)
            ElseIf RichTextBox1.Text.Length > 0 Then
                kbTextToSpeech.SpeakTest.Speak(RichTextBox1.Text)
            End If
        End If
        RichTextBox1.Focus()
    End Sub
    Private Sub Speak2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Speak2.Click
        If kbTextToSpeech.SpeakTest.Speaking Then
            kbTextToSpeech.SpeakTest.Shutup()
        Else
            If RichTextBox2.SelectedText.Length > 0 Then
                kbTextToSpeech.SpeakTest.Speak(RichTextBox2.SelectedText)
            ElseIf RichTextBox2.Text.Length > 0 Then
                kbTextToSpeech.SpeakTest.Speak(RichTextBox2.Text)
            End If
        End If
        RichTextBox2.Focus()
    End Sub

    ''' <summary>
    ''' Both speak buttons share one image: index 3 while speaking and index 2 when idle.
    ''' </summary>
    Private Sub speakupd(ByVal speaking As Boolean)
        If speaking Then
            Speak1.Image = ImageList1.Images(3)
            Speak2.Image = ImageList1.Images(3)
        Else
            Speak1.Image = ImageList1.Images(2)
            Speak2.Image = ImageList1.Images(2)
        End If
    End Sub

    ''' <summary>
    ''' Restarting updTimer by disabling and re-enabling it debounces typing: the timer fires only
    ''' after edits pause. Both flags are set, but the tick runs pr only when auto mode is on, while
    ''' hl always runs.
    ''' </summary>
    Private Sub RichTextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox1.TextChanged
        If SuppressTextChanged Then Return
        updPR = True
        updHL = True
        updTimer.Enabled = False
        updTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' The button's image and text describe the layout the next click will switch to.
    ''' </summary>
    Private Sub ToolStripButton3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        If SplitContainer1.Orientation = Orientation.Horizontal Then
            SplitContainer1.Orientation = Orientation.Vertical
            ToolStripButton3.Image = ImageList1.Images(0)
            ToolStripButton3.Text = "Расположить горизонтально"
        Else
            SplitContainer1.Orientation = Orientation.Horizontal
            ToolStripButton3.Image = ImageList1.Images(1)
            ToolStripButton3.Text = "Расположить вертикально"
        End If
    End Sub
    Dim updPR, updHL As Boolean
    ''' <summary>
    ''' One-shot tick. If auto mode is off, updPR stays True, so turning auto mode on later (which
    ''' restarts the timer) runs the pending processing.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles updTimer.Tick
        updTimer.Enabled = False
        If tAuto.Checked And updPR Then
            pr()
            updPR = False
        End If
        If updHL Then
            hl()
            updHL = False
        End If
    End Sub

    ''' <summary>
    ''' In dictionary and numeric mode RichTextBox2 is output written by pr without the suppress
    ''' flag. This guard keeps those writes from scheduling another run.
    ''' </summary>
    Private Sub RichTextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox2.TextChanged
        If SuppressTextChanged Then Return
        If Not tRegex.Checked OrElse Not tAuto.Checked Then Return
        updPR = True
        updHL = True
        updTimer.Enabled = False
        updTimer.Enabled = True
    End Sub

    Private Sub ToolStripButton6_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.ButtonClick
        pr()
    End Sub

    ''' <summary>
    ''' A right click opens the drop-down, while a normal click on the button part runs pr through
    ''' ButtonClick.
    ''' </summary>
    Private Sub ToolStripButton6_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStripButton6.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ToolStripButton6.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Lets other code request a reload, which happens only when auto mode is on. It goes through
    ''' the same handler as the button.
    ''' </summary>
    Friend Sub Upd()
        If tAuto.Checked Then ToolStripButton5_Click(ToolStripButton5, New EventArgs)
    End Sub
    ''' <summary>
    ''' Reloads the data for the active mode and reprocesses. Regex mode does nothing here.
    ''' </summary>
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        If tDic.Checked Then
            dic.UpdateDictionaries(False)
            pr()
        ElseIf tNum.Checked Then
            modNumeric.LoadNDic()
            pr()
        End If
    End Sub

    ''' <summary>
    ''' Loads a file into the active mode's input box, RichTextBox2 in regex mode and RichTextBox1
    ''' otherwise. It reads with Encoding.Default, whereas saving writes UTF-8.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Dim odia As New OpenFileDialog
        With odia
            .Filter = "Текстовый файл (*.txt)|*.txt"
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                If tRegex.Checked Then
                    RichTextBox2.Text = IO.File.ReadAllText(.FileName, System.Text.Encoding.Default)
                Else
                    RichTextBox1.Text = IO.File.ReadAllText(.FileName, System.Text.Encoding.Default)
                End If
            End If
        End With
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Dim sdia As New SaveFileDialog
        With sdia
            .Filter = "Текстовый файл (*.txt)|*.txt"
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                If tRegex.Checked Then
                    IO.File.WriteAllText(.FileName, RichTextBox2.Text, System.Text.Encoding.UTF8)
                Else
                    IO.File.WriteAllText(.FileName, RichTextBox1.Text, System.Text.Encoding.UTF8)
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Persists the choice at once. Enabling auto mode starts the timer so that any pending update
    ''' runs.
    ''' </summary>
    Private Sub tAuto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tAuto.CheckedChanged
        Settings.DicEd.DicTestAuto = tAuto.Checked
        If tAuto.Checked Then updTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' Opens the rule of the double-clicked item in its editor, using the DicReplace token that pr
    ''' stored in the item's Tag. It returns quietly if there is no token or no rule.
    ''' </summary>
    Private Sub ListView1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDoubleClick
        If ListView1.SelectedItems.Count = 0 Then Return
        Dim li = ListView1.SelectedItems(0)

        Dim ds As String = li.SubItems(1).Text
        Dim dic As TextProcessing.Dictionary.Rule
        Dim pattern As String = li.SubItems(2).Text
        If li.Tag Is Nothing Then Return
        Dim tok = TryCast(li.Tag, belvinia.TextProcessing.Token.DicReplace)
        If Not tok Is Nothing Then
            dic = tok.Rule
        Else
            Return
        End If
        If dic Is Nothing Then Return
        dic.ShowInEditor()
    End Sub

    Dim _HLregex As Regex
    Private SuppressTextChanged As Boolean
    ''' <summary>
    ''' Assigning a regex requests highlighting of its matches in RichTextBox1 through the debounce
    ''' timer, not immediately.
    ''' </summary>
    Friend Property HLregex As Regex
        Get
            Return _HLregex
        End Get
        Set(ByVal value As Regex)
            _HLregex = value
            updHL = True
            requestupd()
        End Set
    End Property
    ''' <summary>
    ''' Clears all colouring in RichTextBox1, paints the HLregex matches and restores the caret and
    ''' selection. If matching throws, the regex is dropped so later passes do not repeat the
    ''' failure.
    ''' </summary>
    Private Sub hl()
        SuppressTextChanged = True
        With RichTextBox1
            Dim p = .SelectionStart, l = .SelectionLength
            .SelectAll()
            .SelectionColor = .ForeColor
            .SelectionBackColor = .BackColor
            Try
                If Not _HLregex Is Nothing Then
                    Dim mc As MatchCollection = _HLregex.Matches(.Text)
                    For Each m As Match In mc
                        .Select(m.Index, m.Length)
                        .SelectionColor = Color.Red
                        .SelectionBackColor = Color.LightGray
                    Next
                End If
            Catch ex As Exception
                _HLregex = Nothing
            End Try
            .Select(p, l)
        End With
        SuppressTextChanged = False
        updHL = False
    End Sub

    ''' <summary>
    ''' Stop followed by Start restarts the countdown, giving the same debounce as the TextChanged
    ''' handlers.
    ''' </summary>
    Private Sub requestupd()
        updTimer.Stop()
        updTimer.Start()
    End Sub

    ''' <summary>
    ''' Applies the chosen font to all three views and stores a clone in the settings rather than
    ''' the dialog's own Font instance.
    ''' </summary>
    Private Sub ToolStripButton4_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        Dim fdia As New FontDialog()
        fdia.Font = RichTextBox1.Font
        If fdia.ShowDialog <> Windows.Forms.DialogResult.OK Then Return
        RichTextBox1.Font = fdia.Font
        RichTextBox2.Font = fdia.Font
        ListView1.Font = fdia.Font
        Settings.DicEd.DicTestFont = fdia.Font.Clone
    End Sub

    Private Sub ListView1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseUp

    End Sub
    ''' <summary>
    ''' Highlights the selected rule's source span (Index, Length) in RichTextBox1 and, when pr
    ''' recorded one, its output span in RichTextBox2. Tag is set only for valid replacements, so
    ''' struck-out rules highlight the source only. This also wipes any HLregex colouring until hl
    ''' runs again.
    ''' </summary>
    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged
        If ListView1.SelectedItems.Count <= 0 Then Return
        Dim tok As TextProcessing.Token.DicReplace = TryCast(ListView1.SelectedItems(0).Tag, TextProcessing.Token.DicReplace)
        If tok Is Nothing Then
            Return
        End If
        SuppressTextChanged = True
        RichTextBox1.SelectAll()
        RichTextBox1.SelectionBackColor = RichTextBox1.BackColor
        RichTextBox1.SelectionColor = RichTextBox1.ForeColor
        RichTextBox1.SelectionStart = tok.Index
        RichTextBox1.SelectionLength = tok.Length
        RichTextBox1.SelectionBackColor = Color.LightGray
        RichTextBox1.SelectionColor = Color.Red
        RichTextBox2.SelectAll()
        RichTextBox2.SelectionBackColor = RichTextBox1.BackColor
        RichTextBox2.SelectionColor = RichTextBox1.ForeColor
        If Not tok.Tag Is Nothing Then
            RichTextBox2.SelectionStart = tok.Tag(0)
            RichTextBox2.SelectionLength = tok.Tag(1)
            RichTextBox2.SelectionBackColor = Color.LightGray
            RichTextBox2.SelectionColor = Color.Red
        End If
        SuppressTextChanged = False
    End Sub
End Class
End Namespace
