Namespace belvinia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class kbPlayListEditor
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(kbPlayListEditor))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tAddFile = New System.Windows.Forms.ToolStripButton()
        Me.tAddFolder = New System.Windows.Forms.ToolStripButton()
        Me.tDel = New System.Windows.Forms.ToolStripButton()
        Me.tClear = New System.Windows.Forms.ToolStripButton()
        Me.tSave = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tShuffle = New System.Windows.Forms.ToolStripButton()
        Me.tLoad = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.tSingleStream = New System.Windows.Forms.ToolStripButton()
        Me.tCUE = New System.Windows.Forms.ToolStripButton()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolStrip1.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tAddFile, Me.tAddFolder, Me.tDel, Me.tClear, Me.tSave, Me.ToolStripSeparator3, Me.tShuffle, Me.tLoad, Me.ToolStripLabel1, Me.ToolStripSeparator2, Me.ToolStripLabel2, Me.tSingleStream, Me.tCUE})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(487, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tAddFile
        '
        Me.tAddFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tAddFile.Image = CType(resources.GetObject("tAddFile.Image"), System.Drawing.Image)
        Me.tAddFile.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tAddFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tAddFile.Name = "tAddFile"
        Me.tAddFile.Size = New System.Drawing.Size(23, 22)
        Me.tAddFile.Text = "Добавить файл"
        '
        'tAddFolder
        '
        Me.tAddFolder.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tAddFolder.Image = CType(resources.GetObject("tAddFolder.Image"), System.Drawing.Image)
        Me.tAddFolder.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tAddFolder.Name = "tAddFolder"
        Me.tAddFolder.Size = New System.Drawing.Size(23, 22)
        Me.tAddFolder.Text = "Добавить папку с аудиофайлами"
        '
        'tDel
        '
        Me.tDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tDel.Enabled = False
        Me.tDel.Image = CType(resources.GetObject("tDel.Image"), System.Drawing.Image)
        Me.tDel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tDel.Name = "tDel"
        Me.tDel.Size = New System.Drawing.Size(23, 22)
        Me.tDel.Text = "Удалить выбранные файлы из списка"
        '
        'tClear
        '
        Me.tClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tClear.Image = CType(resources.GetObject("tClear.Image"), System.Drawing.Image)
        Me.tClear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tClear.Name = "tClear"
        Me.tClear.Size = New System.Drawing.Size(23, 22)
        Me.tClear.Text = "Очистить список"
        '
        'tSave
        '
        Me.tSave.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tSave.Image = CType(resources.GetObject("tSave.Image"), System.Drawing.Image)
        Me.tSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tSave.Name = "tSave"
        Me.tSave.Size = New System.Drawing.Size(23, 22)
        Me.tSave.Text = "Сохранить плейлист как..."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'tShuffle
        '
        Me.tShuffle.CheckOnClick = True
        Me.tShuffle.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tShuffle.Image = CType(resources.GetObject("tShuffle.Image"), System.Drawing.Image)
        Me.tShuffle.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tShuffle.Name = "tShuffle"
        Me.tShuffle.Size = New System.Drawing.Size(23, 22)
        Me.tShuffle.Text = "В случайном порядке (shuffle)"
        '
        'tLoad
        '
        Me.tLoad.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tLoad.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tLoad.Image = CType(resources.GetObject("tLoad.Image"), System.Drawing.Image)
        Me.tLoad.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tLoad.Name = "tLoad"
        Me.tLoad.Size = New System.Drawing.Size(23, 22)
        Me.tLoad.Text = "Открыть плейлист"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(61, 22)
        Me.ToolStripLabel1.Text = "Плейлист"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Image = CType(resources.GetObject("ToolStripLabel2.Image"), System.Drawing.Image)
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(56, 22)
        Me.ToolStripLabel2.Text = "x-fade"
        Me.ToolStripLabel2.ToolTipText = "Эффект плавного перехода между треками (сведение в секундах)"
        '
        'tSingleStream
        '
        Me.tSingleStream.CheckOnClick = True
        Me.tSingleStream.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tSingleStream.Image = CType(resources.GetObject("tSingleStream.Image"), System.Drawing.Image)
        Me.tSingleStream.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tSingleStream.Margin = New System.Windows.Forms.Padding(70, 1, 0, 2)
        Me.tSingleStream.Name = "tSingleStream"
        Me.tSingleStream.Size = New System.Drawing.Size(23, 22)
        Me.tSingleStream.Text = "Непрерывное воспроизведение"
        Me.tSingleStream.ToolTipText = resources.GetString("tSingleStream.ToolTipText")
        '
        'tCUE
        '
        Me.tCUE.CheckOnClick = True
        Me.tCUE.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tCUE.Image = CType(resources.GetObject("tCUE.Image"), System.Drawing.Image)
        Me.tCUE.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tCUE.Name = "tCUE"
        Me.tCUE.Size = New System.Drawing.Size(23, 22)
        Me.tCUE.Text = "Записывать .CUE лог микшируемых треков"
        '
        'ListBox1
        '
        Me.ListBox1.AllowDrop = True
        Me.ListBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.IntegralHeight = False
        Me.ListBox1.Location = New System.Drawing.Point(-1, 28)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListBox1.Size = New System.Drawing.Size(489, 236)
        Me.ListBox1.TabIndex = 1
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.DecimalPlaces = 1
        Me.NumericUpDown1.Location = New System.Drawing.Point(182, 3)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(65, 20)
        Me.NumericUpDown1.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.NumericUpDown1, "Эффект плавного перехода между треками (сведение в секундах)")
        Me.NumericUpDown1.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'kbPlayListEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.NumericUpDown1)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "kbPlayListEditor"
        Me.Size = New System.Drawing.Size(487, 263)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tAddFile As System.Windows.Forms.ToolStripButton
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents tAddFolder As System.Windows.Forms.ToolStripButton
    Friend WithEvents tDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents tClear As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tShuffle As System.Windows.Forms.ToolStripButton
    Friend WithEvents tSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents tLoad As System.Windows.Forms.ToolStripButton
    Friend WithEvents tSingleStream As System.Windows.Forms.ToolStripButton
    Friend WithEvents tCUE As System.Windows.Forms.ToolStripButton

End Class
End Namespace
