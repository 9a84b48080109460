' Provides a WinForms user control for editing an AAC encoder argument string together with a
' five-field tag string. The argument string is parsed into an AacParam instance, whose enabled
' keys are reflected onto the mode options, the numeric boxes and the profile combo. Each later UI
' change writes back into that instance, and upd regenerates the text shown in TextBox1 and raises
' ControlValueChanged. The LockUpd flag keeps handlers from writing back while values are being
' loaded. Preset list events are passed on to the host, and ToPreset/FromPreset copy both strings
' to and from a settings element.
Imports System.ComponentModel

Namespace belvinia
Friend Class aacparam_control
    Implements iSetBindable

    Public Property aactags As String
        Get
            ' Builds five pipe-terminated fields in a fixed order: title, artist, album, then "1"
            ' flags for the two option boxes, with an empty field for anything unchecked. For
            ' example, only title "X" and cover checked gives "X||||1|".
            Dim rc As String = ""
            If Checktt.Checked Then
                rc = rc & Texttt.Text & "|"
            Else
                rc = rc & "|"
            End If
            If Checkta.Checked Then
                rc = rc & Textta.Text & "|"
            Else
                rc = rc & "|"
            End If
            If Checktl.Checked Then
                rc = rc & Texttl.Text & "|"
            Else
                rc = rc & "|"
            End If
            If Checktn.Checked Then
                rc = rc & "1|"
            Else
                rc = rc & "|"
            End If
            If CheckCover.Checked Then
                rc = rc & "1|"
            Else
                rc = rc & "|"
            End If

            Return rc
        End Get
        Set(ByVal value As String)
            Dim vv As String() = Split(value, "|")
            ' The getter's trailing pipe yields six parts, so its own output always passes this
            ' check; fewer than five leaves the controls unchanged.
            If vv.Length < 5 Then Exit Property
            ' A field's checkbox is ticked only when its text is non-empty, so an empty field
            ' unticks its box.
            Texttt.Text = vv(0) : Checktt.Checked = vv(0).Length > 0
            Textta.Text = vv(1) : Checkta.Checked = vv(1).Length > 0
            Texttl.Text = vv(2) : Checktl.Checked = vv(2).Length > 0
            Checktn.Checked = vv(3).Length > 0
            CheckCover.Checked = vv(4).Length > 0
        End Set
    End Property
    ''' <summary>
    ''' Holds the current parsed arguments, which getstring turns back into the command text.
    ''' </summary>
    Dim aac As New AacParam
    Dim TextInd As Integer
    Dim LastTB As TextBox ' для запоминания последнего выбранного элемента
    ''' <summary>
    ''' While True, handlers only adjust visibility and labels, and upd does nothing.
    ''' </summary>
    Dim LockUpd As Boolean = False
    Public Event ControlValueChanged As EventHandler Implements iSetBindable.ControlValueChanged
    Public Event PresetLoad As PresetListControl.PresetEventHandler
    Public Event PresetAdd As PresetListControl.PresetEventHandler 'save button
    Public Event PresetRemove As PresetListControl.PresetEventHandler
    Public Property AACarguments() As String
        Get
            Return aac.getstring
        End Get
        Set(ByVal value As String)
            ' Checking the options below fires their CheckedChanged handlers, which must not
            ' overwrite aac while it is being loaded.
            LockUpd = True
            aac.parse(value)
            ' aac wrapper
            If aac.lkeys.br.Enabled Then optBR.Checked = True : NumericBR.Value = CDec(aac.lkeys.br.Value)
            If aac.lkeys.q.Enabled Then optQ.Checked = True : NumericQ.Value = CDec(Val(aac.lkeys.q.Value))

            ' Resets the profile first, then later keys override earlier ones, so if both he and
            ' hev2 are enabled the combo ends on index 3.
            ComboBox3.SelectedIndex = 0
            If aac.lkeys.lc.Enabled Then ComboBox3.SelectedIndex = 1
            If aac.lkeys.he.Enabled Then ComboBox3.SelectedIndex = 2
            If aac.lkeys.hev2.Enabled Then ComboBox3.SelectedIndex = 3

            ' Lets pending window messages run while LockUpd is still set, so their handlers do
            ' not write back.
            Application.DoEvents()
            LockUpd = False
            ' Refreshes TextBox1 with the string regenerated from aac, which can differ in form
            ' from the text that was parsed.
            upd()
        End Set
    End Property

    Private Sub optQ_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optQ.CheckedChanged
        ' Only the newly checked option acts, so unchecking the other one does nothing.
        If optQ.Checked = False Then Exit Sub
        cmbBR.SelectedIndex = 1
        NumericQ.Visible = True : NumericBR.Visible = False : Label7.Visible = False
        If LockUpd Then Exit Sub
        ' Quality mode and bitrate mode are kept exclusive inside aac.
        aac.lkeys.br.Enabled = False : aac.lkeys.q.Enabled = True : upd()
    End Sub

    Private Sub optBR_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optBR.CheckedChanged
        If optBR.Checked = False Then Exit Sub
        cmbBR.SelectedIndex = 0
        NumericQ.Visible = False : NumericBR.Visible = True : Label7.Visible = True
        If LockUpd Then Exit Sub
        aac.lkeys.q.Enabled = False : aac.lkeys.br.Enabled = True : upd()
    End Sub
    Private Sub upd()
        If LockUpd Then Exit Sub

        TextBox1.Text = aac.getstring
        RaiseEvent ControlValueChanged(Me, New EventArgs)
    End Sub

    Private Sub aacparam_control_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub NumericBR_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericBR.ValueChanged
        ' The estimate is updated even under LockUpd so it follows loaded values. For example,
        ' 128000 gives 128000/1000*0.42915… ≈ 54.93, shown as "54.9".
        Label7.Text = "bps ~ " & Format(Val(NumericBR.Value) / 1000 * 0.4291534423828125R, "#.#") & " МБ/час"
        If LockUpd Then Exit Sub
        aac.lkeys.br.Value = CStr(NumericBR.Value) : upd()
    End Sub

    Private Sub NumericQ_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericQ.ValueChanged
        If LockUpd Then Exit Sub
        ' Two decimals with any comma replaced by a point, so 1.5 becomes "1.50" even under a
        ' comma-decimal culture.
        aac.lkeys.q.Value = Format(NumericQ.Value, "0.00").Replace(","c, "."c) : upd()
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        If LockUpd Then Exit Sub
        ' Index 0 disables all three profile keys, and 1 to 3 enable exactly one of them.
        Select Case ComboBox3.SelectedIndex
            Case 1 'LC
                aac.lkeys.lc.Enabled = True : aac.lkeys.hev2.Enabled = False : aac.lkeys.he.Enabled = False
            Case 2 'HE
                aac.lkeys.he.Enabled = True : aac.lkeys.hev2.Enabled = False : aac.lkeys.lc.Enabled = False
            Case 3 'HEv2
                aac.lkeys.hev2.Enabled = True : aac.lkeys.he.Enabled = False : aac.lkeys.lc.Enabled = False
            Case Else
                aac.lkeys.hev2.Enabled = False : aac.lkeys.he.Enabled = False : aac.lkeys.lc.Enabled = False
        End Select
        upd()
    End Sub

    Private Sub mTags_ItemClicked(sender As Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mTags.ItemClicked
        ' Requires a tag on the clicked item and a tag box that has had focus.
        If e.ClickedItem.Tag Is Nothing Or LastTB Is Nothing Then Exit Sub ' no tags or no textbox...
        Dim ind As Integer = LastTB.SelectionStart
        ' Inserts the tag at the caret and then moves the caret past it; for example, caret 3 with
        ' a five-character tag ends at 8.
        LastTB.Text = LastTB.Text.Insert(ind, CStr(e.ClickedItem.Tag))
        LastTB.SelectionStart = ind + e.ClickedItem.Tag.Length
    End Sub

    ''' <summary>
    ''' Records which tag box was last entered or clicked, so menu insertions go to that box.
    ''' </summary>
    Private Sub t_Enter(sender As Object, e As System.EventArgs) Handles Textta.Enter, Texttl.Enter, Texttt.Enter
        LastTB = CType(sender, TextBox)
    End Sub

    Private Sub t_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Textta.MouseDown, Texttl.MouseDown, Texttt.MouseDown
        LastTB = CType(sender, TextBox)
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox1_Validated(sender As Object, e As System.EventArgs) Handles TextBox1.Validated
        ' Re-parses hand-edited text through the property, which rewrites the controls and
        ' normalizes TextBox1.
        AACarguments = TextBox1.Text
    End Sub


    Private Sub PresetControl1_PresetLoaded(sender As Object, e As PresetControl.PresetLoadedEventArgs)
        AACarguments = TextBox1.Text
    End Sub

    Public Sub AddPictureControl(c As Control)
        ' Places the given control in column 1, row 4 of the layout.
        TableLayoutPanel1.Controls.Add(c, 1, 4)
    End Sub

    Private Sub cmbBR_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbBR.SelectedIndexChanged
        ' Index 1 selects quality mode and any other index selects bitrate; the option handlers
        ' set this index back without looping, because the value does not change.
        If cmbBR.SelectedIndex = 1 Then
            optQ.Checked = True
        Else
            optBR.Checked = True
        End If
    End Sub

    Private Sub pMenu_Opening(sender As Object, e As CancelEventArgs) Handles pMenu.Opening
        ' Syncs the menu check marks with ComboBox3 each time the menu opens, because the combo
        ' may have changed since.
        pAuto.Checked = ComboBox3.SelectedIndex = 0
        pLE.Checked = ComboBox3.SelectedIndex = 1
        pHE.Checked = ComboBox3.SelectedIndex = 2
        pHEv2.Checked = ComboBox3.SelectedIndex = 3
    End Sub

    Private Sub pAuto_Click(sender As Object, e As System.EventArgs) Handles pAuto.Click
        ' Setting the index fires ComboBox3_SelectedIndexChanged, which updates aac.
        ComboBox3.SelectedIndex = 0
    End Sub

    Private Sub pLE_Click(sender As Object, e As System.EventArgs) Handles pLE.Click
        ComboBox3.SelectedIndex = 1
    End Sub

    Private Sub pHE_Click(sender As Object, e As System.EventArgs) Handles pHE.Click
        ComboBox3.SelectedIndex = 2
    End Sub

    Private Sub pHEv2_Click(sender As Object, e As System.EventArgs) Handles pHEv2.Click
        ComboBox3.SelectedIndex = 3
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' The button toggles the menu and shows it just below itself.
        If pMenu.Visible Then pMenu.Hide() : Exit Sub
        pMenu.Show(Button1, New Point(0, Button1.Height + 1))
    End Sub

#Region "Presets"

    Private Sub PresetListControl1_PresetChanged(sender As Object, e As PresetListControl.PresetEventArgs) Handles PresetListControl1.PresetChanged
        ' Preset events are re-raised with the original sender, so the host handles loading and
        ' storage.
        RaiseEvent PresetLoad(sender, e)
    End Sub


    Private Sub PresetListControl1_PresetSave(sender As Object, e As PresetListControl.PresetEventArgs) Handles PresetListControl1.PresetSave
        RaiseEvent PresetAdd(sender, e)
    End Sub

    Private Sub PresetListControl1_PresetRemove(sender As Object, e As PresetListControl.PresetEventArgs) Handles PresetListControl1.PresetRemove
        RaiseEvent PresetRemove(sender, e)
    End Sub

#End Region

    Private Sub PanelBR_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs)

    End Sub

    Private Sub TableLayoutPanel2_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles TableLayoutPanel2.Paint

    End Sub

    Friend Sub ToPreset(p As kbSettingsElements.AAC)
        ' Both strings are read from the controls' current state.
        p.Arguments = AACarguments
        p.Tags = aactags
    End Sub

    Friend Sub FromPreset(p As kbSettingsElements.AAC)
        ' Arguments and tags are independent, so their order here does not matter.
        AACarguments = p.Arguments
        aactags = p.Tags
    End Sub


End Class
End Namespace
