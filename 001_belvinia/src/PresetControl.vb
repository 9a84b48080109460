' A user control that saves and restores the values of a list of form controls as named profiles
' kept in a combo box. GetPreset reads each control in ControlList into one delimited string.
' SetPreset writes such a string back and then raises PresetLoaded. PresetsString joins all
' profiles into a single string for storage, and rebuilds the list from one by selecting the
' profile that equals the current control state. The save, delete and selection handlers keep the
' combo items and the button states in step.
Namespace belvinia
Friend Class PresetControl
    ' cPreset - ComboBox with list of presets
    'Формат хранения списка профилей:
    'Preset Name|Preset|Preset Name2|Preset2


    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#Region "Properties"
    ''' <summary>
    ''' Passes the control's Enabled state to the combo box and both buttons, so the whole panel
    ''' locks together.
    ''' </summary>
    Protected Overrides Sub OnEnabledChanged(ByVal e As System.EventArgs)
        MyBase.OnEnabledChanged(e)
        cPreset.Enabled = Enabled
        btnSave.Enabled = Enabled
        btnDelete.Enabled = Enabled
    End Sub

    ''' <summary>
    ''' Index i of a preset string maps to ControlList(i), so the order of this array must stay the
    ''' same between saving and loading.
    ''' </summary>
    Friend Property ControlList() As Object()

    Friend Property NameDelimiter As String = "|"

    Friend Property FieldDelimiter As String = "|"

    ''' <summary>
    ''' Separates whole profiles; the leading newline makes it differ from the plain "|" used inside
    ''' a profile, so splitting on it leaves the inner delimiters intact.
    ''' </summary>
    Friend Property PresetDelimiter As String = vbNewLine & "|"
#End Region

#Region "Functions"
#Region "public"
    ''' <summary>
    ''' Reapplies the selected profile to the controls and does nothing when no item is selected.
    ''' </summary>
    Sub Upd()
        Dim item As preset = cPreset.SelectedItem
        If item Is Nothing Then Exit Sub
        SetPreset(item.Preset)
    End Sub

    Public Property PresetsString As String
        Get
            ' Example: Fast with "5|True" and Slow with "3|False" give Fast|5|True, then
            ' PresetDelimiter, then Slow|3|False.
            Dim sb As New Text.StringBuilder()
            For Each stor As preset In cPreset.Items
                If sb.Length > 0 Then sb.Append(PresetDelimiter)
                sb.Append(stor.Name)
                sb.Append(NameDelimiter)
                sb.Append(stor.Preset)
            Next
            Return sb.ToString
        End Get
        Set(ByVal value As String)
            ' A null or empty value leaves the existing list untouched rather than clearing it.
            If String.IsNullOrEmpty(value) Then Exit Property
            Dim strs As String() = Split(value, PresetDelimiter)
            cPreset.Items.Clear()
            For Each str As String In strs
                ' A limit of 2 splits only at the first NameDelimiter, so the name is the text
                ' before it and the whole field list stays in Item(1); entries without a delimiter
                ' are skipped.
                Dim Item As String() = Split(str, NameDelimiter, 2)
                If Item.Length <> 2 Then Continue For
                Dim stor As New preset(Item(0), Item(1))
                ' An entry equal to the current control state becomes the selection, and if
                ' several match, the last one wins; selecting it runs SetPreset through
                ' SelectedIndexChanged.
                If IsPreset(Item(1)) Then
                    cPreset.SelectedIndex = cPreset.Items.Add(stor)
                Else
                    cPreset.Items.Add(stor)
                End If
            Next
        End Set
    End Property

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Names that contain NameDelimiter are refused, since PresetsString could not split them
        ' back apart.
        If cPreset.Text.Contains(NameDelimiter) Then Exit Sub
        Dim stor As New preset(cPreset.Text, GetPreset())

        ' A profile with this name is replaced in place and keeps its position; otherwise a new
        ' one is appended.
        Dim index As Integer = cPreset.FindStringExact(cPreset.Text)
        If index >= 0 Then
            cPreset.Items(index) = stor
        Else
            cPreset.Items.Add(stor)
        End If
        ' The combo text has not changed, so the handler is called directly to refresh the save
        ' icon and tooltip now that the name exists.
        cPreset_TextChanged(cPreset, New EventArgs)
    End Sub

    Private Function IsPreset(ByVal Preset As String) As Boolean
        Dim tmr = GetPreset()
        Return tmr = Preset
    End Function

    Private Sub SetPreset(ByVal Preset As String)
        ' IsLoading reads true while the loop below writes values.
        _isloading = True
        Dim haveErrors As Boolean = False
        Dim values = Split(Preset, FieldDelimiter)
        ' A field count that differs from the control count is flagged, but the common prefix is
        ' still applied.
        If values.Length <> ControlList.Length Then
            haveErrors = True
        End If

        ' Values are assigned by late binding, so strings such as "True" or "5" are converted to
        ' the property type; a failed conversion is caught and only marks an error.
        For i As Integer = 0 To Math.Min(values.Length, _ControlList.Length) - 1
            Dim ctL = ControlList(i)
            Try

                If TypeOf ctL Is NumericUpDown Then
                    ctL.Value = values(i)
                ElseIf TypeOf ctL Is DomainUpDown Then
                    ctL.SelectedItem = values(i)
                ElseIf TypeOf ctL Is TextBox Then
                    ctL.Text = values(i)
                ElseIf TypeOf ctL Is CheckBox Then
                    ctL.Checked = values(i)
                ElseIf TypeOf ctL Is RadioButton Then
                    ctL.Checked = values(i)
                ElseIf TypeOf ctL Is ComboBox Then
                    ' Drop-down-list combos are stored by index and editable ones by text,
                    ' matching what GetPreset writes.
                    If ctL.DropDownStyle = ComboBoxStyle.DropDownList Then
                        ctL.SelectedIndex = values(i)
                    Else
                        ctL.Text = values(i)
                        Dim idx As Integer = ctL.FindStringExact(values(i))
                        If idx >= 0 Then ctL.SelectedIndex = idx
                    End If
                ElseIf TypeOf ctL Is TrackBar Then
                    ctL.Value = values(i)
                ElseIf TypeOf ctL Is soxEQcontrol Then
                    ctL.Parameters = values(i)
                ElseIf TypeOf ctL Is soxReverbControl Then
                    ctL.Parameters = values(i)
                End If
            Catch
                haveErrors = True
            End Try
        Next
        _isloading = False
        ' Raised even when errors occurred; Errors tells handlers whether any field failed.
        RaiseEvent PresetLoaded(Me, New PresetLoadedEventArgs(haveErrors))
    End Sub

    ''' <summary>
    ''' Appends each supported control's value plus FieldDelimiter in ControlList order; controls of
    ''' other types add nothing.
    ''' </summary>
    Private Function GetPreset() As String
        If _ControlList Is Nothing Then Return ""
        Dim sb As New Text.StringBuilder
        For i As Integer = 0 To _ControlList.Length - 1
            Dim ctL = _ControlList(i)
            If TypeOf ctL Is NumericUpDown Then
                sb.Append(ctL.Value)
                sb.Append(FieldDelimiter)
            ElseIf TypeOf ctL Is DomainUpDown Then
                sb.Append(ctL.SelectedItem)
                sb.Append(FieldDelimiter)
            ElseIf TypeOf ctL Is TextBox Then
                sb.Append(ctL.Text)
                sb.Append(FieldDelimiter)
            ElseIf TypeOf ctL Is CheckBox Then
                sb.Append(ctL.Checked)
                sb.Append(FieldDelimiter)
            ElseIf TypeOf ctL Is RadioButton Then
                sb.Append(ctL.Checked)
                sb.Append(FieldDelimiter)
            ElseIf TypeOf ctL Is ComboBox Then
                If ctL.DropDownStyle = ComboBoxStyle.DropDownList Then
                    sb.Append(ctL.SelectedIndex)
                Else
                    sb.Append(ctL.text)
                End If
                sb.Append(FieldDelimiter)
            ElseIf TypeOf ctL Is TrackBar Then
                sb.Append(ctL.Value)
                sb.Append(FieldDelimiter)
            ElseIf TypeOf ctL Is soxEQcontrol Then
                sb.Append(ctL.Parameters)
                sb.Append(FieldDelimiter)
            ElseIf TypeOf ctL Is soxReverbControl Then
                sb.Append(ctL.Parameters)
                sb.Append(FieldDelimiter)
            End If
        Next
        ' Drops the trailing delimiter, so "5|True|" becomes "5|True".
        Return sb.ToString(0, sb.Length - 1)
    End Function

#End Region
#Region "events"

    ''' <summary>
    ''' Пресет успешно загружен
    ''' </summary>
    Public Event PresetLoaded(sender As Object, e As PresetLoadedEventArgs)

    Public ReadOnly Property IsLoading As Boolean
        Get
            Return _isloading
        End Get
    End Property

    Private _isloading As Boolean = False
#End Region

#End Region

#Region "Private Classes"
    ''' <summary>
    ''' ToString returns Name, so the combo box displays and finds entries by name.
    ''' </summary>
    Private Class preset
        Public Name As String
        Public Preset As String
        Sub New(ByVal Name As String, ByVal preset As String)
            Me.Name = Name
            Me.Preset = preset
        End Sub
        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class
#End Region

    ''' <summary>
    ''' Any exception, for instance with no item selected, ends the handler and leaves the list
    ''' unchanged.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Try
            'delete from lists
            Dim stor As preset = cPreset.SelectedItem
            If MessageBox.Show("Удалить профиль """ & stor.Name & """?", _
                               "BelviNia", MessageBoxButtons.OKCancel) <> Windows.Forms.DialogResult.OK Then Exit Sub
            cPreset.Items.Remove(cPreset.SelectedItem)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Selecting a profile applies it at once; delete stays disabled for the built-in default
    ''' profile name.
    ''' </summary>
    Private Sub cPreset_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cPreset.SelectedIndexChanged
        Dim item As preset = cPreset.SelectedItem
        If item Is Nothing Then
            btnDelete.Enabled = False
            Exit Sub
        End If
        SetPreset(item.Preset)
        btnDelete.Enabled = item.Name <> "По умолчанию"
    End Sub

    ''' <summary>
    ''' Blank names cannot be saved; an existing name shows the overwrite icon and tooltip, and a
    ''' new name shows the add icon.
    ''' </summary>
    Private Sub cPreset_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cPreset.TextChanged
        Try
            btnSave.Enabled = Not String.IsNullOrWhiteSpace(cPreset.Text)
            ToolTip1.Active = False
            If cPreset.FindStringExact(cPreset.Text) >= 0 Then
                btnSave.ImageIndex = 1
                ToolTip1.SetToolTip(btnSave, "Сохранить профиль")
            Else
                btnSave.ImageIndex = 0
                ToolTip1.SetToolTip(btnSave, "Добавить новый профиль")
            End If
            ToolTip1.Active = True
            ' The built-in default profile can be neither overwritten nor deleted.
            If cPreset.Text = "По умолчанию" Then
                btnSave.Enabled = False
                btnDelete.Enabled = False
            End If
        Catch ex As Exception
        End Try
    End Sub

    Friend Class PresetLoadedEventArgs
        Public Errors As Boolean = False
        Public Sub New(ByVal errors As Boolean)
            Me.Errors = errors
        End Sub
    End Class
End Class
End Namespace
