' Declares the contracts for presets: a collection that can be read by index or key, and the items
' it holds, each of which carries a name.
Namespace belvinia

Friend Interface iPresetCollection
	Default ReadOnly Property PresetName(ByVal index As Integer) As String
	ReadOnly Property Count As Integer
	ReadOnly Property PresetValue(key As String) As iPresetItem

	Function Contains(key As String) As Boolean
	''' <summary>
	''' The default index of -1 is how a caller omits the position.
	''' </summary>
	Sub AddOrSet(NewItem As Object, Optional index As Integer = -1)
	Sub Remove(key As String)

End Interface

Friend Interface iPresetItem
	Property PresetName As String

End Interface
End Namespace
