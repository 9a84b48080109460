Namespace belvinia
Partial Class frmDiced
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDiced))
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.btnAddRule = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnDelRule = New System.Windows.Forms.Button()
        Me.CheckCaseSens = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button3 = New System.Windows.Forms.Button()
        Me.CheckRegEx = New System.Windows.Forms.CheckBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.btnCopyPat = New System.Windows.Forms.Button()
        Me.CheckHover = New System.Windows.Forms.CheckBox()
        Me.sbtnSaveRule = New belvinia.wyDay.Controls.SplitButton()
        Me.smenuSaveRule = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cAutoSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckComment = New System.Windows.Forms.CheckBox()
        Me.CheckRegexHL = New System.Windows.Forms.CheckBox()
        Me.lERR = New System.Windows.Forms.Label()
        Me.cPatternAutoSize = New System.Windows.Forms.CheckBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.filterDelayTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStripFilter = New System.Windows.Forms.ToolStrip()
        Me.filterText = New System.Windows.Forms.ToolStripComboBox()
        Me.tClearFilter = New System.Windows.Forms.ToolStripButton()
        Me.tFilter = New System.Windows.Forms.ToolStripDropDownButton()
        Me.AutoFilterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Af0ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Af250ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Af500ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Af750ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Af1000ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Af1500ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Af2000ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Af3000ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.fPresetEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tFilterShowTop = New ToolStripRadioButtonMenuItem()
        Me.tFilterShowBottom = New ToolStripRadioButtonMenuItem()
        Me.tFilterAutoCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.tFilterSearchIn = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tSearchInPattern = New ToolStripRadioButtonMenuItem()
        Me.tSearchInResult = New ToolStripRadioButtonMenuItem()
        Me.tSearchInRule = New ToolStripRadioButtonMenuItem()
        Me.tFilterComments = New System.Windows.Forms.ToolStripButton()
        Me.tFilterNegative = New System.Windows.Forms.ToolStripButton()
        Me.tFilterIgnoreCase = New System.Windows.Forms.ToolStripButton()
        Me.tFilterRegEx = New System.Windows.Forms.ToolStripButton()
        Me.tFilterCount = New System.Windows.Forms.ToolStripLabel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.FastColoredTextBox1 = New FastColoredTextBoxNS.FastColoredTextBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolSelectDic = New System.Windows.Forms.ToolStripButton()
        Me.ToolNew = New System.Windows.Forms.ToolStripButton()
        Me.ToolOpen = New System.Windows.Forms.ToolStripButton()
        Me.ToolSave = New System.Windows.Forms.ToolStripButton()
        Me.tFAV = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tFavSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.tFavAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.tFavRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.comboDic = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolMetaD = New System.Windows.Forms.ToolStripButton()
        Me.tTextMode = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tCut = New System.Windows.Forms.ToolStripButton()
        Me.tCopy = New System.Windows.Forms.ToolStripButton()
        Me.tPaste = New System.Windows.Forms.ToolStripButton()
        Me.tSendTo = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tDel = New System.Windows.Forms.ToolStripButton()
        Me.tMultiSelect = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tHelp = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tFont1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tFont2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tVoice = New System.Windows.Forms.ToolStripDropDownButton()
        Me.AutoSpeak = New System.Windows.Forms.ToolStripButton()
        Me.tSort = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tSortA = New System.Windows.Forms.ToolStripMenuItem()
        Me.tSortT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tSortL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tRoots = New System.Windows.Forms.ToolStripButton()
        Me.tHighLight = New System.Windows.Forms.ToolStripButton()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.tInPlaceEdit = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.DicTb = New FastColoredTextBoxNS.FastColoredTextBox()
        Me.dicList = New modMisc.ListViewDB()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.rMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.rmCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.rmCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.rmPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.rmDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageListColumnHeaders = New System.Windows.Forms.ImageList(Me.components)
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.smenuSaveRule.SuspendLayout()
        Me.ToolStripFilter.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.FastColoredTextBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DicTb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.rMenu.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBox2
        '
        Me.TextBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox2.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.TextBox2.Location = New System.Drawing.Point(47, 1)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(363, 20)
        Me.TextBox2.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.TextBox2, "Грячие клавиши:" & vbCrLf & "Insert - символ ударения ""<""" & vbCrLf & "Alt+Insert - символ короткого ударения "">""" & vbCrLf & "Ctrl+Пробел - произнести введенный текст")
        '
        'btnAddRule
        '
        Me.btnAddRule.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddRule.BackColor = System.Drawing.SystemColors.Control
        Me.btnAddRule.ImageIndex = 1
        Me.btnAddRule.ImageList = Me.ImageList1
        Me.btnAddRule.Location = New System.Drawing.Point(370, 34)
        Me.btnAddRule.Name = "btnAddRule"
        Me.btnAddRule.Size = New System.Drawing.Size(40, 25)
        Me.btnAddRule.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.btnAddRule, "Сохранить как новое правило" & vbCrLf & vbCrLf & "ЛКМ - вставка после текущей позиции" & vbCrLf & "ПКМ - вставка перед текущей позицией")
        Me.btnAddRule.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "EditTableHS.png")
        Me.ImageList1.Images.SetKeyName(1, "AddTableHS.png")
        Me.ImageList1.Images.SetKeyName(2, "DeleteHS.png")
        Me.ImageList1.Images.SetKeyName(3, "Undo.png")
        Me.ImageList1.Images.SetKeyName(4, "case_sens1.png")
        Me.ImageList1.Images.SetKeyName(5, "case_sens2.png")
        Me.ImageList1.Images.SetKeyName(6, "AudioHS.png")
        Me.ImageList1.Images.SetKeyName(7, "aster.png")
        Me.ImageList1.Images.SetKeyName(8, "saveHS.png")
        Me.ImageList1.Images.SetKeyName(9, "regex.png")
        Me.ImageList1.Images.SetKeyName(10, "rightarrow.png")
        Me.ImageList1.Images.SetKeyName(11, "EditTableHS_red.png")
        Me.ImageList1.Images.SetKeyName(12, "size_height_16.png")
        Me.ImageList1.Images.SetKeyName(13, "size_height_16_checked.png")
        '
        'btnDelRule
        '
        Me.btnDelRule.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelRule.ImageIndex = 2
        Me.btnDelRule.ImageList = Me.ImageList1
        Me.btnDelRule.Location = New System.Drawing.Point(269, 34)
        Me.btnDelRule.Name = "btnDelRule"
        Me.btnDelRule.Size = New System.Drawing.Size(40, 25)
        Me.btnDelRule.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.btnDelRule, "Удалить выделенное правило")
        Me.btnDelRule.UseVisualStyleBackColor = True
        '
        'CheckCaseSens
        '
        Me.CheckCaseSens.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckCaseSens.Appearance = System.Windows.Forms.Appearance.Button
        Me.CheckCaseSens.ImageIndex = 5
        Me.CheckCaseSens.ImageList = Me.ImageList1
        Me.CheckCaseSens.Location = New System.Drawing.Point(46, 34)
        Me.CheckCaseSens.Name = "CheckCaseSens"
        Me.CheckCaseSens.Size = New System.Drawing.Size(40, 25)
        Me.CheckCaseSens.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.CheckCaseSens, "Чувствительность шаблона правила к регистру")
        Me.CheckCaseSens.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button3.ImageIndex = 7
        Me.Button3.ImageList = Me.ImageList1
        Me.Button3.Location = New System.Drawing.Point(92, 34)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(40, 25)
        Me.Button3.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.Button3, "Перебор масок шаблона")
        Me.Button3.UseVisualStyleBackColor = True
        '
        'CheckRegEx
        '
        Me.CheckRegEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckRegEx.Appearance = System.Windows.Forms.Appearance.Button
        Me.CheckRegEx.Image = CType(resources.GetObject("CheckRegEx.Image"), System.Drawing.Image)
        Me.CheckRegEx.Location = New System.Drawing.Point(0, 34)
        Me.CheckRegEx.Name = "CheckRegEx"
        Me.CheckRegEx.Size = New System.Drawing.Size(40, 25)
        Me.CheckRegEx.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.CheckRegEx, "Использовать регулярное выражение в качестве шаблона")
        Me.CheckRegEx.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button4.Location = New System.Drawing.Point(47, 34)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(40, 25)
        Me.Button4.TabIndex = 10
        Me.Button4.Text = "<"
        Me.ToolTip1.SetToolTip(Me.Button4, "Вставить символ ударения" & vbCrLf & "ЛКМ или [Insert] - ""<""" & vbCrLf & "ПКМ или [Alt]+[Insert]- "">""")
        Me.Button4.UseVisualStyleBackColor = True
        '
        'btnCopyPat
        '
        Me.btnCopyPat.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnCopyPat.Location = New System.Drawing.Point(0, 1)
        Me.btnCopyPat.Name = "btnCopyPat"
        Me.btnCopyPat.Size = New System.Drawing.Size(40, 22)
        Me.btnCopyPat.TabIndex = 0
        Me.btnCopyPat.Text = "="
        Me.ToolTip1.SetToolTip(Me.btnCopyPat, "Копировать текст из поля шаблона в поле произношения")
        Me.btnCopyPat.UseVisualStyleBackColor = True
        '
        'CheckHover
        '
        Me.CheckHover.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckHover.Appearance = System.Windows.Forms.Appearance.Button
        Me.CheckHover.Image = CType(resources.GetObject("CheckHover.Image"), System.Drawing.Image)
        Me.CheckHover.Location = New System.Drawing.Point(93, 34)
        Me.CheckHover.Name = "CheckHover"
        Me.CheckHover.Size = New System.Drawing.Size(40, 25)
        Me.CheckHover.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.CheckHover, "Включить / отключить режим упрощенной вставки ударения одним кликом мышью")
        Me.CheckHover.UseVisualStyleBackColor = True
        '
        'sbtnSaveRule
        '
        Me.sbtnSaveRule.AccessibleRole = System.Windows.Forms.AccessibleRole.SplitButton
        Me.sbtnSaveRule.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sbtnSaveRule.BackColor = System.Drawing.SystemColors.Control
        Me.sbtnSaveRule.ContextMenuStrip = Me.smenuSaveRule
        Me.sbtnSaveRule.Image = CType(resources.GetObject("sbtnSaveRule.Image"), System.Drawing.Image)
        Me.sbtnSaveRule.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.sbtnSaveRule.Location = New System.Drawing.Point(315, 34)
        Me.sbtnSaveRule.Name = "sbtnSaveRule"
        Me.sbtnSaveRule.Size = New System.Drawing.Size(49, 25)
        Me.sbtnSaveRule.SplitMenuStrip = Me.smenuSaveRule
        Me.sbtnSaveRule.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.sbtnSaveRule, "Сохранить изменения в выделенном правиле")
        Me.sbtnSaveRule.UseVisualStyleBackColor = False
        '
        'smenuSaveRule
        '
        Me.smenuSaveRule.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cAutoSave})
        Me.smenuSaveRule.Name = "smenuSaveRule"
        Me.smenuSaveRule.Size = New System.Drawing.Size(165, 26)
        '
        'cAutoSave
        '
        Me.cAutoSave.CheckOnClick = True
        Me.cAutoSave.Name = "cAutoSave"
        Me.cAutoSave.Size = New System.Drawing.Size(164, 22)
        Me.cAutoSave.Text = "Автосохранение"
        Me.cAutoSave.ToolTipText = "Автоматически сохранять правило при редактировании"
        '
        'CheckComment
        '
        Me.CheckComment.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckComment.Appearance = System.Windows.Forms.Appearance.Button
        Me.CheckComment.Location = New System.Drawing.Point(371, 34)
        Me.CheckComment.Name = "CheckComment"
        Me.CheckComment.Size = New System.Drawing.Size(40, 25)
        Me.CheckComment.TabIndex = 13
        Me.CheckComment.Text = "//"
        Me.CheckComment.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.CheckComment, "Комментарий" & vbCrLf & "Записи, отмеченные этим флагом игнорируются при обработке.")
        Me.CheckComment.UseVisualStyleBackColor = True
        '
        'CheckRegexHL
        '
        Me.CheckRegexHL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckRegexHL.Appearance = System.Windows.Forms.Appearance.Button
        Me.CheckRegexHL.Enabled = False
        Me.CheckRegexHL.Image = CType(resources.GetObject("CheckRegexHL.Image"), System.Drawing.Image)
        Me.CheckRegexHL.Location = New System.Drawing.Point(184, 34)
        Me.CheckRegexHL.Name = "CheckRegexHL"
        Me.CheckRegexHL.Size = New System.Drawing.Size(25, 25)
        Me.CheckRegexHL.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.CheckRegexHL, "Подсветка синтаксиса регулярных выражений" & vbCrLf & "Правый клик для настройки")
        Me.CheckRegexHL.UseVisualStyleBackColor = True
        '
        'lERR
        '
        Me.lERR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lERR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lERR.Image = CType(resources.GetObject("lERR.Image"), System.Drawing.Image)
        Me.lERR.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lERR.Location = New System.Drawing.Point(283, 302)
        Me.lERR.Name = "lERR"
        Me.lERR.Size = New System.Drawing.Size(100, 29)
        Me.lERR.TabIndex = 35
        Me.lERR.Text = "Label1"
        Me.lERR.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lERR, "Ошибка в регулярном выражении")
        Me.lERR.UseCompatibleTextRendering = True
        Me.lERR.UseMnemonic = False
        Me.lERR.Visible = False
        '
        'cPatternAutoSize
        '
        Me.cPatternAutoSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cPatternAutoSize.Appearance = System.Windows.Forms.Appearance.Button
        Me.cPatternAutoSize.Checked = True
        Me.cPatternAutoSize.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cPatternAutoSize.ImageKey = "size_height_16_checked.png"
        Me.cPatternAutoSize.ImageList = Me.ImageList1
        Me.cPatternAutoSize.Location = New System.Drawing.Point(215, 34)
        Me.cPatternAutoSize.Name = "cPatternAutoSize"
        Me.cPatternAutoSize.Size = New System.Drawing.Size(25, 25)
        Me.cPatternAutoSize.TabIndex = 37
        Me.ToolTip1.SetToolTip(Me.cPatternAutoSize, "Автоматически подгонять размер панели ввода по высоте строки")
        Me.cPatternAutoSize.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button2.ImageIndex = 6
        Me.Button2.ImageList = Me.ImageList1
        Me.Button2.Location = New System.Drawing.Point(0, 34)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(40, 25)
        Me.Button2.TabIndex = 9
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button1.ImageIndex = 6
        Me.Button1.ImageList = Me.ImageList1
        Me.Button1.Location = New System.Drawing.Point(138, 34)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(40, 25)
        Me.Button1.TabIndex = 10
        Me.Button1.UseVisualStyleBackColor = True
        '
        'filterDelayTimer
        '
        Me.filterDelayTimer.Interval = 500
        '
        'ToolStripFilter
        '
        Me.ToolStripFilter.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripFilter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.filterText, Me.tClearFilter, Me.tFilter, Me.tFilterSearchIn, Me.tFilterComments, Me.tFilterNegative, Me.tFilterIgnoreCase, Me.tFilterRegEx, Me.tFilterCount})
        Me.ToolStripFilter.Location = New System.Drawing.Point(0, 25)
        Me.ToolStripFilter.Name = "ToolStripFilter"
        Me.ToolStripFilter.Padding = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.ToolStripFilter.Size = New System.Drawing.Size(828, 25)
        Me.ToolStripFilter.TabIndex = 28
        Me.ToolStripFilter.Text = "ToolFilter"
        '
        'filterText
        '
        Me.filterText.AutoSize = False
        Me.filterText.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.filterText.Items.AddRange(New Object() {"", "(?#Латиница)[A-z]", "(?#Кириллица)[А-яЁё]", "(?#цифры)\d"})
        Me.filterText.Name = "filterText"
        Me.filterText.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.filterText.Size = New System.Drawing.Size(200, 23)
        Me.filterText.ToolTipText = "Фильтр"
        '
        'tClearFilter
        '
        Me.tClearFilter.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tClearFilter.Enabled = False
        Me.tClearFilter.Image = CType(resources.GetObject("tClearFilter.Image"), System.Drawing.Image)
        Me.tClearFilter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tClearFilter.Name = "tClearFilter"
        Me.tClearFilter.Size = New System.Drawing.Size(23, 21)
        Me.tClearFilter.Text = "Очистить строку поиска"
        '
        'tFilter
        '
        Me.tFilter.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tFilter.AutoSize = False
        Me.tFilter.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tFilter.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AutoFilterToolStripMenuItem, Me.fPresetEdit, Me.ToolStripSeparator6, Me.ToolStripMenuItem3, Me.tFilterAutoCopy})
        Me.tFilter.Image = CType(resources.GetObject("tFilter.Image"), System.Drawing.Image)
        Me.tFilter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tFilter.Name = "tFilter"
        Me.tFilter.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tFilter.Size = New System.Drawing.Size(29, 20)
        Me.tFilter.Text = "Настройки фильтра"
        Me.tFilter.ToolTipText = "Настройки фильтра"
        '
        'AutoFilterToolStripMenuItem
        '
        Me.AutoFilterToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AutoFilterToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Af0ToolStripMenuItem, Me.Af250ToolStripMenuItem, Me.Af500ToolStripMenuItem, Me.Af750ToolStripMenuItem, Me.Af1000ToolStripMenuItem, Me.Af1500ToolStripMenuItem, Me.Af2000ToolStripMenuItem, Me.Af3000ToolStripMenuItem})
        Me.AutoFilterToolStripMenuItem.Name = "AutoFilterToolStripMenuItem"
        Me.AutoFilterToolStripMenuItem.Size = New System.Drawing.Size(270, 22)
        Me.AutoFilterToolStripMenuItem.Text = "Автофильтр"
        Me.AutoFilterToolStripMenuItem.Visible = False
        '
        'Af0ToolStripMenuItem
        '
        Me.Af0ToolStripMenuItem.CheckOnClick = True
        Me.Af0ToolStripMenuItem.Name = "Af0ToolStripMenuItem"
        Me.Af0ToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.Af0ToolStripMenuItem.Text = "Выкл"
        '
        'Af250ToolStripMenuItem
        '
        Me.Af250ToolStripMenuItem.CheckOnClick = True
        Me.Af250ToolStripMenuItem.Name = "Af250ToolStripMenuItem"
        Me.Af250ToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.Af250ToolStripMenuItem.Text = "0,25 секунды"
        Me.Af250ToolStripMenuItem.ToolTipText = "Задержка автоматического применения фильтра при вводе текста"
        '
        'Af500ToolStripMenuItem
        '
        Me.Af500ToolStripMenuItem.Checked = True
        Me.Af500ToolStripMenuItem.CheckOnClick = True
        Me.Af500ToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Af500ToolStripMenuItem.Name = "Af500ToolStripMenuItem"
        Me.Af500ToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.Af500ToolStripMenuItem.Text = "0,5 секунды"
        Me.Af500ToolStripMenuItem.ToolTipText = "Задержка автоматического применения фильтра при вводе текста"
        '
        'Af750ToolStripMenuItem
        '
        Me.Af750ToolStripMenuItem.CheckOnClick = True
        Me.Af750ToolStripMenuItem.Name = "Af750ToolStripMenuItem"
        Me.Af750ToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.Af750ToolStripMenuItem.Text = "0,75 секунды"
        Me.Af750ToolStripMenuItem.ToolTipText = "Задержка автоматического применения фильтра при вводе текста"
        '
        'Af1000ToolStripMenuItem
        '
        Me.Af1000ToolStripMenuItem.CheckOnClick = True
        Me.Af1000ToolStripMenuItem.Name = "Af1000ToolStripMenuItem"
        Me.Af1000ToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.Af1000ToolStripMenuItem.Text = "1 секунда"
        Me.Af1000ToolStripMenuItem.ToolTipText = "Задержка автоматического применения фильтра при вводе текста"
        '
        'Af1500ToolStripMenuItem
        '
        Me.Af1500ToolStripMenuItem.CheckOnClick = True
        Me.Af1500ToolStripMenuItem.Name = "Af1500ToolStripMenuItem"
        Me.Af1500ToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.Af1500ToolStripMenuItem.Text = "1,5 секунды"
        Me.Af1500ToolStripMenuItem.ToolTipText = "Задержка автоматического применения фильтра при вводе текста"
        '
        'Af2000ToolStripMenuItem
        '
        Me.Af2000ToolStripMenuItem.CheckOnClick = True
        Me.Af2000ToolStripMenuItem.Name = "Af2000ToolStripMenuItem"
        Me.Af2000ToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.Af2000ToolStripMenuItem.Text = "2 секунды"
        Me.Af2000ToolStripMenuItem.ToolTipText = "Задержка автоматического применения фильтра при вводе текста"
        '
        'Af3000ToolStripMenuItem
        '
        Me.Af3000ToolStripMenuItem.CheckOnClick = True
        Me.Af3000ToolStripMenuItem.Name = "Af3000ToolStripMenuItem"
        Me.Af3000ToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.Af3000ToolStripMenuItem.Text = "3 секунды"
        Me.Af3000ToolStripMenuItem.ToolTipText = "Задержка автоматического применения фильтра при вводе текста"
        '
        'fPresetEdit
        '
        Me.fPresetEdit.Image = CType(resources.GetObject("fPresetEdit.Image"), System.Drawing.Image)
        Me.fPresetEdit.Name = "fPresetEdit"
        Me.fPresetEdit.Size = New System.Drawing.Size(270, 22)
        Me.fPresetEdit.Text = "Редактировать шаблоны-заготовки"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(267, 6)
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tFilterShowTop, Me.tFilterShowBottom})
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(270, 22)
        Me.ToolStripMenuItem3.Text = "Расположение панели фильтра"
        '
        'tFilterShowTop
        '
        Me.tFilterShowTop.Checked = True
        Me.tFilterShowTop.CheckOnClick = True
        Me.tFilterShowTop.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tFilterShowTop.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tFilterShowTop.Name = "tFilterShowTop"
        Me.tFilterShowTop.Size = New System.Drawing.Size(112, 22)
        Me.tFilterShowTop.Tag = "0"
        Me.tFilterShowTop.Text = "Сверху"
        '
        'tFilterShowBottom
        '
        Me.tFilterShowBottom.CheckOnClick = True
        Me.tFilterShowBottom.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tFilterShowBottom.Name = "tFilterShowBottom"
        Me.tFilterShowBottom.Size = New System.Drawing.Size(112, 22)
        Me.tFilterShowBottom.Tag = "1"
        Me.tFilterShowBottom.Text = "Снизу"
        '
        'tFilterAutoCopy
        '
        Me.tFilterAutoCopy.CheckOnClick = True
        Me.tFilterAutoCopy.Image = CType(resources.GetObject("tFilterAutoCopy.Image"), System.Drawing.Image)
        Me.tFilterAutoCopy.Name = "tFilterAutoCopy"
        Me.tFilterAutoCopy.Size = New System.Drawing.Size(270, 22)
        Me.tFilterAutoCopy.Text = "Автозаполнение правила"
        Me.tFilterAutoCopy.ToolTipText = "Автоматически заполнять поля шаблона и произношения при вводе текста в поле фильтра"
        '
        'tFilterSearchIn
        '
        Me.tFilterSearchIn.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tFilterSearchIn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tFilterSearchIn.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tSearchInPattern, Me.tSearchInResult, Me.tSearchInRule})
        Me.tFilterSearchIn.Image = CType(resources.GetObject("tFilterSearchIn.Image"), System.Drawing.Image)
        Me.tFilterSearchIn.Name = "tFilterSearchIn"
        Me.tFilterSearchIn.Size = New System.Drawing.Size(29, 21)
        Me.tFilterSearchIn.Text = "Искать в поле:"
        '
        'tSearchInPattern
        '
        Me.tSearchInPattern.Checked = True
        Me.tSearchInPattern.CheckOnClick = True
        Me.tSearchInPattern.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tSearchInPattern.Name = "tSearchInPattern"
        Me.tSearchInPattern.Size = New System.Drawing.Size(195, 22)
        Me.tSearchInPattern.Tag = "0"
        Me.tSearchInPattern.Text = "Шаблон"
        '
        'tSearchInResult
        '
        Me.tSearchInResult.CheckOnClick = True
        Me.tSearchInResult.Name = "tSearchInResult"
        Me.tSearchInResult.Size = New System.Drawing.Size(195, 22)
        Me.tSearchInResult.Tag = "1"
        Me.tSearchInResult.Text = "Произношение"
        '
        'tSearchInRule
        '
        Me.tSearchInRule.CheckOnClick = True
        Me.tSearchInRule.Name = "tSearchInRule"
        Me.tSearchInRule.Size = New System.Drawing.Size(195, 22)
        Me.tSearchInRule.Tag = "2"
        Me.tSearchInRule.Text = "Всё правило целиком"
        '
        'tFilterComments
        '
        Me.tFilterComments.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tFilterComments.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tFilterComments.Image = CType(resources.GetObject("tFilterComments.Image"), System.Drawing.Image)
        Me.tFilterComments.Name = "tFilterComments"
        Me.tFilterComments.Size = New System.Drawing.Size(23, 21)
        Me.tFilterComments.Text = "Скрыть комментарии"
        '
        'tFilterNegative
        '
        Me.tFilterNegative.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tFilterNegative.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tFilterNegative.Image = CType(resources.GetObject("tFilterNegative.Image"), System.Drawing.Image)
        Me.tFilterNegative.Name = "tFilterNegative"
        Me.tFilterNegative.Size = New System.Drawing.Size(23, 21)
        Me.tFilterNegative.Text = "Негативный фильтр"
        Me.tFilterNegative.ToolTipText = "Инверсия фильтра:" & vbCrLf & "Показывать только правила НЕ соответствующие шаблону"
        '
        'tFilterIgnoreCase
        '
        Me.tFilterIgnoreCase.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tFilterIgnoreCase.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tFilterIgnoreCase.Image = CType(resources.GetObject("tFilterIgnoreCase.Image"), System.Drawing.Image)
        Me.tFilterIgnoreCase.Name = "tFilterIgnoreCase"
        Me.tFilterIgnoreCase.Size = New System.Drawing.Size(23, 21)
        Me.tFilterIgnoreCase.Text = "Игнорировать регистр"
        Me.tFilterIgnoreCase.ToolTipText = "Игнорировать регистр символов в строке поиска"
        '
        'tFilterRegEx
        '
        Me.tFilterRegEx.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tFilterRegEx.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tFilterRegEx.Image = CType(resources.GetObject("tFilterRegEx.Image"), System.Drawing.Image)
        Me.tFilterRegEx.Name = "tFilterRegEx"
        Me.tFilterRegEx.Size = New System.Drawing.Size(23, 21)
        Me.tFilterRegEx.Text = "RegEx"
        Me.tFilterRegEx.ToolTipText = "Использовать регулярные выражения в строке поиска"
        '
        'tFilterCount
        '
        Me.tFilterCount.AutoSize = False
        Me.tFilterCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tFilterCount.Name = "tFilterCount"
        Me.tFilterCount.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tFilterCount.Size = New System.Drawing.Size(40, 21)
        Me.tFilterCount.Text = "0"
        Me.tFilterCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.cPatternAutoSize)
        Me.SplitContainer1.Panel1.Controls.Add(Me.FastColoredTextBox1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CheckRegexHL)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CheckComment)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CheckRegEx)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Button3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Button1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CheckCaseSens)
        Me.SplitContainer1.Panel1MinSize = 180
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.sbtnSaveRule)
        Me.SplitContainer1.Panel2.Controls.Add(Me.CheckHover)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnCopyPat)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Button4)
        Me.SplitContainer1.Panel2.Controls.Add(Me.TextBox2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnAddRule)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnDelRule)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Button2)
        Me.SplitContainer1.Panel2MinSize = 278
        Me.SplitContainer1.Size = New System.Drawing.Size(829, 61)
        Me.SplitContainer1.SplitterDistance = 414
        Me.SplitContainer1.TabIndex = 29
        '
        'FastColoredTextBox1
        '
        Me.FastColoredTextBox1.AcceptsReturn = False
        Me.FastColoredTextBox1.AcceptsTab = False
        Me.FastColoredTextBox1.AllowDrop = False
        Me.FastColoredTextBox1.AllowMacroRecording = False
        Me.FastColoredTextBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FastColoredTextBox1.AutoIndent = False
        Me.FastColoredTextBox1.BackBrush = Nothing
        Me.FastColoredTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FastColoredTextBox1.CharHeight = 12
        Me.FastColoredTextBox1.CharWidth = 7
        Me.FastColoredTextBox1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.FastColoredTextBox1.DelayedTextChangedInterval = 500
        Me.FastColoredTextBox1.DisabledColor = System.Drawing.Color.FromArgb(100, 180, 180, 180)
        Me.FastColoredTextBox1.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.FastColoredTextBox1.HighlightFoldingIndicator = False
        Me.FastColoredTextBox1.IsReplaceMode = False
        Me.FastColoredTextBox1.LeftBracket = "("c
        Me.FastColoredTextBox1.LeftBracket2 = "["c
        Me.FastColoredTextBox1.Location = New System.Drawing.Point(1, 1)
        Me.FastColoredTextBox1.Margin = New System.Windows.Forms.Padding(0)
        Me.FastColoredTextBox1.Multiline = False
        Me.FastColoredTextBox1.Name = "FastColoredTextBox1"
        Me.FastColoredTextBox1.Paddings = New System.Windows.Forms.Padding(0)
        Me.FastColoredTextBox1.RightBracket = ")"c
        Me.FastColoredTextBox1.RightBracket2 = "]"c
        Me.FastColoredTextBox1.SelectionColor = System.Drawing.Color.FromArgb(60, 0, 0, 255)
        Me.FastColoredTextBox1.ServiceLinesColor = System.Drawing.Color.Transparent
        Me.FastColoredTextBox1.ShowLineNumbers = False
        Me.FastColoredTextBox1.ShowScrollBars = False
        Me.FastColoredTextBox1.Size = New System.Drawing.Size(410, 28)
        Me.FastColoredTextBox1.TabIndex = 36
        Me.FastColoredTextBox1.WordWrap = True
        Me.FastColoredTextBox1.WordWrapMode = FastColoredTextBoxNS.WordWrapMode.CharWrapControlWidth
        Me.FastColoredTextBox1.Zoom = 100
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolSelectDic, Me.ToolNew, Me.ToolOpen, Me.ToolSave, Me.tFAV, Me.comboDic, Me.ToolMetaD, Me.tTextMode, Me.ToolStripButton2, Me.ToolStripSeparator1, Me.tCut, Me.tCopy, Me.tPaste, Me.tSendTo, Me.tDel, Me.tMultiSelect, Me.ToolStripSeparator2, Me.tHelp, Me.ToolStripButton1, Me.tVoice, Me.AutoSpeak, Me.tSort, Me.ToolStripSeparator4, Me.tRoots, Me.tHighLight})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(828, 25)
        Me.ToolStrip1.TabIndex = 30
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolSelectDic
        '
        Me.ToolSelectDic.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolSelectDic.Image = CType(resources.GetObject("ToolSelectDic.Image"), System.Drawing.Image)
        Me.ToolSelectDic.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolSelectDic.Name = "ToolSelectDic"
        Me.ToolSelectDic.Size = New System.Drawing.Size(23, 22)
        Me.ToolSelectDic.Text = "ToolStripButton2"
        Me.ToolSelectDic.ToolTipText = "Выбрать активные словари"
        '
        'ToolNew
        '
        Me.ToolNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolNew.Image = CType(resources.GetObject("ToolNew.Image"), System.Drawing.Image)
        Me.ToolNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolNew.Name = "ToolNew"
        Me.ToolNew.Size = New System.Drawing.Size(23, 22)
        Me.ToolNew.Text = "ToolStripButton1"
        Me.ToolNew.ToolTipText = "Создать новый словарь"
        '
        'ToolOpen
        '
        Me.ToolOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolOpen.Image = CType(resources.GetObject("ToolOpen.Image"), System.Drawing.Image)
        Me.ToolOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolOpen.Name = "ToolOpen"
        Me.ToolOpen.Size = New System.Drawing.Size(23, 22)
        Me.ToolOpen.Text = "ToolStripButton2"
        Me.ToolOpen.ToolTipText = "Импортировать словарь"
        '
        'ToolSave
        '
        Me.ToolSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolSave.Image = CType(resources.GetObject("ToolSave.Image"), System.Drawing.Image)
        Me.ToolSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolSave.Name = "ToolSave"
        Me.ToolSave.Size = New System.Drawing.Size(23, 22)
        Me.ToolSave.Text = "Сохранить изменения в текущем словаре"
        '
        'tFAV
        '
        Me.tFAV.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tFAV.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tFavSeparator, Me.tFavAdd, Me.tFavRemove})
        Me.tFAV.Image = CType(resources.GetObject("tFAV.Image"), System.Drawing.Image)
        Me.tFAV.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tFAV.Name = "tFAV"
        Me.tFAV.Size = New System.Drawing.Size(29, 22)
        Me.tFAV.Text = "Избранное"
        Me.tFAV.ToolTipText = "Избранное" & vbCrLf & "(часто редактируемые словари)"
        '
        'tFavSeparator
        '
        Me.tFavSeparator.Name = "tFavSeparator"
        Me.tFavSeparator.Size = New System.Drawing.Size(194, 6)
        Me.tFavSeparator.Tag = ""
        '
        'tFavAdd
        '
        Me.tFavAdd.Image = CType(resources.GetObject("tFavAdd.Image"), System.Drawing.Image)
        Me.tFavAdd.Name = "tFavAdd"
        Me.tFavAdd.Size = New System.Drawing.Size(197, 22)
        Me.tFavAdd.Tag = ""
        Me.tFavAdd.Text = "Добавить в избранное"
        Me.tFavAdd.ToolTipText = "Добавить текущий словарь в меню ""избранное"""
        '
        'tFavRemove
        '
        Me.tFavRemove.Image = CType(resources.GetObject("tFavRemove.Image"), System.Drawing.Image)
        Me.tFavRemove.Name = "tFavRemove"
        Me.tFavRemove.Size = New System.Drawing.Size(197, 22)
        Me.tFavRemove.Tag = ""
        Me.tFavRemove.Text = "Убрать из избранного"
        Me.tFavRemove.ToolTipText = "Убрать текущий словарь из меню избранного"
        Me.tFavRemove.Visible = False
        '
        'comboDic
        '
        Me.comboDic.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboDic.DropDownWidth = 240
        Me.comboDic.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.comboDic.MaxDropDownItems = 16
        Me.comboDic.Name = "comboDic"
        Me.comboDic.Size = New System.Drawing.Size(184, 25)
        '
        'ToolMetaD
        '
        Me.ToolMetaD.CheckOnClick = True
        Me.ToolMetaD.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolMetaD.Image = CType(resources.GetObject("ToolMetaD.Image"), System.Drawing.Image)
        Me.ToolMetaD.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolMetaD.Name = "ToolMetaD"
        Me.ToolMetaD.Size = New System.Drawing.Size(23, 22)
        Me.ToolMetaD.Text = "ToolStripButton1"
        Me.ToolMetaD.ToolTipText = "Режим мета-словаря" & vbCrLf & "Отображаются правила всех активных словарей." & vbCrLf & "Добавление новых правил в этом режиме невозможно!"
        '
        'tTextMode
        '
        Me.tTextMode.CheckOnClick = True
        Me.tTextMode.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tTextMode.Image = CType(resources.GetObject("tTextMode.Image"), System.Drawing.Image)
        Me.tTextMode.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tTextMode.Name = "tTextMode"
        Me.tTextMode.Size = New System.Drawing.Size(23, 22)
        Me.tTextMode.Text = "Текстовый режим"
        Me.tTextMode.ToolTipText = "Текстовый режим отображения словарей"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton2.Text = "Показать окно отладки словарей"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tCut
        '
        Me.tCut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tCut.Image = My.Resources.graphics.CutHS
        Me.tCut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tCut.Name = "tCut"
        Me.tCut.Size = New System.Drawing.Size(23, 22)
        Me.tCut.Text = "Вырезать выбранные правила в буфер обмена"
        '
        'tCopy
        '
        Me.tCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tCopy.Image = My.Resources.graphics.CopyHS
        Me.tCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tCopy.Name = "tCopy"
        Me.tCopy.Size = New System.Drawing.Size(23, 22)
        Me.tCopy.Text = "Копировать выбранные правила в буфер обмена"
        '
        'tPaste
        '
        Me.tPaste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tPaste.Image = My.Resources.graphics.PasteHS
        Me.tPaste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tPaste.Name = "tPaste"
        Me.tPaste.Size = New System.Drawing.Size(23, 22)
        Me.tPaste.Text = "Вставить правила из буфера обмена"
        '
        'tSendTo
        '
        Me.tSendTo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tSendTo.Image = CType(resources.GetObject("tSendTo.Image"), System.Drawing.Image)
        Me.tSendTo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tSendTo.Name = "tSendTo"
        Me.tSendTo.Size = New System.Drawing.Size(29, 22)
        Me.tSendTo.Text = "Прерместить выбранные правила в другой словарь"
        '
        'tDel
        '
        Me.tDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tDel.Image = CType(resources.GetObject("tDel.Image"), System.Drawing.Image)
        Me.tDel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tDel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tDel.Name = "tDel"
        Me.tDel.Size = New System.Drawing.Size(23, 22)
        Me.tDel.Text = "Удалить выбранные правила"
        '
        'tMultiSelect
        '
        Me.tMultiSelect.CheckOnClick = True
        Me.tMultiSelect.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tMultiSelect.Image = CType(resources.GetObject("tMultiSelect.Image"), System.Drawing.Image)
        Me.tMultiSelect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tMultiSelect.Name = "tMultiSelect"
        Me.tMultiSelect.Size = New System.Drawing.Size(23, 22)
        Me.tMultiSelect.Text = "Включить выделение нескольких правил"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tHelp
        '
        Me.tHelp.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tHelp.Image = CType(resources.GetObject("tHelp.Image"), System.Drawing.Image)
        Me.tHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tHelp.Name = "tHelp"
        Me.tHelp.Size = New System.Drawing.Size(23, 22)
        Me.tHelp.Text = "Справочная информация"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tFont1, Me.tFont2})
        Me.ToolStripButton1.Image = My.Resources.graphics.FontHS
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(29, 22)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        Me.ToolStripButton1.ToolTipText = "Выбрать шрифт"
        '
        'tFont1
        '
        Me.tFont1.Name = "tFont1"
        Me.tFont1.Size = New System.Drawing.Size(122, 22)
        Me.tFont1.Text = "Шрифт 1"
        Me.tFont1.ToolTipText = "Основной шрифт (список правил, поле фильтра, произношения)"
        '
        'tFont2
        '
        Me.tFont2.Name = "tFont2"
        Me.tFont2.Size = New System.Drawing.Size(122, 22)
        Me.tFont2.Text = "Шрифт 2"
        Me.tFont2.ToolTipText = "Моноширинный шрифт для подсветки синтаксиса (текстовый режим, поле ввода шаблона)"
        '
        'tVoice
        '
        Me.tVoice.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tVoice.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tVoice.Image = CType(resources.GetObject("tVoice.Image"), System.Drawing.Image)
        Me.tVoice.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tVoice.Name = "tVoice"
        Me.tVoice.Size = New System.Drawing.Size(29, 22)
        Me.tVoice.Text = "Параметры голоса (скорость / тембр)"
        '
        'AutoSpeak
        '
        Me.AutoSpeak.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.AutoSpeak.CheckOnClick = True
        Me.AutoSpeak.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AutoSpeak.Image = CType(resources.GetObject("AutoSpeak.Image"), System.Drawing.Image)
        Me.AutoSpeak.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AutoSpeak.Name = "AutoSpeak"
        Me.AutoSpeak.Size = New System.Drawing.Size(23, 22)
        Me.AutoSpeak.Text = "ToolStripButton1"
        Me.AutoSpeak.ToolTipText = "Автоматически произносить правило при выборе"
        '
        'tSort
        '
        Me.tSort.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tSort.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tSortA, Me.tSortT, Me.tSortL})
        Me.tSort.Image = CType(resources.GetObject("tSort.Image"), System.Drawing.Image)
        Me.tSort.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tSort.Name = "tSort"
        Me.tSort.Size = New System.Drawing.Size(29, 22)
        Me.tSort.Text = "Сортировка"
        '
        'tSortA
        '
        Me.tSortA.Image = CType(resources.GetObject("tSortA.Image"), System.Drawing.Image)
        Me.tSortA.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tSortA.Name = "tSortA"
        Me.tSortA.Size = New System.Drawing.Size(240, 24)
        Me.tSortA.Text = "По алфавиту (А-Я)"
        '
        'tSortT
        '
        Me.tSortT.Image = CType(resources.GetObject("tSortT.Image"), System.Drawing.Image)
        Me.tSortT.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tSortT.Name = "tSortT"
        Me.tSortT.Size = New System.Drawing.Size(240, 24)
        Me.tSortT.Text = "По типу ($A-a-$a*-a*-#a)"
        '
        'tSortL
        '
        Me.tSortL.Image = CType(resources.GetObject("tSortL.Image"), System.Drawing.Image)
        Me.tSortL.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tSortL.Name = "tSortL"
        Me.tSortL.Size = New System.Drawing.Size(240, 24)
        Me.tSortL.Text = "По длине (длинные в начале)"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'tRoots
        '
        Me.tRoots.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tRoots.Image = CType(resources.GetObject("tRoots.Image"), System.Drawing.Image)
        Me.tRoots.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tRoots.Name = "tRoots"
        Me.tRoots.Size = New System.Drawing.Size(23, 22)
        Me.tRoots.Text = "Искать однокоренные слова в словаре"
        '
        'tHighLight
        '
        Me.tHighLight.CheckOnClick = True
        Me.tHighLight.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tHighLight.Image = CType(resources.GetObject("tHighLight.Image"), System.Drawing.Image)
        Me.tHighLight.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tHighLight.Name = "tHighLight"
        Me.tHighLight.Size = New System.Drawing.Size(23, 22)
        Me.tHighLight.Text = "Подсветка синтаксиса"
        Me.tHighLight.ToolTipText = "Подсветка синтаксиса регулярных выражений" & vbCrLf & "Правый клик для настройки"
        Me.tHighLight.Visible = False
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.Button5)
        Me.SplitContainer2.Panel1.Controls.Add(Me.tInPlaceEdit)
        Me.SplitContainer2.Panel1.Controls.Add(Me.ToolStripFilter)
        Me.SplitContainer2.Panel1.Controls.Add(Me.PictureBox1)
        Me.SplitContainer2.Panel1.Controls.Add(Me.ToolStrip1)
        Me.SplitContainer2.Panel1.Controls.Add(Me.DicTb)
        Me.SplitContainer2.Panel1.Controls.Add(Me.dicList)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer1)
        Me.SplitContainer2.Panel2MinSize = 64
        Me.SplitContainer2.Size = New System.Drawing.Size(828, 419)
        Me.SplitContainer2.SplitterDistance = 351
        Me.SplitContainer2.TabIndex = 31
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(570, 99)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(75, 23)
        Me.Button5.TabIndex = 33
        Me.Button5.Text = "Button5"
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Visible = False
        '
        'tInPlaceEdit
        '
        Me.tInPlaceEdit.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tInPlaceEdit.Location = New System.Drawing.Point(355, 233)
        Me.tInPlaceEdit.Margin = New System.Windows.Forms.Padding(0)
        Me.tInPlaceEdit.MinimumSize = New System.Drawing.Size(8, 8)
        Me.tInPlaceEdit.Name = "tInPlaceEdit"
        Me.tInPlaceEdit.Size = New System.Drawing.Size(100, 20)
        Me.tInPlaceEdit.TabIndex = 32
        Me.tInPlaceEdit.Text = "123"
        Me.tInPlaceEdit.Visible = False
        Me.tInPlaceEdit.WordWrap = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(616, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(17, 15)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 31
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'DicTb
        '
        Me.DicTb.AllowMacroRecording = False
        Me.DicTb.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DicTb.AutoIndent = False
        Me.DicTb.AutoIndentExistingLines = False
        Me.DicTb.AutoScrollMinSize = New System.Drawing.Size(25, 12)
        Me.DicTb.BackBrush = Nothing
        Me.DicTb.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DicTb.CharHeight = 12
        Me.DicTb.CharWidth = 7
        Me.DicTb.CurrentLineColor = System.Drawing.Color.Gainsboro
        Me.DicTb.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DicTb.DelayedTextChangedInterval = 500
        Me.DicTb.DisabledColor = System.Drawing.Color.FromArgb(100, 180, 180, 180)
        Me.DicTb.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.DicTb.HighlightFoldingIndicator = False
        Me.DicTb.IsReplaceMode = False
        Me.DicTb.LeftBracket = "("c
        Me.DicTb.LeftBracket2 = "["c
        Me.DicTb.Location = New System.Drawing.Point(2, 56)
        Me.DicTb.Margin = New System.Windows.Forms.Padding(0)
        Me.DicTb.Name = "DicTb"
        Me.DicTb.Paddings = New System.Windows.Forms.Padding(0)
        Me.DicTb.RightBracket = ")"c
        Me.DicTb.RightBracket2 = "]"c
        Me.DicTb.SelectionColor = System.Drawing.Color.FromArgb(60, 0, 0, 255)
        Me.DicTb.ServiceLinesColor = System.Drawing.Color.Transparent
        Me.DicTb.Size = New System.Drawing.Size(826, 295)
        Me.DicTb.TabIndex = 37
        Me.DicTb.Visible = False
        Me.DicTb.WordWrapMode = FastColoredTextBoxNS.WordWrapMode.CharWrapControlWidth
        Me.DicTb.Zoom = 100
        '
        'dicList
        '
        Me.dicList.AllowDrop = True
        Me.dicList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dicList.AutoArrange = False
        Me.dicList.BackColor = System.Drawing.SystemColors.Window
        Me.dicList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dicList.CausesValidation = False
        Me.dicList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.dicList.ContextMenuStrip = Me.rMenu
        Me.dicList.FullRowSelect = True
        Me.dicList.GridLines = True
        Me.dicList.LabelWrap = False
        Me.dicList.Location = New System.Drawing.Point(1, 56)
        Me.dicList.MultiSelect = False
        Me.dicList.Name = "dicList"
        Me.dicList.ShowGroups = False
        Me.dicList.Size = New System.Drawing.Size(827, 295)
        Me.dicList.SmallImageList = Me.ImageListColumnHeaders
        Me.dicList.TabIndex = 0
        Me.dicList.UseCompatibleStateImageBehavior = False
        Me.dicList.View = System.Windows.Forms.View.Details
        Me.dicList.VirtualMode = True
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "шаблон"
        Me.ColumnHeader1.Width = 320
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "произношение"
        Me.ColumnHeader2.Width = 320
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "тип"
        Me.ColumnHeader3.Width = 40
        '
        'rMenu
        '
        Me.rMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.rmCut, Me.rmCopy, Me.rmPaste, Me.rmDelete})
        Me.rMenu.Name = "rMenu"
        Me.rMenu.Size = New System.Drawing.Size(140, 92)
        '
        'rmCut
        '
        Me.rmCut.Image = My.Resources.graphics.CutHS
        Me.rmCut.Name = "rmCut"
        Me.rmCut.Size = New System.Drawing.Size(139, 22)
        Me.rmCut.Text = "Вырезать"
        '
        'rmCopy
        '
        Me.rmCopy.Image = My.Resources.graphics.CopyHS
        Me.rmCopy.Name = "rmCopy"
        Me.rmCopy.Size = New System.Drawing.Size(139, 22)
        Me.rmCopy.Text = "Копировать"
        '
        'rmPaste
        '
        Me.rmPaste.Image = My.Resources.graphics.PasteHS
        Me.rmPaste.Name = "rmPaste"
        Me.rmPaste.Size = New System.Drawing.Size(139, 22)
        Me.rmPaste.Text = "Вставить"
        '
        'rmDelete
        '
        Me.rmDelete.Image = My.Resources.graphics.delete16x16
        Me.rmDelete.Name = "rmDelete"
        Me.rmDelete.Size = New System.Drawing.Size(139, 22)
        Me.rmDelete.Text = "Удалить"
        '
        'ImageListColumnHeaders
        '
        Me.ImageListColumnHeaders.ImageStream = CType(resources.GetObject("ImageListColumnHeaders.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListColumnHeaders.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListColumnHeaders.Images.SetKeyName(0, "Filter.png")
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer3.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Panel1Collapsed = True
        Me.SplitContainer3.Panel1MinSize = 294
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer3.Panel2MinSize = 186
        Me.SplitContainer3.Size = New System.Drawing.Size(832, 423)
        Me.SplitContainer3.SplitterDistance = 294
        Me.SplitContainer3.TabIndex = 32
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 426)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(831, 22)
        Me.StatusStrip1.TabIndex = 33
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'frmDiced
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.ClientSize = New System.Drawing.Size(831, 448)
        Me.Controls.Add(Me.lERR)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.SplitContainer3)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(587, 440)
        Me.Name = "frmDiced"
        Me.Text = "BelviNia - редактор словарей ударений"
        Me.smenuSaveRule.ResumeLayout(False)
        Me.ToolStripFilter.ResumeLayout(False)
        Me.ToolStripFilter.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.FastColoredTextBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DicTb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.rMenu.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
