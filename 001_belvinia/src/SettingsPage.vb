Namespace belvinia
Partial Class SettingsPage

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Stays Nothing until assigned; this class never sets it.
    ''' </summary>
    Protected Friend Property SettingsForm As frmOptions

End Class
End Namespace
