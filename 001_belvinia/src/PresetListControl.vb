' Shows the names in a preset collection in a combo box, with a toolstrip for saving and deleting.
' The control never changes the collection itself. Instead it raises PresetSave, PresetRemove or
' PresetChanged so the host can act, then rebuilds the list from whatever the collection holds
' afterwards. Init must be called before any list is shown. The updating counter blocks the
' selection and text handlers while the control changes the combo itself. An optional default
' entry, which is not in the collection, can be shown first and is never saved or deleted.
Namespace belvinia
Partial Friend Class PresetListControl
    Inherits UserControl
 
    Public Sub New()

        ' Этот вызов является обязательным для конструктора форм Windows Forms.
        InitializeComponent()

    End Sub

    Private Sub PresetDicControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
 
        ToolStrip1.ImageList = ImageList1
    End Sub
    Protected Overrides Sub OnEnabledChanged(e As EventArgs)
        MyBase.OnEnabledChanged(e)
        cPreset.Enabled = Me.Enabled
        ToolStrip1.Enabled = Me.Enabled
    End Sub
    Enum DisplayStyles
        SingleLine
        TwoLines
    End Enum
    Private _DisplayStyle As DisplayStyles = DisplayStyles.TwoLines
    ''' <summary>
    ''' TwoLines places the combo under the toolstrip at full width with the label shown. SingleLine
    ''' places it beside the toolstrip, ending 2 pixels before the add button, and hides the label.
    ''' </summary>
    Public Property DisplayStyle() As DisplayStyles
        Get
            Return _DisplayStyle
        End Get
        Set(ByVal value As DisplayStyles)
            _DisplayStyle = value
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
    Private Presets As iPresetCollection
    Public Property UseDefault  As Boolean=False
    Public Property DefaultPresetName  As String = "По умолчанию"
    Public Sub Init(Presets As iPresetCollection, Optional CurrentPreset As String = Nothing)
        Me.Presets = Presets
        RefreshPresets(CurrentPreset)
    End Sub
    ''' <summary>
    ''' This is a counter rather than a flag so that calls can nest. For example, a PresetSave
    ''' handler that calls RefreshPresets takes it from 1 to 2 and back to 1, and the handlers stay
    ''' blocked until the outer caller finishes.
    ''' </summary>
    Private updating As integer=0
    ''' <summary>
    ''' The entry to reselect is the current text unless CurrentPreset is given. FindStringExact
    ''' returns -1 for a missing name, which clears the selection. The selection is set while
    ''' updating is raised, so a refresh never raises PresetChanged. The text handler is then called
    ''' by hand to update the buttons.
    ''' </summary>
    Public Sub RefreshPresets(Optional CurrentPreset As String = Nothing)
        If Presets Is Nothing Then Exit Sub
        updating += 1
        Dim selectedName As String = cPreset.Text
        If Not String.IsNullOrEmpty(CurrentPreset) Then selectedName = CurrentPreset

        cPreset.Items.Clear
        If UseDefault Then cPreset.Items.Add(DefaultPresetName)
        For i As Integer = 0 To Presets.Count - 1
            cPreset.Items.Add(Presets(i))
        Next
        If selectedName.Length > 0 Then cPreset.SelectedIndex = cPreset.FindStringExact(selectedName)
        updating -= 1
        cPreset_TextChanged(cPreset, New System.EventArgs)
    End Sub
    ''' <summary>
    ''' Finally keeps the counter balanced if a handler throws. The refresh afterwards shows a newly
    ''' saved name if the handler added it.
    ''' </summary>
    Private Sub tAdd_Click(sender As Object, e As EventArgs) Handles tAdd.Click
        If String.IsNullOrEmpty(cPreset.Text) Then Exit Sub
        updating+=1
        Try
            RaiseEvent PresetSave(Me,New PresetEventArgs(cPreset.Text,false))
        Finally
            updating-=1
        End Try
        RefreshPresets()
    End Sub
	Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tDel.Click
        If Presets Is Nothing Then Exit Sub
        If cPreset.SelectedIndex < 0 Then Exit Sub
        Dim PresetName As String = cPreset.SelectedItem.ToString
		If Not Presets.Contains(PresetName) Then Exit Sub
		' Only a name that is both selected and present in the collection reaches this prompt, so
		' the default entry can never be removed.
		If MessageBox.Show("Удалить профиль """ & PresetName & """?", "BelviNia", MessageBoxButtons.OKCancel) <> Windows.Forms.DialogResult.OK Then Exit Sub
        updating += 1
        ' Exceptions from PresetRemove handlers are swallowed. Clearing the text stops
        ' RefreshPresets from selecting the removed name again.
        Try
            RaiseEvent PresetRemove(Me, New PresetEventArgs(PresetName,False))
            cPreset.Text = ""
		Catch ex As Exception
		End Try
        updating -= 1
        RefreshPresets()
	End Sub

    ''' <summary>
    ''' When False, choosing an entry raises PresetChanged without asking.
    ''' </summary>
    Public Property Confirm As Boolean = True

    Private Sub cPreset_MouseWheel(sender As Object, e As MouseEventArgs) Handles cPreset.MouseWheel
        ' When the drop-down is closed, the wheel event is marked handled, so scrolling over the
        ' box cannot change the selection and load a preset.
        CType(e, HandledMouseEventArgs).Handled = Not cPreset.DroppedDown
    End Sub
    Private Sub cPreset_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cPreset.SelectedIndexChanged
        If updating  > 0 Then Exit Sub
        Dim PresetName As String = CType(cPreset.SelectedItem, String)
        If Not String.IsNullOrEmpty(PresetName) AndAlso Presets IsNot Nothing Then
            ' The default entry is accepted even though it is not in the collection. It disables
            ' delete and raises the event with IsDefault set. Names not in the collection only
            ' disable delete.
            If (UseDefault And PresetName = DefaultPresetName) OrElse Presets.Contains(PresetName) Then
                tDel.Enabled = Not (UseDefault And PresetName = DefaultPresetName)
                If Not Confirm OrElse MessageBox.Show("Загрузить профиль """ & PresetName & """?", "BelviNia", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    RaiseEvent PresetChanged(Me, New PresetEventArgs(PresetName, UseDefault And PresetName = DefaultPresetName))
                End If
            Else
                tDel.Enabled = False
            End If
        Else
            tDel.Enabled = False
        End If
    End Sub

    Public Class PresetEventArgs
        Inherits System.EventArgs
        Public Property Key As String
        ''' <summary>
        ''' True only for the default entry, whose Key is DefaultPresetName.
        ''' </summary>
        Public Property [IsDefault] As Boolean =false
        Public Sub New(ByVal PresetName As String,ByVal IsDefault As Boolean)
            Me.Key = PresetName
            Me.IsDefault = IsDefault
        End Sub
    End Class
    Public Delegate Sub PresetEventHandler(ByVal sender As Object, ByVal e As PresetEventArgs)
    Public Event PresetChanged As PresetEventHandler
    Public Event PresetRemove As PresetEventHandler
    Public Event PresetSave As PresetEventHandler

    Private Sub cPreset_TextChanged(sender As Object, e As EventArgs) Handles cPreset.TextChanged

        If updating > 0 Then Exit Sub
        Try
            ' Add is enabled for any non-blank text, and delete only when the text is an existing
            ' collection key.
            tAdd.Enabled = Not String.IsNullOrWhiteSpace(cPreset.Text)
            tDel.Enabled = Not (Presets Is Nothing OrElse Not (Presets.Contains(cPreset.Text)))
            ToolTip1.Active = False
            ' Image 1 and the save tooltip are used when the text matches a list entry exactly,
            ' and image 0 with the add tooltip for a new name.
            If cPreset.FindStringExact(cPreset.Text) >= 0 Then
                tAdd.ImageIndex = 1
                tAdd.ToolTipText = "Сохранить профиль """ & cPreset.Text & """"
            Else
                tAdd.ImageIndex = 0
                tAdd.ToolTipText = "Добавить новый профиль """ & cPreset.Text & """"
            End If
            ToolTip1.Active = True


            ' The default entry cannot be saved over or deleted, so both buttons are disabled for
            ' it. Any exception in this handler is swallowed.
            If UseDefault AndAlso cPreset.Text = DefaultPresetName Then
                tAdd.Enabled = false
                tDel.Enabled = false

            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
End Namespace
