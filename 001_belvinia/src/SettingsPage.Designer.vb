Namespace belvinia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SettingsPage
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim LabelTitle As Label = New Label()
        SuspendLayout()
        '
        'LabelTitle
        '
        LabelTitle.BorderStyle = BorderStyle.Fixed3D
        LabelTitle.Dock = DockStyle.Top
        LabelTitle.Font = New Drawing.Font("Microsoft Sans Serif", 14.25!, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CType(204, Byte))
        LabelTitle.Location = New Drawing.Point(0, 0)
        LabelTitle.Name = "LabelTitle"
        LabelTitle.Size = New Drawing.Size(447, 32)
        LabelTitle.TabIndex = 9
        LabelTitle.Text = "Основные настройки"
        LabelTitle.TextAlign = Drawing.ContentAlignment.MiddleLeft
        '
        'SettingsPage
        '
        AutoScaleDimensions = New Drawing.SizeF(6.0!, 13.0!)
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(LabelTitle)
        MaximumSize = New Drawing.Size(447, 344)
        MinimumSize = New Drawing.Size(447, 344)
        Name = "SettingsPage"
        Size = New Drawing.Size(447, 344)
        ResumeLayout(False)

    End Sub

End Class
End Namespace
