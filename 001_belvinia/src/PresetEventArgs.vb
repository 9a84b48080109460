' Event data carrying a preset key and whether it is the default preset.
Namespace belvinia
Class PresetEventArgs
    Inherits EventArgs
    Property Key As String
    Property IsDefault As Boolean = False
    Sub New(ByVal PresetName As String, ByVal IsDefault As Boolean)
        Me.Key = PresetName
        Me.IsDefault = IsDefault
    End Sub
End Class
End Namespace
