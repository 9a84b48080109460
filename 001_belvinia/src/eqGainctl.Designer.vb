Namespace belvinia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class eqGainctl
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
        Me.g = New System.Windows.Forms.TrackBar()
        Me.lID = New System.Windows.Forms.Label()
        Me.lHZ = New System.Windows.Forms.Label()
        Me.lQ = New System.Windows.Forms.Label()
        Me.nFreq = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.nQ = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pp = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lDB = New System.Windows.Forms.Label()
        CType(Me.g, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nFreq, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nQ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pp.SuspendLayout()
        Me.SuspendLayout()
        '
        'g
        '
        Me.g.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.g.Location = New System.Drawing.Point(0, 15)
        Me.g.Margin = New System.Windows.Forms.Padding(0)
        Me.g.Maximum = 24
        Me.g.Minimum = -24
        Me.g.Name = "g"
        Me.g.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.g.Size = New System.Drawing.Size(40, 89)
        Me.g.TabIndex = 0
        Me.g.TickFrequency = 3
        Me.g.TickStyle = System.Windows.Forms.TickStyle.Both
        '
        'lID
        '
        Me.lID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lID.Location = New System.Drawing.Point(0, 0)
        Me.lID.Margin = New System.Windows.Forms.Padding(0)
        Me.lID.Name = "lID"
        Me.lID.Size = New System.Drawing.Size(40, 15)
        Me.lID.TabIndex = 1
        Me.lID.Text = "1"
        Me.lID.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lHZ
        '
        Me.lHZ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lHZ.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lHZ.Location = New System.Drawing.Point(0, 123)
        Me.lHZ.Margin = New System.Windows.Forms.Padding(0)
        Me.lHZ.Name = "lHZ"
        Me.lHZ.Size = New System.Drawing.Size(40, 15)
        Me.lHZ.TabIndex = 3
        Me.lHZ.Text = "1.0kHz"
        Me.lHZ.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lHZ.UseMnemonic = False
        '
        'lQ
        '
        Me.lQ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lQ.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lQ.Location = New System.Drawing.Point(0, 145)
        Me.lQ.Margin = New System.Windows.Forms.Padding(0)
        Me.lQ.Name = "lQ"
        Me.lQ.Size = New System.Drawing.Size(40, 15)
        Me.lQ.TabIndex = 4
        Me.lQ.Text = "1.000"
        Me.lQ.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'nFreq
        '
        Me.nFreq.Location = New System.Drawing.Point(0, 0)
        Me.nFreq.Margin = New System.Windows.Forms.Padding(0)
        Me.nFreq.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.nFreq.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.nFreq.Name = "nFreq"
        Me.nFreq.Size = New System.Drawing.Size(66, 20)
        Me.nFreq.TabIndex = 5
        Me.nFreq.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(69, 3)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(20, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Hz"
        '
        'nQ
        '
        Me.nQ.DecimalPlaces = 3
        Me.nQ.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.nQ.Location = New System.Drawing.Point(0, 21)
        Me.nQ.Margin = New System.Windows.Forms.Padding(0)
        Me.nQ.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nQ.Minimum = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.nQ.Name = "nQ"
        Me.nQ.Size = New System.Drawing.Size(66, 20)
        Me.nQ.TabIndex = 7
        Me.nQ.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(69, 24)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(15, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Q"
        '
        'pp
        '
        Me.pp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pp.AutoSize = True
        Me.pp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pp.Controls.Add(Me.nFreq)
        Me.pp.Controls.Add(Me.Label2)
        Me.pp.Controls.Add(Me.Label1)
        Me.pp.Controls.Add(Me.nQ)
        Me.pp.Location = New System.Drawing.Point(0, 121)
        Me.pp.Margin = New System.Windows.Forms.Padding(0)
        Me.pp.Name = "pp"
        Me.pp.Size = New System.Drawing.Size(92, 41)
        Me.pp.TabIndex = 9
        Me.pp.Visible = False
        '
        'Button1
        '
        Me.Button1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Arial", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button1.Location = New System.Drawing.Point(0, 163)
        Me.Button1.Margin = New System.Windows.Forms.Padding(0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(40, 18)
        Me.Button1.TabIndex = 10
        Me.Button1.Text = "<-->"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button1.UseVisualStyleBackColor = True
        '
        'lDB
        '
        Me.lDB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lDB.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lDB.Location = New System.Drawing.Point(0, 104)
        Me.lDB.Margin = New System.Windows.Forms.Padding(0)
        Me.lDB.Name = "lDB"
        Me.lDB.Size = New System.Drawing.Size(40, 15)
        Me.lDB.TabIndex = 11
        Me.lDB.Text = "0 dB"
        Me.lDB.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lDB.UseMnemonic = False
        '
        'eqGainctl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lDB)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.lQ)
        Me.Controls.Add(Me.lHZ)
        Me.Controls.Add(Me.lID)
        Me.Controls.Add(Me.g)
        Me.Controls.Add(Me.pp)
        Me.MinimumSize = New System.Drawing.Size(30, 60)
        Me.Name = "eqGainctl"
        Me.Size = New System.Drawing.Size(40, 181)
        CType(Me.g, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nFreq, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nQ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pp.ResumeLayout(False)
        Me.pp.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents g As System.Windows.Forms.TrackBar
    Friend WithEvents lID As System.Windows.Forms.Label
    Friend WithEvents lHZ As System.Windows.Forms.Label
    Friend WithEvents lQ As System.Windows.Forms.Label
    Friend WithEvents nFreq As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents nQ As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pp As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents lDB As System.Windows.Forms.Label

End Class
End Namespace
