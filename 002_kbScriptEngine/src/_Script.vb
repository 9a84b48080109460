''' <summary>
''' Base for runnable scripts; by default ProcessText returns its input unchanged.
''' </summary>
Public MustInherit Class Script
    Inherits Script_base

    Public Overridable Function ProcessText(ByVal InputString As String, _
                                             ByVal Progress As ProgressStatus) As String
        Return InputString
    End Function
End Class
