' Keeps a Windows Forms user control fixed at 451 by 306 pixels, restoring that size after every
' resize attempt.
Option Strict On
Namespace belvinia
    Public Class kbCodecControl
        Inherits System.Windows.Forms.UserControl
        Public Sub New()
            MyBase.Size = New Size(451, 306)
        End Sub
        Protected Overrides Sub OnSizeChanged(ByVal e As System.EventArgs)
            MyBase.OnSizeChanged(e)
            MyBase.Size = New Size(451, 306)
        End Sub
    End Class

End Namespace
