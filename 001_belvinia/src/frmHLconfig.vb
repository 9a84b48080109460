Namespace belvinia
''' <summary>
''' Settings of a FastColoredtextHighLighter: for each rule its text colour, background colour and
''' font style. Changes apply to the rules at once; "По умолчанию" restores the highlighter's
''' default rules. Shown modally, so the caller can reapply and store the result afterwards.
''' </summary>
Friend Class frmHLconfig

    ''' <summary>
    ''' Set only by Show. The handlers edit these rules in place, so there is no separate copy for
    ''' closing the form to discard.
    ''' </summary>
    Private HL As FastColoredtextHighLighter
    ''' <summary>
    ''' True while ShowRule loads the check boxes. Their CheckedChanged handlers then return early
    ''' instead of writing back into the rule and calling ShowRule again.
    ''' </summary>
    Private Loading As Boolean = False

    ''' <summary>
    ''' HL must be set and the list filled before ShowDialog, because ShowDialog blocks until the
    ''' form closes.
    ''' </summary>
    Friend Overloads Sub Show(ByVal highlighter As FastColoredtextHighLighter, ByVal ownerForm As Form)
        HL = highlighter
        FillRules()
        ShowDialog(ownerForm)
    End Sub

    Private Sub FillRules()
        ListBox1.Items.Clear()
        For Each r As FastColoredtextHighLighter.HLrule In HL.rules
            ListBox1.Items.Add(r.Description)
        Next
        ' After Clear the index is -1, so setting 0 fires SelectedIndexChanged. The explicit
        ' ShowRule below also covers an empty rule list, where no event fires and the group box
        ' must still be disabled.
        If ListBox1.Items.Count > 0 Then ListBox1.SelectedIndex = 0
        ShowRule()
    End Sub

    ''' <summary>
    ''' The list position is used as the rule index, which relies on FillRules adding descriptions
    ''' in HL.rules order. Returns Nothing when there is no highlighter, no selection or an
    ''' out-of-range index.
    ''' </summary>
    Private ReadOnly Property Rule As FastColoredtextHighLighter.HLrule
        Get
            If HL Is Nothing OrElse ListBox1.SelectedIndex < 0 OrElse ListBox1.SelectedIndex >= HL.rules.Count Then Return Nothing
            Return HL.rules(ListBox1.SelectedIndex)
        End Get
    End Property

    ''' <summary>
    ''' A Nothing brush gives def, so a rule without a background previews on the window colour. The
    ''' temporary pen is disposed by Using.
    ''' </summary>
    Private Shared Function BrushColor(ByVal b As Brush, ByVal def As Color) As Color
        If b Is Nothing Then Return def
        Using p As New Pen(b)
            Return p.Color
        End Using
    End Function

    Private Sub ShowRule()
        Dim r As FastColoredtextHighLighter.HLrule = Rule
        GroupBox1.Enabled = r IsNot Nothing
        If r Is Nothing Then Exit Sub
        Loading = True
        cBold.Checked = (r.Style.FontStyle And FontStyle.Bold) = FontStyle.Bold
        cItalic.Checked = (r.Style.FontStyle And FontStyle.Italic) = FontStyle.Italic
        cUnderline.Checked = (r.Style.FontStyle And FontStyle.Underline) = FontStyle.Underline
        cBack.Checked = r.Style.BackgroundBrush IsNot Nothing
        btnBack.Enabled = cBack.Checked
        lPreview.ForeColor = BrushColor(r.Style.ForeBrush, SystemColors.WindowText)
        lPreview.BackColor = BrushColor(r.Style.BackgroundBrush, SystemColors.Window)
        lPreview.Font = New Font(lPreview.Font, r.Style.FontStyle)
        lPreview.Text = r.Description
        Loading = False
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ShowRule()
    End Sub

    ''' <summary>
    ''' The style is rebuilt from all three boxes, not just the one that changed. For example, Bold
    ''' (1) with Underline (4) gives 5.
    ''' </summary>
    Private Sub FontStyle_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cBold.CheckedChanged, cItalic.CheckedChanged, cUnderline.CheckedChanged
        If Loading OrElse Rule Is Nothing Then Exit Sub
        Dim fs As FontStyle = FontStyle.Regular
        If cBold.Checked Then fs = fs Or FontStyle.Bold
        If cItalic.Checked Then fs = fs Or FontStyle.Italic
        If cUnderline.Checked Then fs = fs Or FontStyle.Underline
        Rule.Style.FontStyle = fs
        ShowRule()
    End Sub

    Private Sub btnFore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFore.Click
        If Rule Is Nothing Then Exit Sub
        ColorDialog1.Color = BrushColor(Rule.Style.ForeBrush, SystemColors.WindowText)
        ' Cancelling the dialog leaves the brush unchanged.
        If ColorDialog1.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub
        Rule.Style.ForeBrush = New SolidBrush(ColorDialog1.Color)
        ShowRule()
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        If Rule Is Nothing Then Exit Sub
        ColorDialog1.Color = BrushColor(Rule.Style.BackgroundBrush, SystemColors.Window)
        If ColorDialog1.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub
        Rule.Style.BackgroundBrush = New SolidBrush(ColorDialog1.Color)
        ShowRule()
    End Sub

    ''' <summary>Unchecked means the rule leaves the background as it is.</summary>
    Private Sub cBack_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cBack.CheckedChanged
        If Loading OrElse Rule Is Nothing Then Exit Sub
        If cBack.Checked Then
            ' A newly enabled background starts at the window colour, so the preview looks the
            ' same until a colour is picked.
            Rule.Style.BackgroundBrush = New SolidBrush(SystemColors.Window)
        Else
            Rule.Style.BackgroundBrush = Nothing
        End If
        ShowRule()
    End Sub

    ''' <summary>
    ''' The selection is remembered across Reset. The default rules may be fewer, so only an index
    ''' still in range is restored; otherwise the first rule stays selected.
    ''' </summary>
    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        Dim i As Integer = ListBox1.SelectedIndex
        HL.Reset()
        FillRules()
        If i >= 0 AndAlso i < ListBox1.Items.Count Then ListBox1.SelectedIndex = i
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Closing ends ShowDialog and returns control to Show's caller.
        Close()
    End Sub

End Class
End Namespace
