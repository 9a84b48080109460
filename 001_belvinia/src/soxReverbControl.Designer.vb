Namespace belvinia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class soxReverbControl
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cEnabled = New System.Windows.Forms.CheckBox()
        Me.cWetOnly = New System.Windows.Forms.CheckBox()
        Me.lReverberance = New System.Windows.Forms.Label()
        Me.nReverberance = New System.Windows.Forms.NumericUpDown()
        Me.lHFDamping = New System.Windows.Forms.Label()
        Me.nHFDamping = New System.Windows.Forms.NumericUpDown()
        Me.lRoomScale = New System.Windows.Forms.Label()
        Me.nRoomScale = New System.Windows.Forms.NumericUpDown()
        Me.lStereoDepth = New System.Windows.Forms.Label()
        Me.nStereoDepth = New System.Windows.Forms.NumericUpDown()
        Me.lPreDelay = New System.Windows.Forms.Label()
        Me.nPreDelay = New System.Windows.Forms.NumericUpDown()
        Me.lWetGain = New System.Windows.Forms.Label()
        Me.nWetGain = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lReverberance)
        Me.GroupBox1.Controls.Add(Me.nReverberance)
        Me.GroupBox1.Controls.Add(Me.lHFDamping)
        Me.GroupBox1.Controls.Add(Me.nHFDamping)
        Me.GroupBox1.Controls.Add(Me.lRoomScale)
        Me.GroupBox1.Controls.Add(Me.nRoomScale)
        Me.GroupBox1.Controls.Add(Me.lStereoDepth)
        Me.GroupBox1.Controls.Add(Me.nStereoDepth)
        Me.GroupBox1.Controls.Add(Me.lPreDelay)
        Me.GroupBox1.Controls.Add(Me.nPreDelay)
        Me.GroupBox1.Controls.Add(Me.lWetGain)
        Me.GroupBox1.Controls.Add(Me.nWetGain)
        Me.GroupBox1.Controls.Add(Me.cWetOnly)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(447, 307)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'lReverberance
        '
        Me.lReverberance.AutoSize = True
        Me.lReverberance.Location = New System.Drawing.Point(8, 24)
        Me.lReverberance.Name = "lReverberance"
        Me.lReverberance.Text = "Реверберация, %"
        '
        'nReverberance
        '
        Me.nReverberance.Location = New System.Drawing.Point(180, 22)
        Me.nReverberance.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nReverberance.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nReverberance.Value = New Decimal(New Integer() {50, 0, 0, 0})
        Me.nReverberance.Name = "nReverberance"
        Me.nReverberance.Size = New System.Drawing.Size(60, 20)
        Me.nReverberance.TabIndex = 1
        '
        'lHFDamping
        '
        Me.lHFDamping.AutoSize = True
        Me.lHFDamping.Location = New System.Drawing.Point(8, 52)
        Me.lHFDamping.Name = "lHFDamping"
        Me.lHFDamping.Text = "Затухание ВЧ, %"
        '
        'nHFDamping
        '
        Me.nHFDamping.Location = New System.Drawing.Point(180, 50)
        Me.nHFDamping.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nHFDamping.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nHFDamping.Value = New Decimal(New Integer() {50, 0, 0, 0})
        Me.nHFDamping.Name = "nHFDamping"
        Me.nHFDamping.Size = New System.Drawing.Size(60, 20)
        Me.nHFDamping.TabIndex = 3
        '
        'lRoomScale
        '
        Me.lRoomScale.AutoSize = True
        Me.lRoomScale.Location = New System.Drawing.Point(8, 80)
        Me.lRoomScale.Name = "lRoomScale"
        Me.lRoomScale.Text = "Размер помещения, %"
        '
        'nRoomScale
        '
        Me.nRoomScale.Location = New System.Drawing.Point(180, 78)
        Me.nRoomScale.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nRoomScale.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nRoomScale.Value = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nRoomScale.Name = "nRoomScale"
        Me.nRoomScale.Size = New System.Drawing.Size(60, 20)
        Me.nRoomScale.TabIndex = 5
        '
        'lStereoDepth
        '
        Me.lStereoDepth.AutoSize = True
        Me.lStereoDepth.Location = New System.Drawing.Point(8, 108)
        Me.lStereoDepth.Name = "lStereoDepth"
        Me.lStereoDepth.Text = "Стереобаза, %"
        '
        'nStereoDepth
        '
        Me.nStereoDepth.Location = New System.Drawing.Point(180, 106)
        Me.nStereoDepth.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nStereoDepth.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nStereoDepth.Value = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nStereoDepth.Name = "nStereoDepth"
        Me.nStereoDepth.Size = New System.Drawing.Size(60, 20)
        Me.nStereoDepth.TabIndex = 7
        '
        'lPreDelay
        '
        Me.lPreDelay.AutoSize = True
        Me.lPreDelay.Location = New System.Drawing.Point(8, 136)
        Me.lPreDelay.Name = "lPreDelay"
        Me.lPreDelay.Text = "Предзадержка, мс"
        '
        'nPreDelay
        '
        Me.nPreDelay.Location = New System.Drawing.Point(180, 134)
        Me.nPreDelay.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nPreDelay.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.nPreDelay.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nPreDelay.Name = "nPreDelay"
        Me.nPreDelay.Size = New System.Drawing.Size(60, 20)
        Me.nPreDelay.TabIndex = 9
        '
        'lWetGain
        '
        Me.lWetGain.AutoSize = True
        Me.lWetGain.Location = New System.Drawing.Point(8, 164)
        Me.lWetGain.Name = "lWetGain"
        Me.lWetGain.Text = "Уровень эффекта, дБ"
        '
        'nWetGain
        '
        Me.nWetGain.Location = New System.Drawing.Point(180, 162)
        Me.nWetGain.Minimum = New Decimal(New Integer() {10, 0, 0, -2147483648})
        Me.nWetGain.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nWetGain.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nWetGain.Name = "nWetGain"
        Me.nWetGain.Size = New System.Drawing.Size(60, 20)
        Me.nWetGain.TabIndex = 11
        '
        'cWetOnly
        '
        Me.cWetOnly.AutoSize = True
        Me.cWetOnly.Location = New System.Drawing.Point(8, 192)
        Me.cWetOnly.Name = "cWetOnly"
        Me.cWetOnly.TabIndex = 13
        Me.cWetOnly.Text = "Только эффект (без исходного сигнала)"
        Me.cWetOnly.UseVisualStyleBackColor = True
        '
        'cEnabled
        '
        Me.cEnabled.AutoSize = True
        Me.cEnabled.Location = New System.Drawing.Point(8, 0)
        Me.cEnabled.Name = "cEnabled"
        Me.cEnabled.TabIndex = 0
        Me.cEnabled.Text = "Реверберация"
        Me.cEnabled.UseVisualStyleBackColor = True
        '
        'soxReverbControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.cEnabled)
        Me.Controls.Add(Me.GroupBox1)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "soxReverbControl"
        Me.Size = New System.Drawing.Size(447, 307)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents cWetOnly As System.Windows.Forms.CheckBox
    Friend WithEvents lReverberance As System.Windows.Forms.Label
    Friend WithEvents nReverberance As System.Windows.Forms.NumericUpDown
    Friend WithEvents lHFDamping As System.Windows.Forms.Label
    Friend WithEvents nHFDamping As System.Windows.Forms.NumericUpDown
    Friend WithEvents lRoomScale As System.Windows.Forms.Label
    Friend WithEvents nRoomScale As System.Windows.Forms.NumericUpDown
    Friend WithEvents lStereoDepth As System.Windows.Forms.Label
    Friend WithEvents nStereoDepth As System.Windows.Forms.NumericUpDown
    Friend WithEvents lPreDelay As System.Windows.Forms.Label
    Friend WithEvents nPreDelay As System.Windows.Forms.NumericUpDown
    Friend WithEvents lWetGain As System.Windows.Forms.Label
    Friend WithEvents nWetGain As System.Windows.Forms.NumericUpDown
End Class
End Namespace
