Namespace belvinia
Partial Class kbCodecControlLame
    Inherits kbCodecControl

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'kbCodecControlLame
        '
        Me.Name = "kbCodecControlLame"
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
