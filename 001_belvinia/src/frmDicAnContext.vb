' Shows a word's source text and highlights one occurrence at a time, with two toolbar buttons
' stepping through the occurrences. Setting word loads the text and jumps to the first occurrence.
' The Index setter wraps the position, converts the start offset, then styles, selects and scrolls
' to the range and updates the counter label. Closing the form by hand turns the ShowContext
' setting off.
Imports belvinia.TextProcessing.WordAnalyse

Namespace belvinia
Public Class frmDicAnContext
    Private Sub frmDicAnContext_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only a user close clears the setting, so closes for other reasons keep the window
        ' enabled for next time.
        If e.CloseReason = CloseReason.UserClosing Then
            SettingsContainer.Settings.DicAn.ShowContext = False
        End If
    End Sub

    Private Sub frmDicAnContext_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Registers the highlight style that ClearStyle(1) and SetStyle(1) apply below.
        FastColoredTextBox1.AddStyle(New FastColoredTextBoxNS.TextStyle(Brushes.Black, Brushes.White, FontStyle.Bold))
    End Sub

    Dim _word As word
    Friend Property word As word
        Get
            Return _word
        End Get
        Set(value As word)
            _word = value
            ' Removes the old highlight, and the text is reassigned only when it differs, so
            ' moving between words of the same text does not reload the box.
            FastColoredTextBox1.ClearStyle(1)
            If FastColoredTextBox1.Text <> value.Text Then
                FastColoredTextBox1.Text = value.Text
            End If
            ' Runs the Index setter, which reads word.Indices, so word must be stored before this
            ' line.
            Index = 0
            Me.Text = value.kx
        End Set
    End Property

    Dim i As Int32
    Private Property Index As Int32
        Get
            Return i
        End Get
        Set(value As Int32)
            ' Wraps both ways: with 3 occurrences, stepping forward from the third shows the
            ' first, and stepping back from the first shows the third.
            If value >= word.Indices.Count Then
                i = 0
            ElseIf value < 0 Then
                i = word.Indices.Count - 1
            Else
                i = value
            End If
            ' Indices holds start positions, for example 10 with kx "Hall" gives range 10 to 14.
            ' They count in the analysed text, whose line breaks are vbCrLf; the box counts a line
            ' break as Environment.NewLine ("\n" under Mono), so the start is taken in that form.
            Dim st As Integer = word.Text.Substring(0, word.Indices(i)).Replace(vbCrLf, Environment.NewLine).Length
            Dim r = FastColoredTextBox1.GetRange(st, st + word.kx.Length)
            r.SetStyle(1)
            FastColoredTextBox1.DoRangeVisible(r, True)

            FastColoredTextBox1.Selection = r
            FastColoredTextBox1.DoSelectionVisible()
            ' Shows a 1-based position, such as "2/3" for i = 1.
            ToolStripLabel1.Text = CStr(i + 1) & "/" & CStr(word.Indices.Count)
        End Set
    End Property

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        Index += 1
    End Sub


    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        Index -= 1
    End Sub
End Class
End Namespace
