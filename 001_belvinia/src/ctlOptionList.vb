' Keeps a list of option entries and shows them in a virtual ListView that builds each row from
' that list on demand. Selecting a row shows one editor chosen by the entry's type: a number box,
' a text box or a check box. Each editor's change handler writes its value back into the selected
' entry and redraws that row. Callers fill the list with Add and then call upd. Rows added after
' that stay hidden until upd runs again.
Namespace belvinia
Public Class ctlOptionList
    Friend Class optentry
        Friend Name As String
        Friend Value As Object
        Friend MaxValue As Integer
        Friend MinValue As Integer
        Friend ValType As vType
        Friend Description As String
    End Class
    Friend Enum vType
        vInteger
        vDecimal
        vBoolean
        vString
    End Enum
    Friend Opt As New List(Of optentry)
    Friend Sub Add(ByRef value As Object, Name As String, vType As vType, Optional descr As String = "", Optional MinValue As Integer = 0, Optional MaxValue As Integer = 10000)
        Dim en As New optentry
        en.Name = Name
        en.Value = value
        en.ValType = vType
        en.MinValue = MinValue
        en.MaxValue = MaxValue
        en.Description = descr
        Opt.Add(en)
    End Sub
    Friend Sub upd()
        ' The view then asks RetrieveVirtualItem for each index from 0 to Count - 1, so this must
        ' follow every Add.
        ListView1.VirtualListSize = Opt.Count
    End Sub
    Private Sub ListView1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.Resize
        ' Each column gets half the width less 14 pixels; a width of 300 gives 136 per column.
        ListView1.Columns.Item(0).Width = (ListView1.Width / 2) - 14
        ListView1.Columns.Item(1).Width = (ListView1.Width / 2) - 14
    End Sub
    Private Sub ListView1_RetrieveVirtualItem(sender As Object, e As System.Windows.Forms.RetrieveVirtualItemEventArgs) Handles ListView1.RetrieveVirtualItem
        Dim lvi As New ListViewItem
        lvi.Text = Opt(e.ItemIndex).Name
        ' Numbers and booleans are turned into text implicitly for the value column.
        lvi.SubItems.Add(Opt(e.ItemIndex).Value)
        e.Item = lvi
    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        If ListView1.SelectedIndices.Count = 0 Then Exit Sub
        Dim ind = ListView1.SelectedIndices(0)
        Label1.Text = Opt(ind).Name
        ' Integer and decimal entries share the number box, whose range is set to the entry's own
        ' limits before the stored value is assigned.
        If Opt(ind).ValType = vType.vInteger Or Opt(ind).ValType = vType.vDecimal Then
            NumericUpDown1.Visible = True
            TextBox1.Visible = False
            CheckBox1.Visible = False
            ' The value is read before the range changes. Changing Minimum or Maximum can clamp
            ' the box's current value and fire ValueChanged, which would write into this same
            ' entry.
            Dim v = Opt(ind).Value
            NumericUpDown1.Minimum = Opt(ind).MinValue
            NumericUpDown1.Maximum = Opt(ind).MaxValue
            ' The stored value must lie within the entry's limits, or this assignment throws.
            NumericUpDown1.Value = v
            ToolTip1.SetToolTip(NumericUpDown1, Opt(ind).Description)
        ElseIf Opt(ind).ValType = vType.vString Then
            NumericUpDown1.Visible = False
            TextBox1.Visible = True
            CheckBox1.Visible = False
            TextBox1.Text = Opt(ind).Value
            ToolTip1.SetToolTip(TextBox1, Opt(ind).Description)
        ElseIf Opt(ind).ValType = vType.vBoolean Then
            NumericUpDown1.Visible = False
            TextBox1.Visible = False
            CheckBox1.Visible = True
            CheckBox1.Checked = Opt(ind).Value
            ToolTip1.SetToolTip(CheckBox1, Opt(ind).Description)
        End If
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox1.TextChanged
        If ListView1.SelectedIndices.Count = 0 Then Exit Sub
        Dim ind = ListView1.SelectedIndices(0)
        Opt(ind).Value = TextBox1.Text
        ' Redrawing makes the view fetch this row again, so the value column shows the edit at
        ' once.
        ListView1.RedrawItems(ind, ind, True)
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If ListView1.SelectedIndices.Count = 0 Then Exit Sub
        Dim ind = ListView1.SelectedIndices(0)
        Opt(ind).Value = CheckBox1.Checked
        ListView1.RedrawItems(ind, ind, True)
    End Sub

    Private Sub NumericUpDown1_ValueChanged(sender As Object, e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        If ListView1.SelectedIndices.Count = 0 Then Exit Sub
        Dim ind = ListView1.SelectedIndices(0)
        ' The box yields a Decimal, so integer entries hold a Decimal after an edit.
        Opt(ind).Value = NumericUpDown1.Value
        ListView1.RedrawItems(ind, ind, True)
    End Sub
End Class
End Namespace
