Namespace belvinia
Partial Class CollapsiblePanelControl
    Inherits Panel

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.components = New ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(CollapsiblePanelControl))
        Me.ImageList1 = New ImageList(Me.components)
        Me.SuspendLayout()
        ' 
        ' ImageList1
        ' 
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), ImageListStreamer)
        Me.ImageList1.TransparentColor = Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Collapse13.png")
        Me.ImageList1.Images.SetKeyName(1, "Expand13.png")
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ImageList1 As ImageList
End Class
End Namespace
