Namespace belvinia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PresetListControl
	Inherits System.Windows.Forms.UserControl

	'Пользовательский элемент управления (UserControl) переопределяет метод Dispose для очистки списка компонентов.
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

	'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
	'Для ее изменения используйте конструктор форм Windows Form.  
	'Не изменяйте ее в редакторе исходного кода.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PresetListControl))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.cPreset = New System.Windows.Forms.ComboBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.tDel = New System.Windows.Forms.ToolStripButton()
        Me.tAdd = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Add13x13.png")
        Me.ImageList1.Images.SetKeyName(1, "saveHS.png")
        Me.ImageList1.Images.SetKeyName(2, "delete16x16.png")
        '
        'cPreset
        '
        Me.cPreset.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cPreset.FormattingEnabled = True
        Me.cPreset.Location = New System.Drawing.Point(0, 26)
        Me.cPreset.Margin = New System.Windows.Forms.Padding(0)
        Me.cPreset.Name = "cPreset"
        Me.cPreset.Size = New System.Drawing.Size(212, 21)
        Me.cPreset.TabIndex = 27
        Me.ToolTip1.SetToolTip(Me.cPreset, "Профиль")
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AllowMerge = False
        Me.ToolStrip1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStrip1.CanOverflow = False
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.GripMargin = New System.Windows.Forms.Padding(0)
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.tDel, Me.tAdd})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Padding = New System.Windows.Forms.Padding(0)
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ToolStrip1.Size = New System.Drawing.Size(212, 26)
        Me.ToolStrip1.TabIndex = 37
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(62, 23)
        Me.ToolStripLabel1.Text = "Профиль:"
        '
        'tDel
        '
        Me.tDel.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tDel.Enabled = False
        Me.tDel.Image = CType(resources.GetObject("tDel.Image"), System.Drawing.Image)
        Me.tDel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tDel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tDel.Name = "tDel"
        Me.tDel.Size = New System.Drawing.Size(23, 23)
        Me.tDel.Text = "Удалить профиль"
        '
        'tAdd
        '
        Me.tAdd.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tAdd.Enabled = False
        Me.tAdd.Image = CType(resources.GetObject("tAdd.Image"), System.Drawing.Image)
        Me.tAdd.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tAdd.Name = "tAdd"
        Me.tAdd.Size = New System.Drawing.Size(23, 23)
        Me.tAdd.Text = "Добавить профиль"
        '
        'PresetListControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.cPreset)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "PresetListControl"
        Me.Size = New System.Drawing.Size(212, 186)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cPreset As System.Windows.Forms.ComboBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents tAdd As System.Windows.Forms.ToolStripButton
End Class
End Namespace
