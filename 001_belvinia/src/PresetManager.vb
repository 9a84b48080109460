' Holds the preset rules for a picker: which names are listed, which may be saved, deleted or
' loaded, and how the target object is copied to and from the collection. Init must run first,
' since it stores the collection, the target and the refresh callback that the other methods use.
' Every change that rebuilds the list raises the updating counter around the rebuild, so the
' selection change the callback triggers does not reload a preset. Deleting always asks for
' confirmation; loading asks only when Confirm is True.
Namespace belvinia
Class PresetManager
    Friend Presets As iPresetCollection
    Property UseDefault As Boolean = False
    Property DefaultPresetName As String = "По умолчанию"
    Property Confirm As Boolean = True

    ''' <summary>
    ''' A counter rather than a flag, so nested increments and decrements stay balanced.
    ''' </summary>
    Private _updating As Integer = 0
    Protected Property updating As Integer
        Get
            Return _updating
        End Get
        Private Set(value As Integer)
            _updating = value
        End Set
    End Property

    Private Target As PresetItem
    Private RefreshCallBack As Action(Of IEnumerable(Of String), String)

    Sub Init(ByVal Presets As iPresetCollection, ByVal Target As PresetItem, ByVal RefreshCallBack As Action(Of IEnumerable(Of String), String), Optional CurrentPreset As String = Nothing)
        updating += 1

        Me.Presets = Presets
        Me.RefreshCallBack = RefreshCallBack
        Me.Target = Target
        ' An empty or missing name falls back to the target's current PresetName.
        If String.IsNullOrEmpty(CurrentPreset) Then CurrentPreset = Target.PresetName
        RefreshPresets(CurrentPreset)

        updating -= 1
    End Sub
    Private Sub RefreshPresets(ByVal CurrentPreset As String)
        Dim lst As New List(Of String)

        ' The default name, when enabled, is always listed first, ahead of the collection's names
        ' in index order.
        If UseDefault Then
            lst.Add(DefaultPresetName)
        End If

        For i As Integer = 0 To Presets.Count - 1
            lst.Add(Presets(i))
        Next

        RefreshCallBack.Invoke(lst, CurrentPreset)
    End Sub
    Friend Sub SavePreset(ByVal PresetName As String)
        If String.IsNullOrEmpty(PresetName) Then Exit Sub
        updating += 1
        ' The target is renamed first so the copy stored in the collection carries the new name.
        Target.PresetName = PresetName

        Dim Item As Object = Nothing
        ReflectionCloner.Clone(Of Object)(Target, Item, True, True)
        Presets.AddOrSet(Item, -1)
        RefreshPresets(PresetName)
        updating -= 1
    End Sub
    Friend Sub DeletePreset(ByVal PresetName As String)
        If Presets Is Nothing Then Exit Sub
        If String.IsNullOrEmpty(PresetName) Then Exit Sub
        ' The default entry is never in the collection's own list, so it cannot be deleted.
        If UseDefault AndAlso PresetName = DefaultPresetName Then Exit Sub
        If Not Presets.Contains(PresetName) Then Exit Sub
        If MessageBox.Show("Удалить профиль """ & PresetName & """?", "BelviNia", MessageBoxButtons.OKCancel) <> DialogResult.OK Then Exit Sub

        updating += 1
        Presets.Remove(PresetName)
        ' An empty name makes the callback fall back to its own current text.
        RefreshPresets("")
        updating -= 1
    End Sub
    Friend Sub SetPreset(ByVal PresetName As String)
        ' Blocks loads triggered by list rebuilds made in Init, SavePreset or DeletePreset.
        If updating > 0 Then Exit Sub
        If Presets Is Nothing Then Exit Sub
        ' Only names the collection contains are loaded, so the default entry does nothing here
        ' unless a stored preset shares its name.
        If Not Presets.Contains(PresetName) Then Exit Sub
        If Confirm Then
            If MessageBox.Show("Загрузить профиль """ & PresetName & """?", "BelviNia", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        End If
        ' The stored value is copied into the existing target object rather than replacing it.
        XMLserializer.Clone(Of iPresetItem)(Presets.PresetValue(PresetName), Target)
    End Sub

    Friend Function CanSave(ByVal PresetName As String) As Boolean
        If String.IsNullOrEmpty(PresetName) Then Return False
        If Presets Is Nothing Then Return False
        ' Saving under the default name is refused, though HasPreset reports that name as
        ' existing.
        If UseDefault AndAlso PresetName = DefaultPresetName Then Return False
        Return True
    End Function
    Friend Function CanDelete(ByVal PresetName As String) As Boolean
        If String.IsNullOrEmpty(PresetName) Then Return False
        If Presets Is Nothing Then Return False
        If UseDefault AndAlso PresetName = DefaultPresetName Then Return False
        Return Presets.Contains(PresetName)
    End Function
    Friend Function HasPreset(ByVal PresetName As String) As Boolean
        If String.IsNullOrEmpty(PresetName) Then Return False
        If Presets Is Nothing Then Return False
        If UseDefault AndAlso PresetName = DefaultPresetName Then Return True
        Return Presets.Contains(PresetName)
    End Function

End Class
End Namespace
