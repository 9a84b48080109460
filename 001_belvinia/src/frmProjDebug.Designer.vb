Namespace belvinia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProjDebug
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
        Me.components = New System.ComponentModel.Container()
        Me.tb1 = New FastColoredTextBoxNS.FastColoredTextBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.tb2 = New FastColoredTextBoxNS.FastColoredTextBox()
        CType(Me.tb1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.tb2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tb1
        '
        Me.tb1.AllowMacroRecording = False
        Me.tb1.AutoIndent = False
        Me.tb1.AutoIndentExistingLines = False
        Me.tb1.AutoScrollMinSize = New System.Drawing.Size(0, 12)
        Me.tb1.BackBrush = Nothing
        Me.tb1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tb1.CharHeight = 12
        Me.tb1.CharWidth = 7
        Me.tb1.CurrentLineColor = System.Drawing.Color.Gainsboro
        Me.tb1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tb1.DelayedTextChangedInterval = 500
        Me.tb1.DisabledColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(180, Byte), Integer))
        Me.tb1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tb1.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.tb1.HighlightFoldingIndicator = False
        Me.tb1.IsReplaceMode = False
        Me.tb1.LeftBracket = Global.Microsoft.VisualBasic.ChrW(40)
        Me.tb1.LeftBracket2 = Global.Microsoft.VisualBasic.ChrW(91)
        Me.tb1.Location = New System.Drawing.Point(0, 0)
        Me.tb1.Margin = New System.Windows.Forms.Padding(0)
        Me.tb1.Name = "tb1"
        Me.tb1.Paddings = New System.Windows.Forms.Padding(0)
        Me.tb1.RightBracket = Global.Microsoft.VisualBasic.ChrW(41)
        Me.tb1.RightBracket2 = Global.Microsoft.VisualBasic.ChrW(93)
        Me.tb1.SelectionColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tb1.ServiceLinesColor = System.Drawing.Color.Transparent
        Me.tb1.Size = New System.Drawing.Size(533, 502)
        Me.tb1.TabIndex = 38
        Me.tb1.WordWrap = True
        Me.tb1.Zoom = 100
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Location = New System.Drawing.Point(12, 12)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.tb1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.tb2)
        Me.SplitContainer1.Size = New System.Drawing.Size(1111, 502)
        Me.SplitContainer1.SplitterDistance = 533
        Me.SplitContainer1.TabIndex = 39
        '
        'tb2
        '
        Me.tb2.AllowMacroRecording = False
        Me.tb2.AutoIndent = False
        Me.tb2.AutoIndentExistingLines = False
        Me.tb2.AutoScrollMinSize = New System.Drawing.Size(0, 12)
        Me.tb2.BackBrush = Nothing
        Me.tb2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tb2.CharHeight = 12
        Me.tb2.CharWidth = 7
        Me.tb2.CurrentLineColor = System.Drawing.Color.Gainsboro
        Me.tb2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tb2.DelayedTextChangedInterval = 500
        Me.tb2.DisabledColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(180, Byte), Integer))
        Me.tb2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tb2.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.tb2.HighlightFoldingIndicator = False
        Me.tb2.IsReplaceMode = False
        Me.tb2.LeftBracket = Global.Microsoft.VisualBasic.ChrW(40)
        Me.tb2.LeftBracket2 = Global.Microsoft.VisualBasic.ChrW(91)
        Me.tb2.Location = New System.Drawing.Point(0, 0)
        Me.tb2.Margin = New System.Windows.Forms.Padding(0)
        Me.tb2.Name = "tb2"
        Me.tb2.Paddings = New System.Windows.Forms.Padding(0)
        Me.tb2.RightBracket = Global.Microsoft.VisualBasic.ChrW(41)
        Me.tb2.RightBracket2 = Global.Microsoft.VisualBasic.ChrW(93)
        Me.tb2.SelectionColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tb2.ServiceLinesColor = System.Drawing.Color.Transparent
        Me.tb2.Size = New System.Drawing.Size(574, 502)
        Me.tb2.TabIndex = 39
        Me.tb2.WordWrap = True
        Me.tb2.Zoom = 100
        '
        'frmProjDebug
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1135, 526)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "frmProjDebug"
        Me.Text = "frmProjDebug"
        CType(Me.tb1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.tb2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tb1 As FastColoredTextBoxNS.FastColoredTextBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents tb2 As FastColoredTextBoxNS.FastColoredTextBox
End Class
End Namespace
