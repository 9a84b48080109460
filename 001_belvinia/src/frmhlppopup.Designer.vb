Namespace belvinia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmhlppopup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.rHelpText = New System.Windows.Forms.RichTextBox()
        Me.SuspendLayout()
        '
        'rHelpText
        '
        Me.rHelpText.BackColor = System.Drawing.SystemColors.Window
        Me.rHelpText.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rHelpText.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.rHelpText.Location = New System.Drawing.Point(23, 6)
        Me.rHelpText.Margin = New System.Windows.Forms.Padding(0)
        Me.rHelpText.MaximumSize = New System.Drawing.Size(320, 320)
        Me.rHelpText.Name = "rHelpText"
        Me.rHelpText.ReadOnly = True
        Me.rHelpText.Size = New System.Drawing.Size(320, 320)
        Me.rHelpText.TabIndex = 1
        Me.rHelpText.Text = ""
        '
        'frmhlppopup
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(349, 332)
        Me.Controls.Add(Me.rHelpText)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmhlppopup"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frmhlppopup"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rHelpText As System.Windows.Forms.RichTextBox
End Class
End Namespace
