' Puts a preset picker on a form: a name box in a tool strip row with add and delete buttons, with
' all preset logic delegated to the PresetManager property. Init hands the manager RefreshPresets
' as its callback, so the manager decides the list contents and this control only redraws them.
' Selecting a name asks the manager to load it, editing the text re-evaluates the buttons, and the
' buttons save or delete whatever name is typed.
Namespace belvinia
Friend Class PresetListControl2
    Private Sub PresetDicControl_Load(sender As Object, e As EventArgs) Handles Me.Load
        ToolStrip1.ImageList = ImageList1
    End Sub

    ''' <summary>
    ''' The name box and tool strip are given the control's Enabled value directly so they follow
    ''' it.
    ''' </summary>
    Protected Overrides Sub OnEnabledChanged(e As System.EventArgs)
        MyBase.OnEnabledChanged(e)
        cPreset.Enabled = Me.Enabled
        ToolStrip1.Enabled = Me.Enabled
    End Sub

    Enum DisplayStyles
        SingleLine
        TwoLines
    End Enum

    Private _DisplayStyle As DisplayStyles = DisplayStyles.TwoLines

    Property DisplayStyle As DisplayStyles
        Get
            Return _DisplayStyle
        End Get
        Set(ByVal value As DisplayStyles)
            _DisplayStyle = value
            ' TwoLines places the name box below the tool strip at its full width and shows the
            ' label; SingleLine lays it over the strip row, ending 2 pixels left of the add
            ' button.
            If value = DisplayStyles.TwoLines Then
                cPreset.Top = ToolStrip1.DisplayRectangle.Bottom + 1
                cPreset.Width = ToolStrip1.Width
                ToolStripLabel1.Visible = True
            Else
                cPreset.Top = ToolStrip1.Top + 2
                cPreset.Width = tAdd.Bounds.Left - 2
                ToolStripLabel1.Visible = False
            End If
        End Set
    End Property

    Property UseDefault As Boolean
        Get
            Return PresetManager.UseDefault
        End Get
        Set(value As Boolean)
            PresetManager.UseDefault = value
        End Set
    End Property

    Property DefaultPresetName As String
        Get
            Return PresetManager.DefaultPresetName
        End Get
        Set(value As String)
            PresetManager.DefaultPresetName = value
        End Set
    End Property

    Property Confirm As Boolean
        Get
            Return PresetManager.Confirm
        End Get
        Set(value As Boolean)
            PresetManager.Confirm = value
        End Set
    End Property

    Property PresetManager As New PresetManager

    Private Sub RefreshPresets(ByVal Items As IEnumerable(Of String), ByVal CurrentPreset As String)

        ' The current text is the fallback when no name is passed, for example after a delete,
        ' where the manager passes an empty string.
        Dim preset As String = cPreset.Text
        If String.IsNullOrEmpty(CurrentPreset) = False Then
            preset = CurrentPreset
        End If

        cPreset.Items.Clear()
        For Each sPresetName As String In Items
            cPreset.Items.Add(sPresetName)
        Next

        ' FindStringExact gives -1 for a name not in the new list, which leaves nothing selected.
        ' Setting SelectedIndex raises SelectedIndexChanged, whose SetPreset call the manager
        ' ignores while its updating counter is above zero.
        If preset.Length > 0 Then
            cPreset.SelectedIndex = cPreset.FindStringExact(preset)
        End If

    End Sub

    ''' <summary>
    ''' Passes Nothing as the current preset, so the manager selects the target's own PresetName.
    ''' </summary>
    Public Sub Init(ByVal Presets As iPresetCollection, ByVal Target As PresetItem)
        PresetManager.Init(Presets, Target, AddressOf RefreshPresets, Nothing)
    End Sub

    Private Sub cPreset_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cPreset.SelectedIndexChanged
        PresetManager.SetPreset(cPreset.Text)
    End Sub

    Private Sub cPreset_TextChanged(sender As Object, e As EventArgs) Handles cPreset.TextChanged
        tAdd.Enabled = PresetManager.CanSave(cPreset.Text)
        tDel.Enabled = PresetManager.CanDelete(cPreset.Text)
        ' Image 1 marks a name that already exists, image 0 a new one; with UseDefault on, the
        ' default name counts as existing.
        If PresetManager.HasPreset(cPreset.Text) Then
            tAdd.ImageIndex = 1
        Else
            tAdd.ImageIndex = 0
        End If
    End Sub

    Private Sub tAdd_Click(sender As Object, e As EventArgs) Handles tAdd.Click
        PresetManager.SavePreset(cPreset.Text)
    End Sub

    Private Sub tDel_Click(sender As Object, e As EventArgs) Handles tDel.Click
        PresetManager.DeletePreset(cPreset.Text)
    End Sub


End Class
End Namespace
