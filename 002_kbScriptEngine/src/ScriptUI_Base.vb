''' <summary>
''' The settings panel of a script. IzDed tells Script_base.UI that the control is gone.
''' </summary>
Public Class ScriptUI_Base
    Inherits UserControl

    Public ReadOnly Property IzDed As Boolean
        Get
            Return Me.IsDisposed OrElse Me.Disposing
        End Get
    End Property
End Class
