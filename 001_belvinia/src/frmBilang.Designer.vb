Namespace belvinia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBilang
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
        Dim Label31 As System.Windows.Forms.Label
        Dim Label1 As System.Windows.Forms.Label
        Me.cTTSEngine2 = New System.Windows.Forms.ComboBox()
        Me.tBiLangPattern = New System.Windows.Forms.TextBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.cBiLang = New System.Windows.Forms.CheckBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ssb = New System.Windows.Forms.NumericUpDown()
        Me.stb = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Label31 = New System.Windows.Forms.Label()
        Label1 = New System.Windows.Forms.Label()
        CType(Me.ssb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.stb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label31
        '
        Label31.AutoSize = True
        Label31.Location = New System.Drawing.Point(12, 33)
        Label31.Name = "Label31"
        Label31.Size = New System.Drawing.Size(105, 13)
        Label31.TabIndex = 5
        Label31.Text = "Голосовой движок:"
        '
        'Label1
        '
        Label1.AutoSize = True
        Label1.Location = New System.Drawing.Point(12, 100)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(177, 13)
        Label1.TabIndex = 6
        Label1.Text = "Шаблон (регулярное выражение):"
        '
        'cTTSEngine2
        '
        Me.cTTSEngine2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cTTSEngine2.Enabled = False
        Me.cTTSEngine2.FormattingEnabled = True
        Me.cTTSEngine2.Location = New System.Drawing.Point(15, 49)
        Me.cTTSEngine2.Name = "cTTSEngine2"
        Me.cTTSEngine2.Size = New System.Drawing.Size(369, 21)
        Me.cTTSEngine2.TabIndex = 2
        '
        'tBiLangPattern
        '
        Me.tBiLangPattern.Enabled = False
        Me.tBiLangPattern.Location = New System.Drawing.Point(15, 116)
        Me.tBiLangPattern.Multiline = True
        Me.tBiLangPattern.Name = "tBiLangPattern"
        Me.tBiLangPattern.Size = New System.Drawing.Size(369, 58)
        Me.tBiLangPattern.TabIndex = 3
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(308, 188)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Отмена"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(227, 188)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 8
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'cBiLang
        '
        Me.cBiLang.AutoSize = True
        Me.cBiLang.Location = New System.Drawing.Point(12, 13)
        Me.cBiLang.Name = "cBiLang"
        Me.cBiLang.Size = New System.Drawing.Size(75, 17)
        Me.cBiLang.TabIndex = 9
        Me.cBiLang.Text = "Включить"
        Me.cBiLang.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(15, 181)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(102, 23)
        Me.Button1.TabIndex = 10
        Me.Button1.Text = "По-умолчанию"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 77)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Скорость:"
        '
        'ssb
        '
        Me.ssb.DecimalPlaces = 2
        Me.ssb.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.ssb.Location = New System.Drawing.Point(82, 77)
        Me.ssb.Margin = New System.Windows.Forms.Padding(6, 3, 6, 3)
        Me.ssb.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.ssb.Name = "ssb"
        Me.ssb.Size = New System.Drawing.Size(63, 20)
        Me.ssb.TabIndex = 12
        Me.ssb.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ssb.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'stb
        '
        Me.stb.Location = New System.Drawing.Point(227, 77)
        Me.stb.Margin = New System.Windows.Forms.Padding(6, 3, 6, 3)
        Me.stb.Maximum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.stb.Minimum = New Decimal(New Integer() {2, 0, 0, -2147483648})
        Me.stb.Name = "stb"
        Me.stb.Size = New System.Drawing.Size(63, 20)
        Me.stb.TabIndex = 13
        Me.stb.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(175, 77)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 13)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Тембр:"
        '
        'frmBilang
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(396, 223)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.stb)
        Me.Controls.Add(Me.ssb)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.cBiLang)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Label1)
        Me.Controls.Add(Label31)
        Me.Controls.Add(Me.tBiLangPattern)
        Me.Controls.Add(Me.cTTSEngine2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBilang"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Дополнительный движок (режим ""билингво"")"
        CType(Me.ssb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.stb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cTTSEngine2 As System.Windows.Forms.ComboBox
    Friend WithEvents tBiLangPattern As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents cBiLang As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ssb As System.Windows.Forms.NumericUpDown
    Friend WithEvents stb As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
End Namespace
