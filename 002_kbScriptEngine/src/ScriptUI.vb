''' <summary>
''' Shows a label and an editing control for each property of a script that carries
''' ScriptSetting, and writes the edited values back to the script's properties.
''' </summary>
Public Class ScriptUI
    Inherits ScriptUI_Base

    Public Sub New(ByVal s As Script_base)
    End Sub
End Class
