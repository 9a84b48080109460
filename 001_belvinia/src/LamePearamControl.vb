' A WinForms user control for editing LAME encoder arguments, the path of the LAME executable and
' tag options. One LameParam instance is the model: the bitrate-mode options, the number editors
' and the quality combo and menu write into its keys and then call upd, which rewrites the
' raw-argument text box and raises ControlValueChanged. In the other direction, the LAMEArguments
' setter parses text into the model and copies its values into the controls while LockUpd is set,
' so the control handlers return before writing back. TagString packs the tag settings into ten
' fields joined by ChrW(31). ToPreset and FromPreset move the arguments, the executable path and
' the tag string to and from a preset, and preset-list events are re-raised to the owner.
Namespace belvinia
Friend Class LamePearamControl
    Implements iSetBindable
    ''' <summary>
    ''' Shared model behind every editor here; its Arguments text and its lkeys switches are the
    ''' state all handlers read and write.
    ''' </summary>
    Private lame As New LameParam
    Public Property LAMEArguments As String
        Get
            Return lame.Arguments
        End Get
        Set(value As String)
            ' The lock stays set through the whole sync, so option and value handlers fired by
            ' these assignments return before touching the model; the Finally clears it even if a
            ' conversion throws.
            LockUpd = True
            Try
            lame.Arguments = value
            If lame.lkeys.b.Enabled Then
                optCBR.Checked = True
                cmbBR.SelectedIndex = 0
                nCBR.Text = lame.lkeys.b.Value
            End If
            ' If the parsed text enables more than one mode, the later block wins: v overrides
            ' abr, which overrides b.
            If lame.lkeys.abr.Enabled Then
                optABR.Checked = True
                cmbBR.SelectedIndex = 1
                nABR.Value = CDec(lame.lkeys.abr.Value)
            End If
            If lame.lkeys.v.Enabled Then
                optVBR.Checked = True
                cmbBR.SelectedIndex = 2
                nVBR.Value = CDec(lame.lkeys.v.Value)
            End If
            ' With no bitrate key present, the custom layout (index 3) is shown; the handler is
            ' also called directly, since assigning the same index again raises no
            ' SelectedIndexChanged.
            If lame.lkeys.b.Enabled Or lame.lkeys.abr.Enabled Or lame.lkeys.v.Enabled Then
            Else
                cmbBR.SelectedIndex = 3
                cmbBR_SelectedIndexChanged(cmbBR, New EventArgs)
            End If
            If Not lame.lkeys.q.Enabled Then
                ComboBox3.SelectedIndex = 0
            Else
                ' Quality maps to combo index q+1, with index 0 meaning no -q key; for example q=2
                ' selects index 3, and a value outside 0..9 clears the selection.
                If (CDbl(lame.lkeys.q.Value) >= 0) And (CDbl(lame.lkeys.q.Value) <= 9) Then
                    ComboBox3.SelectedIndex = CInt(CDbl(lame.lkeys.q.Value) + 1)
                Else
                    ComboBox3.SelectedIndex = -1
                End If
            End If
            Application.DoEvents()
            Finally
                LockUpd = False
            End Try
            ' Runs after the lock is released, so the text box shows the model's arguments and
            ' listeners get one ControlValueChanged for the whole update.
            upd()
        End Set
    End Property
    Public Property LameExe As String = ""

    Private Sub DomainUpDown1_SelectedItemChanged(sender As Object, e As EventArgs) Handles nCBR.SelectedItemChanged
        If LockUpd Then Exit Sub
        lame.lkeys.b.Value = Val(nCBR.Text)
        ' Worked example: 128 gives 128*0.4291534423828125 = 54.93, shown through "#.#" as "Kbps ~
        ' 54.9 МБ/час".
        lCBR.Text = "Kbps ~ " & Format(Val(nCBR.Text) * 0.4291534423828125, "#.#") + " МБ/час"
        upd()
    End Sub

    Private Sub DomainUpDown1_TextChanged(sender As Object, e As EventArgs) Handles nCBR.TextChanged
        Try
            ' Keeps the selected item in step with typed text; any exception from the lookup is
            ' swallowed.
            nCBR.SelectedIndex = Array.IndexOf(nCBR.Items.ToArray, nCBR.Text)
        Catch ex As Exception
        End Try
    End Sub
    Dim LockUpd As Boolean = False
    ''' <summary>
    ''' Single place where model changes reach the text box and ControlValueChanged; while LockUpd
    ''' is set it does nothing.
    ''' </summary>
    Private Sub upd()
        If LockUpd Then Exit Sub
        TextBox1.Text = lame.Arguments
        RaiseEvent ControlValueChanged(Me, New EventArgs)
    End Sub
    Private Sub NumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles nABR.ValueChanged
        If LockUpd Then Exit Sub
        lame.lkeys.abr.Value = nABR.Value
        lABR.Text = "Kbps ~ " & Format(CDbl(nABR.Value) * 0.4291534423828125, "#.#") + " МБ/час"
        upd()
    End Sub
    Private Sub UserControl1_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The version lookup is skipped in the designer.
        If Not DesignMode Then
            Label3.Text = "Версия LAME: " & lame_exe.VersionString
        End If
        If cTag2v.SelectedIndex = -1 Then cTag2v.SelectedIndex = 0
        LockUpd = True
        upd()
        LockUpd = False
    End Sub

    Private Sub NumericUpDown2_ValueChanged(sender As Object, e As EventArgs) Handles nVBR.ValueChanged
        If LockUpd Then Exit Sub
        lame.lkeys.v.Value = nVBR.Value
        upd()
    End Sub

    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            If LockUpd Then Exit Sub
            ' Enter commits the typed arguments through the setter, which parses them and resyncs
            ' every editor.
            LAMEArguments = TextBox1.Text
        End If
    End Sub

    Private Sub TextBox1_Validated(sender As Object, e As EventArgs) Handles TextBox1.Validated
        LAMEArguments = TextBox1.Text
    End Sub

    ''' <summary>
    ''' Unlike ABR and VBR, this handler moves cmbBR before checking the lock, so the parse path
    ''' also switches the layout here.
    ''' </summary>
    Private Sub optCBR_CheckedChanged(sender As Object, e As EventArgs) Handles optCBR.CheckedChanged
        If optCBR.Checked Then
            ' Index 3 is the custom layout; checking an option leaves it in place instead of
            ' swapping in a value editor.
            If Not cmbBR.SelectedIndex = 3 Then
                cmbBR.SelectedIndex = 0
            End If
            If LockUpd Then Exit Sub
            ' Each mode handler turns its own key on and the other two off, so the model holds at
            ' most one bitrate key afterwards.
            lame.lkeys.b.Enabled = True
            lame.lkeys.b.Value = nCBR.Text
            lame.lkeys.abr.Enabled = False
            lame.lkeys.v.Enabled = False
            upd()
        End If
    End Sub

    Private Sub optABR_CheckedChanged(sender As Object, e As EventArgs) Handles optABR.CheckedChanged
        If LockUpd Then Exit Sub
        If optABR.Checked Then
            If Not cmbBR.SelectedIndex = 3 Then
                cmbBR.SelectedIndex = 1
            End If
            If LockUpd Then Exit Sub
            lame.lkeys.abr.Enabled = True
            lame.lkeys.abr.Value = nABR.Value
            lame.lkeys.v.Enabled = False
            lame.lkeys.b.Enabled = False
            upd()
        End If
    End Sub

    Private Sub optVBR_CheckedChanged(sender As Object, e As EventArgs) Handles optVBR.CheckedChanged
        If LockUpd Then Exit Sub
        If optVBR.Checked Then
            If Not cmbBR.SelectedIndex = 3 Then
                cmbBR.SelectedIndex = 2
            End If
            If LockUpd Then Exit Sub
            lame.lkeys.b.Enabled = False
            lame.lkeys.abr.Enabled = False
            lame.lkeys.v.Enabled = True
            lame.lkeys.v.Value = nVBR.Value
            upd()
        End If
    End Sub
    ''' <summary>
    ''' Strips at most one leading and one trailing double quote; "\"abc\"" becomes "abc", a lone
    ''' "\"" becomes an empty string, and Nothing comes back as Nothing.
    ''' </summary>
    Private Function UnQuot(t As String) As String
        If (IsNothing(t)) Then Return Nothing
        If t.Length > 0 AndAlso t.ToCharArray.First = """"c Then
            t = t.Substring(1)
        End If
        If t.Length > 0 AndAlso t.ToCharArray.Last = """"c Then
            t = t.Substring(0, t.Length - 1)
        End If
        Return t
    End Function

    Private Sub TextBox1_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBox1.Validating
        ' Runs before Validated, so pasted multi-line text reaches the parser as one line.
        TextBox1.Text = Replace(TextBox1.Text, vbCrLf, "")
    End Sub
    Public Sub New()
        ' Этот вызов является обязательным для конструктора.
        InitializeComponent()
    End Sub

    Dim textind As Integer = 0

    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox3.SelectedIndexChanged
        If LockUpd Then Exit Sub
        If ComboBox3.SelectedIndex = 0 Then
            lame.lkeys.q.Enabled = False
        Else
            lame.lkeys.q.Enabled = True
            ' Reverse of the mapping in the LAMEArguments setter: index k stores q = k-1.
            lame.lkeys.q.Value = ComboBox3.SelectedIndex - 1
        End If
        upd()
    End Sub

    Private Sub mTags_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles mTags.ItemClicked
        If e.ClickedItem.Tag Is Nothing Or LastTB Is Nothing Then Exit Sub
        ' The Tag text goes in at the caret of the tag box last entered or clicked, and the caret
        ' is moved past it.
        Dim t As Integer = LastTB.SelectionStart
        LastTB.Text = LastTB.Text.Insert(t, e.ClickedItem.Tag)
        LastTB.SelectionStart = t + e.ClickedItem.Tag.Length
    End Sub
    Dim LastTB As TextBox
    Private Sub t_Enter(sender As Object, e As EventArgs) Handles tagA.Enter, tagL.Enter, tagT.Enter
        LastTB = sender
    End Sub

    Private Sub t_MouseDown(sender As Object, e As MouseEventArgs) Handles tagA.MouseDown, tagL.MouseDown, tagT.MouseDown
        LastTB = sender
    End Sub
    Public Property TagString As String
        Get
            Dim va, v2 As Integer
            ' Index 0..1 encodes major 3 with sub-index 0..1, and index 2..5 encodes major 4 with
            ' index-2; for example index 3 gives fields "4" and "1".
            If cTag2v.SelectedIndex > 1 Then
                v2 = 4
                va = cTag2v.SelectedIndex - 2
            Else
                v2 = 3
                va = cTag2v.SelectedIndex
            End If


            ' Field order: V1 flag, constant "0", V2 flag, major, sub-index, C flag, then title,
            ' artist, album and number text, each empty when its box is unchecked.
            Return Join(New String() {cTagV1.Checked, "0", cTagV2.Checked, v2, va, ctagC.Checked,
                          IIf(ctagT.Checked, tagT.Text, ""),
                          IIf(ctagA.Checked, tagA.Text, ""),
                          IIf(ctagL.Checked, tagL.Text, ""),
                          IIf(ctagN.Checked, tagN.Text, "")}, ChrW(31))
        End Get
        Set(value As String)
            ' Exits early for an unchanged string, so reapplying the same preset raises no
            ' ControlValueChanged.
            If TagString = value Then Exit Property

            Dim s As New Queue(Of String)(Split(value, ChrW(31)))

            ' Fewer than ten fields leaves every control as it was.
            If s.Count < 10 Then Exit Property
            cTagV1.Checked = s.Dequeue
            s.Dequeue()
            cTagV2.Checked = s.Dequeue
            Dim v1 As Integer = s.Dequeue
            ' Out-of-range fields are clamped before rebuilding the combo index: major 4 with
            ' sub-index 1 gives index 3, matching the getter.
            If (v1 < 3) Or (v1 > 4) Then v1 = 3
            Dim v2 As Integer = s.Dequeue
            If (v2 < 0) Or (v2 > 3) Then v2 = 0
            If v1 = 4 Then v2 += 2
            cTag2v.SelectedIndex = v2

            ctagC.Checked = s.Dequeue
            Dim d As String
            d = s.Dequeue
            If String.IsNullOrEmpty(d) Then
                ctagT.Checked = False
            Else
                ctagT.Checked = True
                tagT.Text = d
            End If
            d = s.Dequeue
            If String.IsNullOrEmpty(d) Then
                ctagA.Checked = False
            Else
                ctagA.Checked = True
                tagA.Text = d
            End If
            d = s.Dequeue
            If String.IsNullOrEmpty(d) Then
                ctagL.Checked = False
            Else
                ctagL.Checked = True
                tagL.Text = d
            End If
            d = s.Dequeue
            ' Only the exact "%n%/%N%" pattern selects the second number format; any other
            ' non-empty text selects the first and still checks the box.
            If d = "%n%/%N%" Then
                tagN.SelectedIndex = 1
            Else
                tagN.SelectedIndex = 0
            End If
            ctagN.Checked = Not String.IsNullOrEmpty(d)
            RaiseEvent ControlValueChanged(Me, New EventArgs)
        End Set
    End Property

    Private Sub cTagV2_CheckedChanged(sender As Object, e As EventArgs) Handles cTagV2.CheckedChanged
        cTag2v.Enabled = cTagV2.Checked
    End Sub

    Private Sub cmbBR_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbBR.SelectedIndexChanged
        ' Every value editor is hidden first, then the mode's editor is shown and TextBox1 is
        ' moved and resized to fill the rest of the row.
        nABR.Visible = False
        lABR.Visible = False
        nCBR.Visible = False
        lCBR.Visible = False
        nVBR.Visible = False
        Select Case cmbBR.SelectedIndex

            Case 0
                TextBox1.Width = 136
                TextBox1.Location = New Point(106 + 171, 22)
                nCBR.Visible = True
                lCBR.Visible = True
                ' Checking an already-checked option raises no CheckedChanged, so its handler is
                ' called directly to push the mode into the model.
                If optCBR.Checked Then optCBR_CheckedChanged(optCBR, New EventArgs)
                optCBR.Checked = True
            Case 1
                TextBox1.Width = 136
                TextBox1.Location = New Point(106 + 171, 22)
                nABR.Visible = True
                lABR.Visible = True
                If optABR.Checked Then optABR_CheckedChanged(optABR, New EventArgs)
                optABR.Checked = True
            Case 2
                TextBox1.Width = 243
                TextBox1.Location = New Point(42 + 128, 22)
                nVBR.Visible = True
                If optVBR.Checked Then optVBR_CheckedChanged(optVBR, New EventArgs)
                optVBR.Checked = True
            Case 3
                ' Custom mode only widens the text box; the model keys stay as parsed, so
                ' hand-typed arguments are kept.
                TextBox1.Visible = True
                TextBox1.Location = New Point(42 + 64, 22)
                TextBox1.Width = 307

        End Select
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If pMenu.Visible Then
            pMenu.Hide()
        Else
            pMenu.Show(Button1, New Point(0, Button1.Height + 1))
        End If

    End Sub

    Private Sub v2vmenu_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles v2vmenu.ItemClicked
        ' Menu item positions match cTag2v indices one for one.
        cTag2v.SelectedIndex = v2vmenu.Items.IndexOf(e.ClickedItem)
    End Sub

    Private Sub v2vmenu_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles v2vmenu.Opening
        For i As Integer = 0 To v2vmenu.Items.Count - 1
            Dim m As ToolStripMenuItem = v2vmenu.Items(i)
            If i = cTag2v.SelectedIndex Then
                m.Checked = True
                m.Font = New Font(m.Font, FontStyle.Bold Or FontStyle.Underline)
            Else
                m.Checked = False
                m.Font = New Font(m.Font, FontStyle.Regular)
            End If
        Next
    End Sub

    Public Sub AddPictureControl(c As Control)
        ' The supplied control goes into column 1, row 4 of the tags layout.
        tabTags.Controls.Add(c, 1, 4)
    End Sub


    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        If v2vmenu.Visible Then
            v2vmenu.Hide()
        Else
            v2vmenu.Show(LinkLabel1, New Point(0, LinkLabel1.Height + 1))
        End If
    End Sub

    Private Sub cTag2v_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cTag2v.SelectedIndexChanged
        If cTag2v.SelectedIndex >= 0 Then
            ' The link label shows the chosen version menu item's text in brackets.
            LinkLabel1.Text = "[" & v2vmenu.Items(cTag2v.SelectedIndex).Text & "]"
        End If
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click, lInfo.Click
        lame_exe.UpdateInfo()
        MsgBox(lame_exe.GetInfo(LameExe), MsgBoxStyle.Information)
    End Sub

    Private Sub PresetControl1_PresetLoaded(sender As Object, e As PresetControl.PresetLoadedEventArgs)
        LAMEArguments = TextBox1.Text
    End Sub

    Private Sub q2_Click(sender As Object, e As EventArgs) Handles q2.Click

    End Sub

    Private Sub qMenu_Click(sender As Object, e As EventArgs) Handles qMenu.Click

    End Sub

    Private Sub qMenu_DropDownItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles qMenu.DropDownItemClicked
        If LockUpd Then Exit Sub
        ' A Nothing or -1 Tag drops the -q key; any other Tag becomes the quality value.
        If e.ClickedItem.Tag Is Nothing OrElse e.ClickedItem.Tag = -1 Then
            lame.lkeys.q.Enabled = False
        Else
            lame.lkeys.q.Enabled = True
            lame.lkeys.q.Value = e.ClickedItem.Tag
        End If
        upd()
    End Sub


    Public Event ControlValueChanged As EventHandler Implements iSetBindable.ControlValueChanged
    Public Event PresetLoad As PresetListControl.PresetEventHandler
    Public Event PresetAdd As PresetListControl.PresetEventHandler
    Public Event PresetRemove As PresetListControl.PresetEventHandler
    Private Sub PresetListControl1_PresetChanged(sender As Object, e As PresetListControl.PresetEventArgs) Handles PresetListControl1.PresetChanged
        ' Preset list events are re-raised under the owner-facing names: PresetChanged as
        ' PresetLoad, PresetSave as PresetAdd.
        RaiseEvent PresetLoad(sender, e)
    End Sub


    Private Sub PresetListControl1_PresetSave(sender As Object, e As PresetListControl.PresetEventArgs) Handles PresetListControl1.PresetSave
        RaiseEvent PresetAdd(sender, e)
    End Sub


    Private Sub PresetListControl1_PresetRemove(sender As Object, e As PresetListControl.PresetEventArgs) Handles PresetListControl1.PresetRemove
        RaiseEvent PresetRemove(sender, e)
    End Sub


    Private Sub lDefault_Click_1(sender As Object, e As EventArgs) Handles lDefault.Click
        ' An empty path counts as the default executable in qmenu_Opening.
        LameExe = ""
        lame_exe.UpdateInfo()
    End Sub


    Private Sub lBrowse_Click(sender As Object, e As EventArgs) Handles lBrowse.Click
        With New OpenFileDialog With {.Filter = "Lame (*.exe)|*.exe", .InitialDirectory = SettingsContainer.Settings.LastDir, .Multiselect = False}
            ' Cancelling the dialog leaves LameExe as it was.
            If Not (.ShowDialog = Windows.Forms.DialogResult.OK) Then Exit Sub
            LameExe = .FileName
            lame_exe.UpdateInfo()
        End With
    End Sub

    Private Sub qmenu_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles pMenu.Opening
        qMenu.Checked = lame.lkeys.q.Enabled
        qDef.Checked = Not lame.lkeys.q.Enabled
        For Each m As ToolStripMenuItem In qMenu.DropDownItems
            ' Only the item whose Tag equals the current q value is checked, and none when -q is
            ' off.
            m.Checked = If(Not lame.lkeys.q.Enabled OrElse Not (lame.lkeys.q.Value = m.Tag), False, True)
            m.Font = IIf(m.Checked, New Font(m.Font, FontStyle.Bold Or FontStyle.Underline), New Font(m.Font, FontStyle.Regular))

        Next
        Dim a As Boolean
        ' The custom-path item is shown and checked only for a non-empty path to an existing file;
        ' otherwise the default item is checked.
        If (String.IsNullOrEmpty(LameExe)) OrElse (Not IO.File.Exists(LameExe)) Then
            a = False
        Else
            a = True
        End If
        lFile.Visible = a
        lFile.Checked = a
        If a Then lFile.Text = LameExe
        lDefault.Checked = Not a
    End Sub

    Friend Sub ToPreset(p As kbSettingsElements.LAME)
        p.Arguments = LAMEArguments
        p.LameExe = LameExe
        p.Tags = TagString
    End Sub


    Friend Sub FromPreset(p As kbSettingsElements.LAME)
        ' Each setter here updates its controls, and the arguments and tag setters raise
        ' ControlValueChanged (the tag setter only when the string changes).
        LAMEArguments = p.Arguments
        LameExe = p.LameExe
        TagString = p.Tags
    End Sub

    Private Sub PresetListControl1_Load(sender As Object, e As EventArgs) Handles PresetListControl1.Load

    End Sub
End Class
End Namespace
