Namespace belvinia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class kbVSTlist
    Inherits System.Windows.Forms.UserControl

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

    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(kbVSTlist))
        Me.tAddFile = New System.Windows.Forms.ToolStripButton()
        Me.tDel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tProp = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tUP = New System.Windows.Forms.ToolStripButton()
        Me.tDOWN = New System.Windows.Forms.ToolStripButton()
        Me.vList = New System.Windows.Forms.CheckedListBox()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tAddFile
        '
        Me.tAddFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tAddFile.Image = CType(resources.GetObject("tAddFile.Image"), System.Drawing.Image)
        Me.tAddFile.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tAddFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tAddFile.Name = "tAddFile"
        Me.tAddFile.Size = New System.Drawing.Size(23, 22)
        Me.tAddFile.Text = "Добавить VST плагин"
        '
        'tDel
        '
        Me.tDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tDel.Enabled = False
        Me.tDel.Image = CType(resources.GetObject("tDel.Image"), System.Drawing.Image)
        Me.tDel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tDel.Name = "tDel"
        Me.tDel.Size = New System.Drawing.Size(23, 22)
        Me.tDel.Text = "Удалить плагин из цепочки"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tAddFile, Me.tDel, Me.tProp, Me.ToolStripSeparator1, Me.tUP, Me.tDOWN})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(485, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tProp
        '
        Me.tProp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tProp.Enabled = False
        Me.tProp.Image = CType(resources.GetObject("tProp.Image"), System.Drawing.Image)
        Me.tProp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tProp.Name = "tProp"
        Me.tProp.Size = New System.Drawing.Size(23, 22)
        Me.tProp.Text = "Свойста плагина"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tUP
        '
        Me.tUP.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tUP.Enabled = False
        Me.tUP.Image = CType(resources.GetObject("tUP.Image"), System.Drawing.Image)
        Me.tUP.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tUP.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tUP.Name = "tUP"
        Me.tUP.Size = New System.Drawing.Size(23, 22)
        Me.tUP.Text = "Переместить вверх"
        '
        'tDOWN
        '
        Me.tDOWN.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tDOWN.Enabled = False
        Me.tDOWN.Image = CType(resources.GetObject("tDOWN.Image"), System.Drawing.Image)
        Me.tDOWN.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tDOWN.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tDOWN.Name = "tDOWN"
        Me.tDOWN.Size = New System.Drawing.Size(23, 22)
        Me.tDOWN.Text = "Переместить вниз"
        '
        'vList
        '
        Me.vList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.vList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.vList.FormattingEnabled = True
        Me.vList.IntegralHeight = False
        Me.vList.Location = New System.Drawing.Point(3, 28)
        Me.vList.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.vList.Name = "vList"
        Me.vList.Size = New System.Drawing.Size(481, 201)
        Me.vList.TabIndex = 2
        '
        'kbVSTlist
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.vList)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "kbVSTlist"
        Me.Size = New System.Drawing.Size(485, 229)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tAddFile As System.Windows.Forms.ToolStripButton
    Friend WithEvents tDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents vList As System.Windows.Forms.CheckedListBox
    Friend WithEvents tProp As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tUP As System.Windows.Forms.ToolStripButton
    Friend WithEvents tDOWN As System.Windows.Forms.ToolStripButton

End Class
End Namespace
