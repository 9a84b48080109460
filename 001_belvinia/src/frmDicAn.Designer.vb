Namespace belvinia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDicAn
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
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tPresets = New System.Windows.Forms.ToolStripComboBox()
        Me.tPattern = New System.Windows.Forms.ToolStripTextBox()
        Me.tAnalyse = New System.Windows.Forms.ToolStripButton()
        Me.tDicRefresh = New System.Windows.Forms.ToolStripButton()
        Me.tFindRoots = New System.Windows.Forms.ToolStripButton()
        Me.tHide = New System.Windows.Forms.ToolStripButton()
        Me.tExc = New System.Windows.Forms.ToolStripButton()
        Me.tContext = New System.Windows.Forms.ToolStripButton()
        Me.tToDic = New System.Windows.Forms.ToolStripButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.chWord = New System.Windows.Forms.ColumnHeader()
        Me.chCount = New System.Windows.Forms.ColumnHeader()
        Me.tLinked = New System.Windows.Forms.TextBox()
        Me.lStatus = New System.Windows.Forms.Label()
        Me.ToolStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tPresets, Me.tPattern, Me.tAnalyse, Me.tDicRefresh, Me.tFindRoots, Me.tHide, Me.tExc, Me.tContext, Me.tToDic})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(560, 25)
        Me.ToolStrip1.TabIndex = 0
        '
        'tPresets
        '
        Me.tPresets.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tPresets.Name = "tPresets"
        Me.tPresets.Size = New System.Drawing.Size(150, 25)
        Me.tPresets.ToolTipText = "Какие слова искать в тексте"
        '
        'tPattern
        '
        Me.tPattern.Name = "tPattern"
        Me.tPattern.Size = New System.Drawing.Size(120, 25)
        Me.tPattern.ToolTipText = "Регулярное выражение для выбора слов (пусто - все слова)"
        '
        'tAnalyse
        '
        Me.tAnalyse.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tAnalyse.Name = "tAnalyse"
        Me.tAnalyse.Text = "Анализ"
        Me.tAnalyse.ToolTipText = "Повторить анализ текста"
        '
        'tDicRefresh
        '
        Me.tDicRefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tDicRefresh.Name = "tDicRefresh"
        Me.tDicRefresh.Text = "Словари"
        Me.tDicRefresh.ToolTipText = "Проверить слова по словарям"
        '
        'tFindRoots
        '
        Me.tFindRoots.CheckOnClick = True
        Me.tFindRoots.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tFindRoots.Name = "tFindRoots"
        Me.tFindRoots.Text = "Однокоренные"
        Me.tFindRoots.ToolTipText = "Показывать однокоренные слова выбранного слова"
        '
        'tHide
        '
        Me.tHide.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tHide.Name = "tHide"
        Me.tHide.Text = "Скрыть"
        Me.tHide.ToolTipText = "Добавить выбранные слова в исключения"
        '
        'tExc
        '
        Me.tExc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tExc.Name = "tExc"
        Me.tExc.Text = "Исключения"
        Me.tExc.ToolTipText = "Редактировать список исключений"
        '
        'tContext
        '
        Me.tContext.CheckOnClick = True
        Me.tContext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tContext.Name = "tContext"
        Me.tContext.Text = "Контекст"
        Me.tContext.ToolTipText = "Показывать выбранное слово в тексте"
        '
        'tToDic
        '
        Me.tToDic.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tToDic.Name = "tToDic"
        Me.tToDic.Text = "В словарь"
        Me.tToDic.ToolTipText = "Добавить выбранное слово правилом в редактор словарей (или двойной щелчок)"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ListView1)
        Me.Panel1.Controls.Add(Me.tLinked)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Name = "Panel1"
        Me.Panel1.TabIndex = 1
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chWord, Me.chCount})
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView1.FullRowSelect = True
        Me.ListView1.HideSelection = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.ShowItemToolTips = True
        Me.ListView1.TabIndex = 0
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'chWord
        '
        Me.chWord.Text = "Слово"
        Me.chWord.Width = 300
        '
        'chCount
        '
        Me.chCount.Text = "Кол-во"
        Me.chCount.Width = 80
        '
        'tLinked
        '
        Me.tLinked.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tLinked.Multiline = True
        Me.tLinked.Name = "tLinked"
        Me.tLinked.ReadOnly = True
        Me.tLinked.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tLinked.Size = New System.Drawing.Size(560, 50)
        Me.tLinked.TabIndex = 1
        '
        'lStatus
        '
        Me.lStatus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lStatus.Name = "lStatus"
        Me.lStatus.Size = New System.Drawing.Size(560, 18)
        '
        'frmDicAn
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(700, 420)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lStatus)
        Me.Controls.Add(Me.ToolStrip1)
        Me.MinimumSize = New System.Drawing.Size(400, 250)
        Me.Name = "frmDicAn"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Словарный анализ"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tPresets As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tPattern As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tAnalyse As System.Windows.Forms.ToolStripButton
    Friend WithEvents tDicRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents tFindRoots As System.Windows.Forms.ToolStripButton
    Friend WithEvents tHide As System.Windows.Forms.ToolStripButton
    Friend WithEvents tExc As System.Windows.Forms.ToolStripButton
    Friend WithEvents tContext As System.Windows.Forms.ToolStripButton
    Friend WithEvents tToDic As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents chWord As System.Windows.Forms.ColumnHeader
    Friend WithEvents chCount As System.Windows.Forms.ColumnHeader
    Friend WithEvents tLinked As System.Windows.Forms.TextBox
    Friend WithEvents lStatus As System.Windows.Forms.Label
End Class
End Namespace
