Namespace belvinia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportChapters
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tPatterns = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.nSize = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.nParts = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.nMinSize = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cMode = New System.Windows.Forms.ComboBox()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.chPattern = New System.Windows.Forms.ColumnHeader()
        Me.chCount = New System.Windows.Forms.ColumnHeader()
        Me.lResult = New System.Windows.Forms.Label()
        Me.btnSplit = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        CType(Me.nSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nParts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nMinSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(456, 30)
        Me.Label1.Text = "Заголовки глав (регулярные выражения): отмеченные ищутся; щелчок по выделенному шаблону - изменить его, пустой удаляется при сохранении:"
        '
        'tPatterns
        '
        Me.tPatterns.AcceptsReturn = True
        Me.tPatterns.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tPatterns.Font = New System.Drawing.Font("Courier New", 9.0!)
        Me.tPatterns.Location = New System.Drawing.Point(12, 206)
        Me.tPatterns.Multiline = True
        Me.tPatterns.Name = "tPatterns"
        Me.tPatterns.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.tPatterns.Size = New System.Drawing.Size(456, 48)
        Me.tPatterns.TabIndex = 0
        Me.tPatterns.WordWrap = False
        '
        'Label6
        '
        Me.Label6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.Location = New System.Drawing.Point(12, 174)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(456, 30)
        Me.Label6.Text = "Новые шаблоны, по одному в строке (имя главы можно задать комментарием в конце, например (?#Глава $1)):"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.Location = New System.Drawing.Point(12, 264)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(230, 20)
        Me.Label2.Text = "Делить главы по размеру (знаков, 0 - нет):"
        '
        'nSize
        '
        Me.nSize.Increment = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.nSize.Location = New System.Drawing.Point(250, 262)
        Me.nSize.Maximum = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.nSize.Name = "nSize"
        Me.nSize.Size = New System.Drawing.Size(100, 20)
        Me.nSize.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.Location = New System.Drawing.Point(12, 290)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(230, 20)
        Me.Label3.Text = "или на равные части (0 - нет):"
        '
        'nParts
        '
        Me.nParts.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.nParts.Location = New System.Drawing.Point(250, 288)
        Me.nParts.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nParts.Name = "nParts"
        Me.nParts.Size = New System.Drawing.Size(100, 20)
        Me.nParts.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.Location = New System.Drawing.Point(12, 316)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(230, 20)
        Me.Label4.Text = "Минимальный размер части (знаков):"
        '
        'nMinSize
        '
        Me.nMinSize.Increment = New Decimal(New Integer() {500, 0, 0, 0})
        Me.nMinSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.nMinSize.Location = New System.Drawing.Point(250, 314)
        Me.nMinSize.Maximum = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.nMinSize.Name = "nMinSize"
        Me.nMinSize.Size = New System.Drawing.Size(100, 20)
        Me.nMinSize.TabIndex = 3
        Me.nMinSize.Value = New Decimal(New Integer() {500, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.Location = New System.Drawing.Point(12, 342)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(230, 20)
        Me.Label5.Text = "При импорте искать главы:"
        '
        'cMode
        '
        Me.cMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cMode.Items.AddRange(New Object() {"нет", "если в книге одна глава", "всегда"})
        Me.cMode.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cMode.Location = New System.Drawing.Point(250, 340)
        Me.cMode.Name = "cMode"
        Me.cMode.Size = New System.Drawing.Size(218, 21)
        Me.cMode.TabIndex = 4
        '
        'ListView1
        '
        Me.ListView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListView1.CheckBoxes = True
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chPattern, Me.chCount})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.LabelEdit = True
        Me.ListView1.Location = New System.Drawing.Point(12, 42)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(456, 126)
        Me.ListView1.TabIndex = 5
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'chPattern
        '
        Me.chPattern.Text = "Шаблон"
        Me.chPattern.Width = 370
        '
        'chCount
        '
        Me.chCount.Text = "Найдено"
        Me.chCount.Width = 70
        '
        'lResult
        '
        Me.lResult.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lResult.Location = New System.Drawing.Point(12, 377)
        Me.lResult.Name = "lResult"
        Me.lResult.Size = New System.Drawing.Size(150, 20)
        '
        'btnSplit
        '
        Me.btnSplit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSplit.Location = New System.Drawing.Point(168, 373)
        Me.btnSplit.Name = "btnSplit"
        Me.btnSplit.Size = New System.Drawing.Size(95, 25)
        Me.btnSplit.TabIndex = 6
        Me.btnSplit.Text = "Разбить"
        Me.btnSplit.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Location = New System.Drawing.Point(269, 373)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(108, 25)
        Me.btnSave.TabIndex = 7
        Me.btnSave.Text = "Запомнить"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(383, 373)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(85, 25)
        Me.btnClose.TabIndex = 8
        Me.btnClose.Text = "Закрыть"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmImportChapters
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(480, 410)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnSplit)
        Me.Controls.Add(Me.lResult)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.cMode)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.nMinSize)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.nParts)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.nSize)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.tPatterns)
        Me.Controls.Add(Me.Label1)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(440, 440)
        Me.Name = "frmImportChapters"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Поиск глав"
        CType(Me.nSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nParts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nMinSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tPatterns As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents nSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents nParts As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents nMinSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cMode As System.Windows.Forms.ComboBox
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents chPattern As System.Windows.Forms.ColumnHeader
    Friend WithEvents chCount As System.Windows.Forms.ColumnHeader
    Friend WithEvents lResult As System.Windows.Forms.Label
    Friend WithEvents btnSplit As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
End Namespace
