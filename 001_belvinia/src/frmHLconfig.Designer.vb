Namespace belvinia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHLconfig
    Inherits System.Windows.Forms.Form

    'Форма переопределяет dispose для очистки списка компонентов.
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

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lPreview = New System.Windows.Forms.Label()
        Me.btnFore = New System.Windows.Forms.Button()
        Me.cBack = New System.Windows.Forms.CheckBox()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.cBold = New System.Windows.Forms.CheckBox()
        Me.cItalic = New System.Windows.Forms.CheckBox()
        Me.cUnderline = New System.Windows.Forms.CheckBox()
        Me.btnReset = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListBox1
        '
        Me.ListBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListBox1.IntegralHeight = False
        Me.ListBox1.Location = New System.Drawing.Point(12, 12)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(210, 196)
        Me.ListBox1.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lPreview)
        Me.GroupBox1.Controls.Add(Me.btnFore)
        Me.GroupBox1.Controls.Add(Me.cBack)
        Me.GroupBox1.Controls.Add(Me.btnBack)
        Me.GroupBox1.Controls.Add(Me.cBold)
        Me.GroupBox1.Controls.Add(Me.cItalic)
        Me.GroupBox1.Controls.Add(Me.cUnderline)
        Me.GroupBox1.Location = New System.Drawing.Point(232, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(220, 200)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Стиль"
        '
        'lPreview
        '
        Me.lPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lPreview.Location = New System.Drawing.Point(10, 20)
        Me.lPreview.Name = "lPreview"
        Me.lPreview.Size = New System.Drawing.Size(200, 24)
        Me.lPreview.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnFore
        '
        Me.btnFore.Location = New System.Drawing.Point(10, 52)
        Me.btnFore.Name = "btnFore"
        Me.btnFore.Size = New System.Drawing.Size(200, 24)
        Me.btnFore.TabIndex = 0
        Me.btnFore.Text = "Цвет текста..."
        Me.btnFore.UseVisualStyleBackColor = True
        '
        'cBack
        '
        Me.cBack.AutoSize = True
        Me.cBack.Location = New System.Drawing.Point(10, 86)
        Me.cBack.Name = "cBack"
        Me.cBack.TabIndex = 1
        Me.cBack.Text = "Фон"
        Me.cBack.UseVisualStyleBackColor = True
        '
        'btnBack
        '
        Me.btnBack.Location = New System.Drawing.Point(70, 82)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(140, 24)
        Me.btnBack.TabIndex = 2
        Me.btnBack.Text = "Цвет фона..."
        Me.btnBack.UseVisualStyleBackColor = True
        '
        'cBold
        '
        Me.cBold.AutoSize = True
        Me.cBold.Location = New System.Drawing.Point(10, 118)
        Me.cBold.Name = "cBold"
        Me.cBold.TabIndex = 3
        Me.cBold.Text = "Жирный"
        Me.cBold.UseVisualStyleBackColor = True
        '
        'cItalic
        '
        Me.cItalic.AutoSize = True
        Me.cItalic.Location = New System.Drawing.Point(10, 141)
        Me.cItalic.Name = "cItalic"
        Me.cItalic.TabIndex = 4
        Me.cItalic.Text = "Курсив"
        Me.cItalic.UseVisualStyleBackColor = True
        '
        'cUnderline
        '
        Me.cUnderline.AutoSize = True
        Me.cUnderline.Location = New System.Drawing.Point(10, 164)
        Me.cUnderline.Name = "cUnderline"
        Me.cUnderline.TabIndex = 5
        Me.cUnderline.Text = "Подчёркнутый"
        Me.cUnderline.UseVisualStyleBackColor = True
        '
        'btnReset
        '
        Me.btnReset.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnReset.Location = New System.Drawing.Point(12, 218)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(110, 25)
        Me.btnReset.TabIndex = 2
        Me.btnReset.Text = "По умолчанию"
        Me.btnReset.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(367, 218)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(85, 25)
        Me.btnClose.TabIndex = 3
        Me.btnClose.Text = "Закрыть"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmHLconfig
        '
        Me.AcceptButton = Me.btnClose
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(464, 255)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ListBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmHLconfig"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Настройка подсветки"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lPreview As System.Windows.Forms.Label
    Friend WithEvents btnFore As System.Windows.Forms.Button
    Friend WithEvents cBack As System.Windows.Forms.CheckBox
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents cBold As System.Windows.Forms.CheckBox
    Friend WithEvents cItalic As System.Windows.Forms.CheckBox
    Friend WithEvents cUnderline As System.Windows.Forms.CheckBox
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
End Class
End Namespace
