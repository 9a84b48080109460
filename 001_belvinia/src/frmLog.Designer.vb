Namespace belvinia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLog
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
        Me.components = New System.ComponentModel.Container
        Me.TextBox1 = New FastColoredTextBoxNS.FastColoredTextBox
        CType(Me.TextBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.AllowDrop = False
        Me.TextBox1.AllowMacroRecording = False
        Me.TextBox1.AutoIndent = False
        Me.TextBox1.AutoIndentExistingLines = False
        Me.TextBox1.AutoScrollMinSize = New System.Drawing.Size(25, 12)
        Me.TextBox1.BackBrush = Nothing
        Me.TextBox1.BackColor = System.Drawing.Color.Black
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.CharHeight = 12
        Me.TextBox1.CharWidth = 7
        Me.TextBox1.CurrentLineColor = System.Drawing.Color.Gainsboro
        Me.TextBox1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox1.DelayedTextChangedInterval = 500
        Me.TextBox1.DisabledColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(180, Byte), Integer))
        Me.TextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox1.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.TextBox1.ForeColor = System.Drawing.Color.LawnGreen
        Me.TextBox1.HighlightFoldingIndicator = False
        Me.TextBox1.IsReplaceMode = False
        Me.TextBox1.LeftBracket = Global.Microsoft.VisualBasic.ChrW(40)
        Me.TextBox1.LeftBracket2 = Global.Microsoft.VisualBasic.ChrW(91)
        Me.TextBox1.Location = New System.Drawing.Point(0, 0)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Paddings = New System.Windows.Forms.Padding(0)
        Me.TextBox1.RightBracket = Global.Microsoft.VisualBasic.ChrW(41)
        Me.TextBox1.RightBracket2 = Global.Microsoft.VisualBasic.ChrW(93)
        Me.TextBox1.SelectionColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox1.ServiceLinesColor = System.Drawing.Color.Transparent
        Me.TextBox1.Size = New System.Drawing.Size(984, 506)
        Me.TextBox1.TabIndex = 38
        Me.TextBox1.WordWrapMode = FastColoredTextBoxNS.WordWrapMode.CharWrapControlWidth
        Me.TextBox1.Zoom = 100
        '
        'frmLog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(984, 506)
        Me.Controls.Add(Me.TextBox1)
        Me.Name = "frmLog"
        Me.Text = "frmLog"
        CType(Me.TextBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TextBox1 As FastColoredTextBoxNS.FastColoredTextBox
End Class
End Namespace
