' Edits a shared set of words as one word per line in a FastColoredTextBox, filters the visible
' lines with a literal search, and reads text aloud through kbTextToSpeech.SpeakTest. On load the
' editor is filled from ht and the form subscribes to the shared speech status event; closing
' unsubscribes. Saving writes the text to excwords.txt, rebuilds ht from its lines and asks the
' owning frmDicAn to refresh. The Changed flag marks unsaved edits and drives the prompt on close.
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.IO
Imports System.Threading.Thread
Namespace belvinia
Public Class frmDicAnExcEd
    Friend ht As HashSet(Of String)
    ''' <summary>
    ''' Accepts every line; used when the search is blank or the pattern cannot be built.
    ''' </summary>
    Private checkall As Func(Of String, Boolean) = Function(x) True

    Private Sub frmDicAnExcEd_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancel exits before RemoveHandler, so the form stays subscribed while it stays open.
        If e.CloseReason = CloseReason.UserClosing And Changed Then
            Select Case MessageBox.Show("Сохранить изменения?", "BelviNia", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                Case Windows.Forms.DialogResult.Yes
                    save()
                Case Windows.Forms.DialogResult.Cancel
                    e.Cancel = True
                    Exit Sub
            End Select
        End If
        ' The event lives on a shared object, so without this it would keep calling a closed form.
        RemoveHandler kbTextToSpeech.SpeakTest.StatusUpdate, AddressOf SpeakUpdate
    End Sub

    Private Sub frmDicAnExcEd_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        tVoice.DropDown = kbTextToSpeech.SpeakTest.SpeakTestSettingsMenu
        AddHandler kbTextToSpeech.SpeakTest.StatusUpdate, AddressOf SpeakUpdate

        UpdateList()
        ' Filling the text raises TextChanged and sets Changed, so it is reset here so that
        ' loading does not count as an edit.
        Changed = False
    End Sub

    ''' <summary>
    ''' Shows only the button that fits the current state: mute while speaking, speak otherwise.
    ''' </summary>
    Private Sub SpeakUpdate(ByVal speaking As Boolean)
        tSpeak.Visible = Not speaking
        tMute.Visible = speaking
    End Sub

    ''' <summary>
    ''' One handler serves both buttons: it stops speech if speech is running, otherwise it speaks
    ''' the selection or, with nothing selected, the whole line where the selection ends.
    ''' </summary>
    Private Sub ToolStripButton1_Click(sender As System.Object, e As System.EventArgs) Handles tSpeak.Click, tMute.Click
        If kbTextToSpeech.SpeakTest.Speaking Then
            kbTextToSpeech.SpeakTest.Shutup()
        Else
            If FastColoredTextBox1.SelectedText.Length > 0 Then
                kbTextToSpeech.SpeakTest.Speak(FastColoredTextBox1.SelectedText)
            ElseIf FastColoredTextBox1.Selection.ToLine >= 0 Then
                kbTextToSpeech.SpeakTest.Speak(FastColoredTextBox1.GetLineText(FastColoredTextBox1.Selection.ToLine))
            End If
        End If
    End Sub

    Private Sub SearchTextBox1_Load(sender As System.Object, e As System.EventArgs) Handles SearchTextBox1.Load

    End Sub
    Private Sub SearchTextBox1_Search(sender As Object, e As userinterface.SearchTextBox.SearchEventArgs) Handles SearchTextBox1.Search
        Label1.Visible = False
        Dim check As Func(Of String, Boolean)
        If String.IsNullOrWhiteSpace(e.SearchString) Then
            check = checkall
        Else
            Try
                ' Escaping turns the search into a plain, case-sensitive substring match, e.g.
                ' "a.b" matches "a.b" but not "axb".
                Dim ecx As New Regex(Regex.Escape(e.SearchString))
                check = AddressOf ecx.IsMatch
            Catch ex As Exception
                Label1.Text = ex.Message
                Label1.Visible = True
                check = checkall
            End Try
        End If
        With FastColoredTextBox1
            .BeginUpdate()
            ' Hidden lines stay in the text, so save still writes them.
            For i As Integer = 0 To .Lines.Count - 1
                .SetVisibleState(i, If(check.Invoke(.Lines(i)), FastColoredTextBoxNS.VisibleState.Visible, FastColoredTextBoxNS.VisibleState.Hidden))
            Next
            .EndUpdate()
            .Refresh()
        End With
    End Sub

    Private Sub FastColoredTextBox1_Load(sender As System.Object, e As System.EventArgs) Handles FastColoredTextBox1.Load

    End Sub

    ''' <summary>
    ''' Unlike the toolbar button, a double click never only stops speech; it restarts with the
    ''' current selection or line.
    ''' </summary>
    Private Sub FastColoredTextBox1_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles FastColoredTextBox1.MouseDoubleClick
        If kbTextToSpeech.SpeakTest.Speaking Then
            kbTextToSpeech.SpeakTest.Shutup()
        End If
        If FastColoredTextBox1.SelectedText.Length > 0 Then
            kbTextToSpeech.SpeakTest.Speak(FastColoredTextBox1.SelectedText)
        ElseIf FastColoredTextBox1.Selection.ToLine >= 0 Then
            kbTextToSpeech.SpeakTest.Speak(FastColoredTextBox1.GetLineText(FastColoredTextBox1.Selection.ToLine))
        End If
    End Sub
    Private Sub FastColoredTextBox1_TextChanged(sender As Object, e As FastColoredTextBoxNS.TextChangedEventArgs) Handles FastColoredTextBox1.TextChanged
        Changed = True
    End Sub

    Private Sub save()
        ' Blank lines are written to the file as well, in the system default encoding.
        File.WriteAllText(Path.Combine(kbDataFolder.appPath, "excwords.txt"), FastColoredTextBox1.Text, Encoding.Default)
        Changed = False
        ' The set is locked while it is cleared and refilled, so other code that also locks ht
        ' never sees it half-built.
        SyncLock ht
            ht.Clear()
            For Each item In FastColoredTextBox1.Lines
                ' Blank and repeated lines are dropped, e.g. lines "cat", "" and "cat" give a set
                ' holding just "cat".
                If Not String.IsNullOrWhiteSpace(item) AndAlso Not ht.Contains(item) Then
                    ht.Add(item)
                End If
            Next
        End SyncLock
        ' The owner must be a frmDicAn, or the cast throws.
        CType(Me.Owner, frmDicAn).UpdateList(False)
    End Sub
    ''' <summary>
    ''' Requires ht to be set before the form loads. Line order follows the set's enumeration, and
    ''' the final line break leaves an empty last line that save ignores.
    ''' </summary>
    Friend Sub UpdateList()
        Dim a As New StringBuilder

        For Each item In ht
            a.AppendLine(item)
        Next
        FastColoredTextBox1.Text = a.ToString
    End Sub

    Private Sub СохранитьToolStripButton_Click(sender As System.Object, e As System.EventArgs) Handles СохранитьToolStripButton.Click
        Me.save()
    End Sub

    Private Sub ВырезатьToolStripButton_Click(sender As System.Object, e As System.EventArgs) Handles ВырезатьToolStripButton.Click
        FastColoredTextBox1.Cut()
    End Sub

    Private Sub КопироватьToolStripButton_Click(sender As System.Object, e As System.EventArgs) Handles КопироватьToolStripButton.Click
        FastColoredTextBox1.Copy()
    End Sub

    Private Sub ВставкаToolStripButton_Click(sender As System.Object, e As System.EventArgs) Handles ВставкаToolStripButton.Click
        FastColoredTextBox1.Paste()
    End Sub

    Private Changed As Boolean = False

End Class
End Namespace
