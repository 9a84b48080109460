Namespace belvinia
Partial Class frmImport
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImport))
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnSetFolder = New belvinia.wyDay.Controls.SplitButton()
        Me.OutFolderMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OutFolderDefault = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.addMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.addAuto = New System.Windows.Forms.ToolStripMenuItem()
        Me.addCombine = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextName = New System.Windows.Forms.TextBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.chkSearchICase = New System.Windows.Forms.CheckBox()
        Me.pGetTitle = New System.Windows.Forms.PictureBox()
        Me.pGetAuthor = New System.Windows.Forms.PictureBox()
        Me.pGetSeq = New System.Windows.Forms.PictureBox()
        Me.chkSearchRegEx = New System.Windows.Forms.CheckBox()
        Me.btnSearchtxtBack = New System.Windows.Forms.Button()
        Me.btnSearchtxt = New System.Windows.Forms.Button()
        Me.btnReplaceSel = New System.Windows.Forms.Button()
        Me.btnReplacetxt = New System.Windows.Forms.Button()
        Me.btnReplaceSelB = New System.Windows.Forms.Button()
        Me.btnReplaceSelF = New System.Windows.Forms.Button()
        Me.btnReplaceUndo = New System.Windows.Forms.Button()
        Me.btnAdd = New belvinia.wyDay.Controls.SplitButton()
        Me.TabScripts = New System.Windows.Forms.TabPage()
        Me.PanelScriptUI = New System.Windows.Forms.Panel()
        Me.ComboScripts = New System.Windows.Forms.ComboBox()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.tScriptConfig = New System.Windows.Forms.ToolStripButton()
        Me.tScriptRefresh = New System.Windows.Forms.ToolStripButton()
        Me.tScriptUndo = New System.Windows.Forms.ToolStripButton()
        Me.tScriptRun = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextAuthor = New System.Windows.Forms.TextBox()
        Me.PicZoom = New System.Windows.Forms.PictureBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.tPic = New System.Windows.Forms.ToolStrip()
        Me.tPicOpen = New System.Windows.Forms.ToolStripButton()
        Me.tPicSave = New System.Windows.Forms.ToolStripButton()
        Me.tPicDel = New System.Windows.Forms.ToolStripButton()
        Me.tPicZoom = New System.Windows.Forms.ToolStripButton()
        Me.tPicText = New System.Windows.Forms.ToolStripLabel()
        Me.tPicPrev = New System.Windows.Forms.ToolStripButton()
        Me.tPicNext = New System.Windows.Forms.ToolStripButton()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextSeqN = New System.Windows.Forms.TextBox()
        Me.TextSeq = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.pnlChapters = New System.Windows.Forms.Panel()
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip()
        Me.tchpSearch = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tchpRename = New System.Windows.Forms.ToolStripButton()
        Me.tchpDel = New System.Windows.Forms.ToolStripButton()
        Me.tchpConj = New System.Windows.Forms.ToolStripButton()
        Me.tchpClear = New System.Windows.Forms.ToolStripButton()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chpMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.chpRename = New System.Windows.Forms.ToolStripMenuItem()
        Me.chpDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.SearchTable = New System.Windows.Forms.TableLayoutPanel()
        Me.findlabel = New System.Windows.Forms.Label()
        Me.txtSearchString = New System.Windows.Forms.TextBox()
        Me.txtReplaceString = New System.Windows.Forms.TextBox()
        Me.replacelabel = New System.Windows.Forms.Label()
        Me.bookText = New System.Windows.Forms.TextBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.FastTB = New FastTextBoxCtl()
        Me.loadingPic = New System.Windows.Forms.PictureBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tOpenFile = New System.Windows.Forms.ToolStripButton()
        Me.tSaveFile = New System.Windows.Forms.ToolStripButton()
        Me.tFileName = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.tHTML = New System.Windows.Forms.ToolStripDropDownButton()
        Me.TMenuHTMLSplitbyheaders = New System.Windows.Forms.ToolStripMenuItem()
        Me.tMenuHTMLFormat = New System.Windows.Forms.ToolStripMenuItem()
        Me.tEdit = New System.Windows.Forms.ToolStripButton()
        Me.tFB2 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tMenuFB2SplitSections = New System.Windows.Forms.ToolStripMenuItem()
        Me.tMenuFB2SplitSub = New System.Windows.Forms.ToolStripMenuItem()
        Me.tMenuFB2Cover = New System.Windows.Forms.ToolStripMenuItem()
        Me.tMenuFB2Images = New System.Windows.Forms.ToolStripMenuItem()
        Me.tMenuFB2Annotation = New System.Windows.Forms.ToolStripMenuItem()
        Me.tMenuFB2Notes = New System.Windows.Forms.ToolStripMenuItem()
        Me.tMenuFB2Notes0 = New belvinia.ToolStripRadioButtonMenuItem()
        Me.tMenuFB2Notes1 = New belvinia.ToolStripRadioButtonMenuItem()
        Me.tMenuFB2Notes3 = New belvinia.ToolStripRadioButtonMenuItem()
        Me.tMenuFB2Notes2 = New belvinia.ToolStripRadioButtonMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tMenuFB2Pattern = New System.Windows.Forms.ToolStripMenuItem()
        Me.tMenuFB2Format = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tLen = New System.Windows.Forms.ToolStripLabel()
        Me.tbMenu = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tbFast = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbReadOnly = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.tSearchPanel = New System.Windows.Forms.ToolStripButton()
        Me.lUnch = New System.Windows.Forms.Label()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.txtUpdTimer = New System.Windows.Forms.Timer(Me.components)
        Me.tHideTpic = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.OutFolderMenu.SuspendLayout()
        Me.addMenu.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pGetTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pGetAuthor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pGetSeq, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabScripts.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        CType(Me.PicZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.tPic.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.pnlChapters.SuspendLayout()
        Me.ToolStrip3.SuspendLayout()
        Me.chpMenu.SuspendLayout()
        Me.SearchTable.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.loadingPic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.HelpProvider1.SetHelpKeyword(Me.Button1, "btncancel")
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(119, 465)
        Me.Button1.Name = "Button1"
        Me.HelpProvider1.SetShowHelp(Me.Button1, True)
        Me.Button1.Size = New System.Drawing.Size(98, 29)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Отмена"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.btnSetFolder)
        Me.GroupBox1.Controls.Add(Me.CheckBox5)
        Me.GroupBox1.Controls.Add(Me.CheckBox4)
        Me.GroupBox1.Controls.Add(Me.CheckBox3)
        Me.GroupBox1.Controls.Add(Me.Button9)
        Me.GroupBox1.Controls.Add(Me.Button6)
        Me.GroupBox1.Controls.Add(Me.CheckBox2)
        Me.GroupBox1.Controls.Add(Me.CheckBox1)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 350)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(211, 111)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Обработка"
        '
        'btnSetFolder
        '
        Me.btnSetFolder.AccessibleRole = System.Windows.Forms.AccessibleRole.SplitButton
        Me.btnSetFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSetFolder.ContextMenuStrip = Me.OutFolderMenu
        Me.btnSetFolder.Image = CType(resources.GetObject("btnSetFolder.Image"), System.Drawing.Image)
        Me.btnSetFolder.Location = New System.Drawing.Point(160, 81)
        Me.btnSetFolder.Name = "btnSetFolder"
        Me.btnSetFolder.Size = New System.Drawing.Size(42, 24)
        Me.btnSetFolder.SplitMenuStrip = Me.OutFolderMenu
        Me.btnSetFolder.TabIndex = 7
        Me.btnSetFolder.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSetFolder.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnSetFolder, "Каталог назначения аудиокниги" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(по умолчанию)")
        Me.btnSetFolder.UseVisualStyleBackColor = True
        '
        'OutFolderMenu
        '
        Me.OutFolderMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OutFolderDefault})
        Me.OutFolderMenu.Name = "OutFolderMenu"
        Me.OutFolderMenu.Size = New System.Drawing.Size(160, 26)
        '
        'OutFolderDefault
        '
        Me.OutFolderDefault.Image = CType(resources.GetObject("OutFolderDefault.Image"), System.Drawing.Image)
        Me.OutFolderDefault.Name = "OutFolderDefault"
        Me.OutFolderDefault.Size = New System.Drawing.Size(159, 22)
        Me.OutFolderDefault.Text = "По умолчанию"
        Me.OutFolderDefault.ToolTipText = "Будет использован каталог по-умолчанию, заданный в настройках программы"
        '
        'CheckBox5
        '
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.Location = New System.Drawing.Point(7, 90)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(76, 17)
        Me.CheckBox5.TabIndex = 6
        Me.CheckBox5.Text = "БиЛингво"
        Me.ToolTip1.SetToolTip(Me.CheckBox5, "Расставить метки смены движка для фрагментов на иностранных языках")
        Me.CheckBox5.UseVisualStyleBackColor = True
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Checked = True
        Me.CheckBox4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox4.Location = New System.Drawing.Point(7, 72)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(108, 17)
        Me.CheckBox4.TabIndex = 3
        Me.CheckBox4.Text = "Римские цифры"
        Me.ToolTip1.SetToolTip(Me.CheckBox4, "Переобразовывать римские цифры в текст")
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Checked = True
        Me.CheckBox3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.HelpProvider1.SetHelpKeyword(Me.CheckBox3, "enablenumeric")
        Me.CheckBox3.Location = New System.Drawing.Point(7, 54)
        Me.CheckBox3.Name = "CheckBox3"
        Me.HelpProvider1.SetShowHelp(Me.CheckBox3, True)
        Me.CheckBox3.Size = New System.Drawing.Size(101, 17)
        Me.CheckBox3.TabIndex = 2
        Me.CheckBox3.Text = "Числительные"
        Me.ToolTip1.SetToolTip(Me.CheckBox3, "Включить преобразование чисел в текст (с учетом словаря склонения числительных)")
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.AccessibleName = "Выбрать активные словари"
        Me.Button9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.Button9, "selectdic")
        Me.Button9.Image = CType(resources.GetObject("Button9.Image"), System.Drawing.Image)
        Me.Button9.Location = New System.Drawing.Point(160, 13)
        Me.Button9.Name = "Button9"
        Me.HelpProvider1.SetShowHelp(Me.Button9, True)
        Me.Button9.Size = New System.Drawing.Size(42, 24)
        Me.Button9.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.Button9, "Выбрать активные словари")
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.AccessibleName = "Словарный анализ текста"
        Me.Button6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.Button6, "dictanalyze")
        Me.Button6.Image = CType(resources.GetObject("Button6.Image"), System.Drawing.Image)
        Me.Button6.Location = New System.Drawing.Point(160, 39)
        Me.Button6.Name = "Button6"
        Me.HelpProvider1.SetShowHelp(Me.Button6, True)
        Me.Button6.Size = New System.Drawing.Size(42, 24)
        Me.Button6.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.Button6, "Словарный анализ текста" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(поиск новых слов, имен собственных для занесения в словарь ударений)")
        Me.Button6.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Checked = True
        Me.CheckBox2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.HelpProvider1.SetHelpKeyword(Me.CheckBox2, "enabledictionary")
        Me.CheckBox2.Location = New System.Drawing.Point(7, 36)
        Me.CheckBox2.Name = "CheckBox2"
        Me.HelpProvider1.SetShowHelp(Me.CheckBox2, True)
        Me.CheckBox2.Size = New System.Drawing.Size(119, 17)
        Me.CheckBox2.TabIndex = 1
        Me.CheckBox2.Text = "Словари ударений"
        Me.ToolTip1.SetToolTip(Me.CheckBox2, "Включить фоновую обработку словарями после добавления книги в библиотеку")
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.HelpProvider1.SetHelpKeyword(Me.CheckBox1, "dialoganalyze")
        Me.CheckBox1.Location = New System.Drawing.Point(7, 18)
        Me.CheckBox1.Name = "CheckBox1"
        Me.HelpProvider1.SetShowHelp(Me.CheckBox1, True)
        Me.CheckBox1.Size = New System.Drawing.Size(113, 17)
        Me.CheckBox1.TabIndex = 0
        Me.CheckBox1.Text = "Анализ диалогов"
        Me.ToolTip1.SetToolTip(Me.CheckBox1, "Расставить метки для смены параметров голоса в диалогах")
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'addMenu
        '
        Me.addMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.addAuto, Me.addCombine})
        Me.addMenu.Name = "addMenu"
        Me.addMenu.Size = New System.Drawing.Size(322, 48)
        '
        'addAuto
        '
        Me.addAuto.Image = CType(resources.GetObject("addAuto.Image"), System.Drawing.Image)
        Me.addAuto.Name = "addAuto"
        Me.addAuto.Size = New System.Drawing.Size(321, 22)
        Me.addAuto.Text = "Добавить все файлы как отдельные проекты"
        Me.addAuto.ToolTipText = "Добавить группу файлов в автоматическом режиме с текущими настройками импорта"
        '
        'addCombine
        '
        Me.addCombine.Name = "addCombine"
        Me.addCombine.Size = New System.Drawing.Size(321, 22)
        Me.addCombine.Text = "Объединить файлы в один проект"
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.HelpProvider1.SetHelpKeyword(Me.Label2, "bookinfo")
        Me.Label2.Location = New System.Drawing.Point(3, 169)
        Me.Label2.Name = "Label2"
        Me.HelpProvider1.SetShowHelp(Me.Label2, True)
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Название:"
        '
        'TextName
        '
        Me.TextName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.TextName, "bookinfo")
        Me.TextName.Location = New System.Drawing.Point(6, 188)
        Me.TextName.Name = "TextName"
        Me.HelpProvider1.SetShowHelp(Me.TextName, True)
        Me.TextName.Size = New System.Drawing.Size(187, 20)
        Me.TextName.TabIndex = 1
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel1, Me.ToolStripProgressBar1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 501)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(840, 22)
        Me.StatusStrip1.TabIndex = 22
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(825, 17)
        Me.ToolStripStatusLabel2.Spring = True
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(168, 16)
        Me.ToolStripProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ToolStripProgressBar1.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox1.InitialImage = CType(resources.GetObject("PictureBox1.InitialImage"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(6, 6)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(187, 160)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 30
        Me.PictureBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox1, "Обложка")
        '
        'chkSearchICase
        '
        Me.chkSearchICase.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkSearchICase.AutoSize = True
        Me.chkSearchICase.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSearchICase.Checked = True
        Me.chkSearchICase.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SearchTable.SetColumnSpan(Me.chkSearchICase, 3)
        Me.chkSearchICase.Location = New System.Drawing.Point(487, 3)
        Me.chkSearchICase.Name = "chkSearchICase"
        Me.chkSearchICase.Size = New System.Drawing.Size(45, 17)
        Me.chkSearchICase.TabIndex = 2
        Me.chkSearchICase.Text = "А=а"
        Me.ToolTip1.SetToolTip(Me.chkSearchICase, "Игнорировать регистр символов при поиске / замене")
        Me.chkSearchICase.UseVisualStyleBackColor = True
        '
        'pGetTitle
        '
        Me.pGetTitle.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pGetTitle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pGetTitle.Image = CType(resources.GetObject("pGetTitle.Image"), System.Drawing.Image)
        Me.pGetTitle.Location = New System.Drawing.Point(165, 172)
        Me.pGetTitle.Name = "pGetTitle"
        Me.pGetTitle.Size = New System.Drawing.Size(27, 14)
        Me.pGetTitle.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pGetTitle.TabIndex = 44
        Me.pGetTitle.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pGetTitle, "Копировать выделенный текст")
        Me.pGetTitle.Visible = False
        '
        'pGetAuthor
        '
        Me.pGetAuthor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pGetAuthor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pGetAuthor.Image = CType(resources.GetObject("pGetAuthor.Image"), System.Drawing.Image)
        Me.pGetAuthor.Location = New System.Drawing.Point(165, 214)
        Me.pGetAuthor.Name = "pGetAuthor"
        Me.pGetAuthor.Size = New System.Drawing.Size(27, 14)
        Me.pGetAuthor.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pGetAuthor.TabIndex = 45
        Me.pGetAuthor.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pGetAuthor, "Копировать выделенный текст")
        Me.pGetAuthor.Visible = False
        '
        'pGetSeq
        '
        Me.pGetSeq.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pGetSeq.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pGetSeq.Image = CType(resources.GetObject("pGetSeq.Image"), System.Drawing.Image)
        Me.pGetSeq.Location = New System.Drawing.Point(108, 253)
        Me.pGetSeq.Name = "pGetSeq"
        Me.pGetSeq.Size = New System.Drawing.Size(27, 14)
        Me.pGetSeq.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pGetSeq.TabIndex = 46
        Me.pGetSeq.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pGetSeq, "Копировать выделенный текст")
        Me.pGetSeq.Visible = False
        '
        'chkSearchRegEx
        '
        Me.chkSearchRegEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkSearchRegEx.AutoSize = True
        Me.chkSearchRegEx.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSearchRegEx.Checked = True
        Me.chkSearchRegEx.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SearchTable.SetColumnSpan(Me.chkSearchRegEx, 3)
        Me.chkSearchRegEx.Location = New System.Drawing.Point(549, 3)
        Me.chkSearchRegEx.Name = "chkSearchRegEx"
        Me.chkSearchRegEx.Size = New System.Drawing.Size(58, 17)
        Me.chkSearchRegEx.TabIndex = 3
        Me.chkSearchRegEx.Text = "RegEx"
        Me.ToolTip1.SetToolTip(Me.chkSearchRegEx, "Использовать регулярные выражения при поиске / замене")
        Me.chkSearchRegEx.UseVisualStyleBackColor = True
        '
        'btnSearchtxtBack
        '
        Me.btnSearchtxtBack.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SearchTable.SetColumnSpan(Me.btnSearchtxtBack, 3)
        Me.btnSearchtxtBack.Image = CType(resources.GetObject("btnSearchtxtBack.Image"), System.Drawing.Image)
        Me.btnSearchtxtBack.Location = New System.Drawing.Point(463, 26)
        Me.btnSearchtxtBack.MinimumSize = New System.Drawing.Size(0, 24)
        Me.btnSearchtxtBack.Name = "btnSearchtxtBack"
        Me.btnSearchtxtBack.Size = New System.Drawing.Size(69, 24)
        Me.btnSearchtxtBack.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.btnSearchtxtBack, "Поиск назад")
        Me.btnSearchtxtBack.UseVisualStyleBackColor = True
        '
        'btnSearchtxt
        '
        Me.btnSearchtxt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SearchTable.SetColumnSpan(Me.btnSearchtxt, 3)
        Me.btnSearchtxt.Image = CType(resources.GetObject("btnSearchtxt.Image"), System.Drawing.Image)
        Me.btnSearchtxt.Location = New System.Drawing.Point(535, 26)
        Me.btnSearchtxt.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.btnSearchtxt.MinimumSize = New System.Drawing.Size(0, 24)
        Me.btnSearchtxt.Name = "btnSearchtxt"
        Me.btnSearchtxt.Size = New System.Drawing.Size(72, 24)
        Me.btnSearchtxt.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.btnSearchtxt, "Поиск вперед")
        Me.btnSearchtxt.UseVisualStyleBackColor = True
        '
        'btnReplaceSel
        '
        Me.btnReplaceSel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SearchTable.SetColumnSpan(Me.btnReplaceSel, 2)
        Me.btnReplaceSel.Enabled = False
        Me.btnReplaceSel.Image = CType(resources.GetObject("btnReplaceSel.Image"), System.Drawing.Image)
        Me.btnReplaceSel.Location = New System.Drawing.Point(513, 67)
        Me.btnReplaceSel.MinimumSize = New System.Drawing.Size(44, 24)
        Me.btnReplaceSel.Name = "btnReplaceSel"
        Me.btnReplaceSel.Size = New System.Drawing.Size(44, 24)
        Me.btnReplaceSel.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.btnReplaceSel, "Заменить вделенный фрагмент" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(доступно только в режиме редактирования)")
        Me.btnReplaceSel.UseVisualStyleBackColor = True
        '
        'btnReplacetxt
        '
        Me.btnReplacetxt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SearchTable.SetColumnSpan(Me.btnReplacetxt, 4)
        Me.btnReplacetxt.Location = New System.Drawing.Point(463, 95)
        Me.btnReplacetxt.Name = "btnReplacetxt"
        Me.btnReplacetxt.Size = New System.Drawing.Size(94, 22)
        Me.btnReplacetxt.TabIndex = 9
        Me.btnReplacetxt.Text = "Заменить все"
        Me.ToolTip1.SetToolTip(Me.btnReplacetxt, "Заменить все совпадения в тексте проекта")
        Me.btnReplacetxt.UseVisualStyleBackColor = True
        '
        'btnReplaceSelB
        '
        Me.btnReplaceSelB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SearchTable.SetColumnSpan(Me.btnReplaceSelB, 2)
        Me.btnReplaceSelB.Enabled = False
        Me.btnReplaceSelB.Image = CType(resources.GetObject("btnReplaceSelB.Image"), System.Drawing.Image)
        Me.btnReplaceSelB.Location = New System.Drawing.Point(463, 67)
        Me.btnReplaceSelB.MinimumSize = New System.Drawing.Size(44, 24)
        Me.btnReplaceSelB.Name = "btnReplaceSelB"
        Me.btnReplaceSelB.Size = New System.Drawing.Size(44, 24)
        Me.btnReplaceSelB.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.btnReplaceSelB, "Заменить вделенный фрагмент и перейти к предыдущему совпадению" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(доступно только в режиме редакт" & _
                "ирования)")
        Me.btnReplaceSelB.UseVisualStyleBackColor = True
        '
        'btnReplaceSelF
        '
        Me.btnReplaceSelF.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SearchTable.SetColumnSpan(Me.btnReplaceSelF, 2)
        Me.btnReplaceSelF.Enabled = False
        Me.btnReplaceSelF.Image = CType(resources.GetObject("btnReplaceSelF.Image"), System.Drawing.Image)
        Me.btnReplaceSelF.Location = New System.Drawing.Point(563, 67)
        Me.btnReplaceSelF.MinimumSize = New System.Drawing.Size(44, 24)
        Me.btnReplaceSelF.Name = "btnReplaceSelF"
        Me.btnReplaceSelF.Size = New System.Drawing.Size(44, 24)
        Me.btnReplaceSelF.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.btnReplaceSelF, "Заменить вделенный фрагмент и перейти к следующему совпадению" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(доступно только в режиме редакти" & _
                "рования)")
        Me.btnReplaceSelF.UseVisualStyleBackColor = True
        '
        'btnReplaceUndo
        '
        Me.btnReplaceUndo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SearchTable.SetColumnSpan(Me.btnReplaceUndo, 2)
        Me.btnReplaceUndo.Enabled = False
        Me.btnReplaceUndo.Image = CType(resources.GetObject("btnReplaceUndo.Image"), System.Drawing.Image)
        Me.btnReplaceUndo.Location = New System.Drawing.Point(563, 95)
        Me.btnReplaceUndo.MinimumSize = New System.Drawing.Size(44, 24)
        Me.btnReplaceUndo.Name = "btnReplaceUndo"
        Me.btnReplaceUndo.Size = New System.Drawing.Size(44, 24)
        Me.btnReplaceUndo.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.btnReplaceUndo, "Отменить автозамену")
        Me.btnReplaceUndo.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.AccessibleRole = System.Windows.Forms.AccessibleRole.SplitButton
        Me.btnAdd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAdd.ContextMenuStrip = Me.addMenu
        Me.btnAdd.Image = CType(resources.GetObject("btnAdd.Image"), System.Drawing.Image)
        Me.btnAdd.Location = New System.Drawing.Point(6, 465)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(102, 29)
        Me.btnAdd.SplitMenuStrip = Me.addMenu
        Me.btnAdd.TabIndex = 0
        Me.btnAdd.Text = "Сохранить"
        Me.btnAdd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAdd.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnAdd, "Добавить книгу в библиотеку")
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'TabScripts
        '
        Me.TabScripts.Controls.Add(Me.PanelScriptUI)
        Me.TabScripts.Controls.Add(Me.ComboScripts)
        Me.TabScripts.Controls.Add(Me.ToolStrip2)
        Me.TabScripts.ImageKey = "script_lightning2+.png"
        Me.TabScripts.Location = New System.Drawing.Point(4, 39)
        Me.TabScripts.Name = "TabScripts"
        Me.TabScripts.Padding = New System.Windows.Forms.Padding(3)
        Me.TabScripts.Size = New System.Drawing.Size(199, 295)
        Me.TabScripts.TabIndex = 4
        Me.TabScripts.ToolTipText = "Обработка текста (скрипты)"
        Me.TabScripts.UseVisualStyleBackColor = True
        '
        'PanelScriptUI
        '
        Me.PanelScriptUI.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelScriptUI.Location = New System.Drawing.Point(0, 31)
        Me.PanelScriptUI.Name = "PanelScriptUI"
        Me.PanelScriptUI.Size = New System.Drawing.Size(199, 262)
        Me.PanelScriptUI.TabIndex = 10
        '
        'ComboScripts
        '
        Me.ComboScripts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboScripts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboScripts.DropDownWidth = 192
        Me.ComboScripts.FormattingEnabled = True
        Me.ComboScripts.Location = New System.Drawing.Point(0, 4)
        Me.ComboScripts.Name = "ComboScripts"
        Me.ComboScripts.Size = New System.Drawing.Size(124, 21)
        Me.ComboScripts.TabIndex = 9
        '
        'ToolStrip2
        '
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tScriptConfig, Me.tScriptRefresh, Me.tScriptUndo, Me.tScriptRun})
        Me.ToolStrip2.Location = New System.Drawing.Point(3, 3)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(193, 25)
        Me.ToolStrip2.TabIndex = 8
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'tScriptConfig
        '
        Me.tScriptConfig.AutoToolTip = False
        Me.tScriptConfig.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tScriptConfig.Enabled = False
        Me.tScriptConfig.Image = CType(resources.GetObject("tScriptConfig.Image"), System.Drawing.Image)
        Me.tScriptConfig.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tScriptConfig.Name = "tScriptConfig"
        Me.tScriptConfig.Size = New System.Drawing.Size(23, 22)
        Me.tScriptConfig.Text = "Настройки"
        Me.tScriptConfig.ToolTipText = "Настройки и описание скрипта"
        Me.tScriptConfig.Visible = False
        '
        'tScriptRefresh
        '
        Me.tScriptRefresh.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tScriptRefresh.AutoToolTip = False
        Me.tScriptRefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tScriptRefresh.Image = CType(resources.GetObject("tScriptRefresh.Image"), System.Drawing.Image)
        Me.tScriptRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tScriptRefresh.Name = "tScriptRefresh"
        Me.tScriptRefresh.Size = New System.Drawing.Size(23, 22)
        Me.tScriptRefresh.Text = "Обновить"
        Me.tScriptRefresh.ToolTipText = "Обновить скрипты"
        '
        'tScriptUndo
        '
        Me.tScriptUndo.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tScriptUndo.AutoToolTip = False
        Me.tScriptUndo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tScriptUndo.Enabled = False
        Me.tScriptUndo.Image = CType(resources.GetObject("tScriptUndo.Image"), System.Drawing.Image)
        Me.tScriptUndo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tScriptUndo.Name = "tScriptUndo"
        Me.tScriptUndo.Size = New System.Drawing.Size(23, 22)
        Me.tScriptUndo.Text = "Отмена"
        Me.tScriptUndo.ToolTipText = "Отменить последнюю операцио обработки"
        '
        'tScriptRun
        '
        Me.tScriptRun.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tScriptRun.AutoToolTip = False
        Me.tScriptRun.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tScriptRun.Enabled = False
        Me.tScriptRun.Image = CType(resources.GetObject("tScriptRun.Image"), System.Drawing.Image)
        Me.tScriptRun.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tScriptRun.Name = "tScriptRun"
        Me.tScriptRun.Size = New System.Drawing.Size(23, 22)
        Me.tScriptRun.Text = "Выполнить"
        Me.tScriptRun.ToolTipText = "Выполнить скрипт (обработать текст проекта)"
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.HelpProvider1.SetHelpKeyword(Me.Label1, "bookinfo")
        Me.Label1.Location = New System.Drawing.Point(3, 211)
        Me.Label1.Name = "Label1"
        Me.HelpProvider1.SetShowHelp(Me.Label1, True)
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Автор:"
        '
        'TextAuthor
        '
        Me.TextAuthor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.TextAuthor, "bookinfo")
        Me.TextAuthor.Location = New System.Drawing.Point(6, 230)
        Me.TextAuthor.Name = "TextAuthor"
        Me.HelpProvider1.SetShowHelp(Me.TextAuthor, True)
        Me.TextAuthor.Size = New System.Drawing.Size(187, 20)
        Me.TextAuthor.TabIndex = 3
        '
        'PicZoom
        '
        Me.PicZoom.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PicZoom.BackColor = System.Drawing.Color.Transparent
        Me.PicZoom.Image = CType(resources.GetObject("PicZoom.Image"), System.Drawing.Image)
        Me.PicZoom.Location = New System.Drawing.Point(143, 93)
        Me.PicZoom.Name = "PicZoom"
        Me.PicZoom.Size = New System.Drawing.Size(16, 16)
        Me.PicZoom.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PicZoom.TabIndex = 33
        Me.PicZoom.TabStop = False
        Me.PicZoom.Visible = False
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabScripts)
        Me.TabControl1.ImageList = Me.ImageList2
        Me.TabControl1.Location = New System.Drawing.Point(8, 8)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(1)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.ShowToolTips = True
        Me.TabControl1.Size = New System.Drawing.Size(207, 338)
        Me.TabControl1.TabIndex = 2
        '
        'TabPage4
        '
        Me.TabPage4.AccessibleName = "Информация о книге"
        Me.TabPage4.Controls.Add(Me.tPic)
        Me.TabPage4.Controls.Add(Me.pGetSeq)
        Me.TabPage4.Controls.Add(Me.pGetAuthor)
        Me.TabPage4.Controls.Add(Me.pGetTitle)
        Me.TabPage4.Controls.Add(Me.Label8)
        Me.TabPage4.Controls.Add(Me.TextSeqN)
        Me.TabPage4.Controls.Add(Me.TextSeq)
        Me.TabPage4.Controls.Add(Me.Label4)
        Me.TabPage4.Controls.Add(Me.Label2)
        Me.TabPage4.Controls.Add(Me.Label1)
        Me.TabPage4.Controls.Add(Me.TextAuthor)
        Me.TabPage4.Controls.Add(Me.TextName)
        Me.TabPage4.Controls.Add(Me.PicZoom)
        Me.TabPage4.Controls.Add(Me.PictureBox1)
        Me.TabPage4.ImageIndex = 0
        Me.TabPage4.Location = New System.Drawing.Point(4, 39)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(199, 295)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.ToolTipText = "Информация о книге"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'tPic
        '
        Me.tPic.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tPic.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tPicOpen, Me.tPicSave, Me.tPicDel, Me.tPicZoom, Me.tPicText, Me.tPicPrev, Me.tPicNext})
        Me.tPic.Location = New System.Drawing.Point(3, 3)
        Me.tPic.Name = "tPic"
        Me.tPic.Size = New System.Drawing.Size(193, 25)
        Me.tPic.TabIndex = 47
        Me.tPic.Text = "ToolStrip2"
        Me.tPic.Visible = False
        '
        'tPicOpen
        '
        Me.tPicOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tPicOpen.Image = CType(resources.GetObject("tPicOpen.Image"), System.Drawing.Image)
        Me.tPicOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tPicOpen.Name = "tPicOpen"
        Me.tPicOpen.Size = New System.Drawing.Size(23, 22)
        Me.tPicOpen.Text = "Импортировать обложку"
        '
        'tPicSave
        '
        Me.tPicSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tPicSave.Image = CType(resources.GetObject("tPicSave.Image"), System.Drawing.Image)
        Me.tPicSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tPicSave.Name = "tPicSave"
        Me.tPicSave.Size = New System.Drawing.Size(23, 22)
        Me.tPicSave.Text = "Сохранить обложку как..."
        '
        'tPicDel
        '
        Me.tPicDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tPicDel.Image = CType(resources.GetObject("tPicDel.Image"), System.Drawing.Image)
        Me.tPicDel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tPicDel.Name = "tPicDel"
        Me.tPicDel.Size = New System.Drawing.Size(23, 22)
        Me.tPicDel.Text = "Удалить изображение"
        '
        'tPicZoom
        '
        Me.tPicZoom.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tPicZoom.Image = CType(resources.GetObject("tPicZoom.Image"), System.Drawing.Image)
        Me.tPicZoom.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tPicZoom.Name = "tPicZoom"
        Me.tPicZoom.Size = New System.Drawing.Size(23, 22)
        Me.tPicZoom.Text = "Просмотр обложки в отдельном окне"
        '
        'tPicText
        '
        Me.tPicText.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tPicText.Name = "tPicText"
        Me.tPicText.Size = New System.Drawing.Size(12, 22)
        Me.tPicText.Text = "-"
        '
        'tPicPrev
        '
        Me.tPicPrev.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tPicPrev.Image = CType(resources.GetObject("tPicPrev.Image"), System.Drawing.Image)
        Me.tPicPrev.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tPicPrev.Name = "tPicPrev"
        Me.tPicPrev.Size = New System.Drawing.Size(23, 22)
        Me.tPicPrev.Text = "Предыдущее изображение"
        Me.tPicPrev.Visible = False
        '
        'tPicNext
        '
        Me.tPicNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tPicNext.Image = CType(resources.GetObject("tPicNext.Image"), System.Drawing.Image)
        Me.tPicNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tPicNext.Name = "tPicNext"
        Me.tPicNext.Size = New System.Drawing.Size(23, 22)
        Me.tPicNext.Text = "Следующее изображение"
        Me.tPicNext.Visible = False
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.HelpProvider1.SetHelpKeyword(Me.Label8, "bookinfo")
        Me.Label8.Location = New System.Drawing.Point(142, 274)
        Me.Label8.Name = "Label8"
        Me.HelpProvider1.SetShowHelp(Me.Label8, True)
        Me.Label8.Size = New System.Drawing.Size(18, 13)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "№"
        '
        'TextSeqN
        '
        Me.TextSeqN.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.TextSeqN, "bookinfo")
        Me.TextSeqN.Location = New System.Drawing.Point(166, 269)
        Me.TextSeqN.Name = "TextSeqN"
        Me.HelpProvider1.SetShowHelp(Me.TextSeqN, True)
        Me.TextSeqN.Size = New System.Drawing.Size(27, 20)
        Me.TextSeqN.TabIndex = 6
        '
        'TextSeq
        '
        Me.TextSeq.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.TextSeq, "bookinfo")
        Me.TextSeq.Location = New System.Drawing.Point(6, 269)
        Me.TextSeq.Name = "TextSeq"
        Me.HelpProvider1.SetShowHelp(Me.TextSeq, True)
        Me.TextSeq.Size = New System.Drawing.Size(130, 20)
        Me.TextSeq.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.HelpProvider1.SetHelpKeyword(Me.Label4, "bookinfo")
        Me.Label4.Location = New System.Drawing.Point(3, 253)
        Me.Label4.Name = "Label4"
        Me.HelpProvider1.SetShowHelp(Me.Label4, True)
        Me.Label4.Size = New System.Drawing.Size(76, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Серия / цикл:"
        '
        'TabPage1
        '
        Me.TabPage1.AccessibleName = "Оглавление"
        Me.TabPage1.Controls.Add(Me.pnlChapters)
        Me.TabPage1.ImageIndex = 1
        Me.TabPage1.Location = New System.Drawing.Point(4, 39)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(199, 295)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.ToolTipText = "Оглавление"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'pnlChapters
        '
        Me.pnlChapters.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlChapters.Controls.Add(Me.ToolStrip3)
        Me.pnlChapters.Controls.Add(Me.ListView1)
        Me.pnlChapters.Location = New System.Drawing.Point(0, 1)
        Me.pnlChapters.Name = "pnlChapters"
        Me.pnlChapters.Size = New System.Drawing.Size(199, 313)
        Me.pnlChapters.TabIndex = 39
        '
        'ToolStrip3
        '
        Me.ToolStrip3.AccessibleName = ""
        Me.ToolStrip3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ToolStrip3.AutoSize = False
        Me.ToolStrip3.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip3.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tchpSearch, Me.ToolStripSeparator5, Me.tchpRename, Me.tchpDel, Me.tchpConj, Me.tchpClear})
        Me.ToolStrip3.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip3.Name = "ToolStrip3"
        Me.ToolStrip3.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ToolStrip3.Size = New System.Drawing.Size(198, 25)
        Me.ToolStrip3.TabIndex = 0
        Me.ToolStrip3.TabStop = True
        Me.ToolStrip3.Text = "Оглавление"
        '
        'tchpSearch
        '
        Me.tchpSearch.AutoSize = False
        Me.tchpSearch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tchpSearch.Image = CType(resources.GetObject("tchpSearch.Image"), System.Drawing.Image)
        Me.tchpSearch.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tchpSearch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tchpSearch.Name = "tchpSearch"
        Me.tchpSearch.Size = New System.Drawing.Size(58, 22)
        Me.tchpSearch.Text = "Поиск глав и разделение на блоки"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'tchpRename
        '
        Me.tchpRename.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tchpRename.Enabled = False
        Me.tchpRename.Image = CType(resources.GetObject("tchpRename.Image"), System.Drawing.Image)
        Me.tchpRename.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tchpRename.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tchpRename.Name = "tchpRename"
        Me.tchpRename.Size = New System.Drawing.Size(23, 22)
        Me.tchpRename.Text = "Переименовать блок"
        '
        'tchpDel
        '
        Me.tchpDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tchpDel.Enabled = False
        Me.tchpDel.Image = CType(resources.GetObject("tchpDel.Image"), System.Drawing.Image)
        Me.tchpDel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tchpDel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tchpDel.Name = "tchpDel"
        Me.tchpDel.Size = New System.Drawing.Size(23, 22)
        Me.tchpDel.Text = "Удалить выбранный блок вместе с текстом"
        '
        'tchpConj
        '
        Me.tchpConj.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tchpConj.Enabled = False
        Me.tchpConj.Image = CType(resources.GetObject("tchpConj.Image"), System.Drawing.Image)
        Me.tchpConj.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tchpConj.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tchpConj.Name = "tchpConj"
        Me.tchpConj.Size = New System.Drawing.Size(23, 22)
        Me.tchpConj.Text = "Удалить метку блока и объединить текст с предыдущим блоком"
        '
        'tchpClear
        '
        Me.tchpClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tchpClear.Image = CType(resources.GetObject("tchpClear.Image"), System.Drawing.Image)
        Me.tchpClear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tchpClear.Name = "tchpClear"
        Me.tchpClear.Size = New System.Drawing.Size(23, 22)
        Me.tchpClear.Text = "Очистить оглавление (объединить все блоки в один)"
        '
        'ListView1
        '
        Me.ListView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.ListView1.ContextMenuStrip = Me.chpMenu
        Me.ListView1.FullRowSelect = True
        Me.HelpProvider1.SetHelpKeyword(Me.ListView1, "chapterlist")
        Me.ListView1.LabelEdit = True
        Me.ListView1.Location = New System.Drawing.Point(0, 26)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.OwnerDraw = True
        Me.ListView1.ShowGroups = False
        Me.HelpProvider1.SetShowHelp(Me.ListView1, True)
        Me.ListView1.ShowItemToolTips = True
        Me.ListView1.Size = New System.Drawing.Size(198, 268)
        Me.ListView1.TabIndex = 1
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Название"
        Me.ColumnHeader1.Width = 103
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "размер"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader2.Width = 52
        '
        'chpMenu
        '
        Me.chpMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.chpRename, Me.chpDelete})
        Me.chpMenu.Name = "chpMenu"
        Me.chpMenu.Size = New System.Drawing.Size(162, 48)
        '
        'chpRename
        '
        Me.chpRename.Image = CType(resources.GetObject("chpRename.Image"), System.Drawing.Image)
        Me.chpRename.Name = "chpRename"
        Me.chpRename.Size = New System.Drawing.Size(161, 22)
        Me.chpRename.Text = "Переименовать"
        '
        'chpDelete
        '
        Me.chpDelete.Image = CType(resources.GetObject("chpDelete.Image"), System.Drawing.Image)
        Me.chpDelete.Name = "chpDelete"
        Me.chpDelete.Size = New System.Drawing.Size(161, 22)
        Me.chpDelete.Text = "Удалить"
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList2.Images.SetKeyName(0, "bookinfo.png")
        Me.ImageList2.Images.SetKeyName(1, "contents.png")
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "book_addressHS.png")
        Me.ImageList1.Images.SetKeyName(1, "FindHS.png")
        Me.ImageList1.Images.SetKeyName(2, "splitfile2.png")
        Me.ImageList1.Images.SetKeyName(3, "FindHS_grayed.png")
        Me.ImageList1.Images.SetKeyName(4, "splitfile2_grayed.png")
        Me.ImageList1.Images.SetKeyName(5, "Book_angleHS.png")
        Me.ImageList1.Images.SetKeyName(6, "editpen.png")
        Me.ImageList1.Images.SetKeyName(7, "editlock.png")
        Me.ImageList1.Images.SetKeyName(8, "Find_VS.png")
        Me.ImageList1.Images.SetKeyName(9, "checkall.png")
        Me.ImageList1.Images.SetKeyName(10, "uncheckall.png")
        Me.ImageList1.Images.SetKeyName(11, "folder_open_gray.png")
        Me.ImageList1.Images.SetKeyName(12, "folder_open.png")
        Me.ImageList1.Images.SetKeyName(13, "script_lightning2+.png")
        '
        'SearchTable
        '
        Me.SearchTable.ColumnCount = 7
        Me.SearchTable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.SearchTable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.SearchTable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.SearchTable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.SearchTable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.SearchTable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.SearchTable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.SearchTable.Controls.Add(Me.findlabel, 0, 0)
        Me.SearchTable.Controls.Add(Me.txtSearchString, 0, 1)
        Me.SearchTable.Controls.Add(Me.txtReplaceString, 0, 4)
        Me.SearchTable.Controls.Add(Me.replacelabel, 0, 3)
        Me.SearchTable.Controls.Add(Me.chkSearchICase, 1, 0)
        Me.SearchTable.Controls.Add(Me.btnSearchtxtBack, 1, 1)
        Me.SearchTable.Controls.Add(Me.btnReplacetxt, 1, 5)
        Me.SearchTable.Controls.Add(Me.btnReplaceSelB, 1, 4)
        Me.SearchTable.Controls.Add(Me.btnSearchtxt, 4, 1)
        Me.SearchTable.Controls.Add(Me.chkSearchRegEx, 4, 0)
        Me.SearchTable.Controls.Add(Me.btnReplaceSelF, 5, 4)
        Me.SearchTable.Controls.Add(Me.btnReplaceSel, 3, 4)
        Me.SearchTable.Controls.Add(Me.btnReplaceUndo, 4, 5)
        Me.SearchTable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SearchTable.Location = New System.Drawing.Point(0, 0)
        Me.SearchTable.Margin = New System.Windows.Forms.Padding(9)
        Me.SearchTable.MinimumSize = New System.Drawing.Size(120, 120)
        Me.SearchTable.Name = "SearchTable"
        Me.SearchTable.RowCount = 6
        Me.SearchTable.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SearchTable.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.SearchTable.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SearchTable.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SearchTable.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.SearchTable.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.SearchTable.Size = New System.Drawing.Size(610, 120)
        Me.SearchTable.TabIndex = 8
        '
        'findlabel
        '
        Me.findlabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.findlabel.AutoSize = True
        Me.findlabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.findlabel.Location = New System.Drawing.Point(3, 10)
        Me.findlabel.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.findlabel.Name = "findlabel"
        Me.findlabel.Size = New System.Drawing.Size(41, 13)
        Me.findlabel.TabIndex = 1
        Me.findlabel.Text = "Найти:"
        Me.findlabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSearchString
        '
        Me.txtSearchString.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtSearchString.Location = New System.Drawing.Point(3, 26)
        Me.txtSearchString.Multiline = True
        Me.txtSearchString.Name = "txtSearchString"
        Me.txtSearchString.Size = New System.Drawing.Size(454, 22)
        Me.txtSearchString.TabIndex = 0
        '
        'txtReplaceString
        '
        Me.txtReplaceString.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtReplaceString.Location = New System.Drawing.Point(3, 67)
        Me.txtReplaceString.Multiline = True
        Me.txtReplaceString.Name = "txtReplaceString"
        Me.SearchTable.SetRowSpan(Me.txtReplaceString, 2)
        Me.txtReplaceString.Size = New System.Drawing.Size(454, 50)
        Me.txtReplaceString.TabIndex = 1
        '
        'replacelabel
        '
        Me.replacelabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.replacelabel.AutoSize = True
        Me.SearchTable.SetColumnSpan(Me.replacelabel, 2)
        Me.replacelabel.Location = New System.Drawing.Point(3, 51)
        Me.replacelabel.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.replacelabel.Name = "replacelabel"
        Me.replacelabel.Size = New System.Drawing.Size(75, 13)
        Me.replacelabel.TabIndex = 3
        Me.replacelabel.Text = "Заменить на:"
        '
        'bookText
        '
        Me.bookText.AccessibleName = "Текст книги"
        Me.bookText.BackColor = System.Drawing.SystemColors.Window
        Me.bookText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.bookText.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me.bookText, "textarea")
        Me.bookText.HideSelection = False
        Me.bookText.Location = New System.Drawing.Point(0, 0)
        Me.bookText.MaxLength = 2048000
        Me.bookText.Multiline = True
        Me.bookText.Name = "bookText"
        Me.bookText.ReadOnly = True
        Me.bookText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.HelpProvider1.SetShowHelp(Me.bookText, True)
        Me.bookText.Size = New System.Drawing.Size(610, 344)
        Me.bookText.TabIndex = 1
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(1)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ToolStrip1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnAdd)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Button1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.TabControl1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lUnch)
        Me.SplitContainer1.Panel2MinSize = 212
        Me.SplitContainer1.Size = New System.Drawing.Size(840, 501)
        Me.SplitContainer1.SplitterDistance = 614
        Me.SplitContainer1.TabIndex = 0
        '
        'SplitContainer2
        '
        Me.SplitContainer2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.SearchTable)
        Me.SplitContainer2.Panel1MinSize = 120
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.FastTB)
        Me.SplitContainer2.Panel2.Controls.Add(Me.bookText)
        Me.SplitContainer2.Panel2.Controls.Add(Me.loadingPic)
        Me.SplitContainer2.Size = New System.Drawing.Size(614, 476)
        Me.SplitContainer2.SplitterDistance = 124
        Me.SplitContainer2.TabIndex = 4
        '
        'FastTB
        '
        Me.FastTB.BackColor = System.Drawing.SystemColors.Window
        Me.FastTB.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FastTB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FastTB.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.FastTB.Location = New System.Drawing.Point(0, 0)
        Me.FastTB.Name = "FastTB"
        Me.FastTB.Size = New System.Drawing.Size(610, 344)
        Me.FastTB.TabIndex = 3
        '
        'loadingPic
        '
        Me.loadingPic.BackColor = System.Drawing.SystemColors.Window
        Me.loadingPic.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.loadingPic.Dock = System.Windows.Forms.DockStyle.Fill
        Me.loadingPic.Image = CType(resources.GetObject("loadingPic.Image"), System.Drawing.Image)
        Me.loadingPic.Location = New System.Drawing.Point(0, 0)
        Me.loadingPic.Name = "loadingPic"
        Me.loadingPic.Size = New System.Drawing.Size(610, 344)
        Me.loadingPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.loadingPic.TabIndex = 2
        Me.loadingPic.TabStop = False
        Me.loadingPic.Visible = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tOpenFile, Me.tSaveFile, Me.tFileName, Me.ToolStripSeparator2, Me.ToolStripButton1, Me.tHTML, Me.tEdit, Me.tFB2, Me.ToolStripSeparator1, Me.tLen, Me.tbMenu, Me.tSearchPanel})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(614, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.TabStop = True
        Me.ToolStrip1.Text = "Файл"
        '
        'tOpenFile
        '
        Me.tOpenFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tOpenFile.Image = CType(resources.GetObject("tOpenFile.Image"), System.Drawing.Image)
        Me.tOpenFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tOpenFile.Name = "tOpenFile"
        Me.tOpenFile.Size = New System.Drawing.Size(23, 22)
        Me.tOpenFile.Text = "Открыть файл"
        Me.tOpenFile.ToolTipText = "Открыть файл"
        '
        'tSaveFile
        '
        Me.tSaveFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tSaveFile.Image = CType(resources.GetObject("tSaveFile.Image"), System.Drawing.Image)
        Me.tSaveFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tSaveFile.Name = "tSaveFile"
        Me.tSaveFile.Size = New System.Drawing.Size(23, 22)
        Me.tSaveFile.Text = "Сохранить как текстовый файл"
        Me.tSaveFile.ToolTipText = "Сохранить как текстовый файл"
        '
        'tFileName
        '
        Me.tFileName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tFileName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.tFileName.Name = "tFileName"
        Me.tFileName.ReadOnly = True
        Me.tFileName.Size = New System.Drawing.Size(240, 25)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "Перезагрузить файл"
        Me.ToolStripButton1.ToolTipText = "Перезагрузить файл"
        '
        'tHTML
        '
        Me.tHTML.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tHTML.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TMenuHTMLSplitbyheaders, Me.tMenuHTMLFormat})
        Me.tHTML.Image = CType(resources.GetObject("tHTML.Image"), System.Drawing.Image)
        Me.tHTML.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tHTML.Name = "tHTML"
        Me.tHTML.Size = New System.Drawing.Size(29, 22)
        Me.tHTML.Text = "Настройки импорта HTML документов"
        Me.tHTML.ToolTipText = "Настройки импорта HTML документов" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(необходимо перезагрузить файл для принятия изменений)"
        Me.tHTML.Visible = False
        '
        'TMenuHTMLSplitbyheaders
        '
        Me.TMenuHTMLSplitbyheaders.Name = "TMenuHTMLSplitbyheaders"
        Me.TMenuHTMLSplitbyheaders.Size = New System.Drawing.Size(284, 22)
        Me.TMenuHTMLSplitbyheaders.Text = "Разделять по заголовкам <h1> - <h6>"
        '
        'tMenuHTMLFormat
        '
        Me.tMenuHTMLFormat.Name = "tMenuHTMLFormat"
        Me.tMenuHTMLFormat.Size = New System.Drawing.Size(284, 22)
        Me.tMenuHTMLFormat.Text = "Форматирование <b> <em> <u> <s>"
        Me.tMenuHTMLFormat.ToolTipText = "Сохранять тэги форматирования для стилей речевого синтеза ""курсив"", ""полужирный""" & _
            ", ит.д."
        '
        'tEdit
        '
        Me.tEdit.CheckOnClick = True
        Me.tEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tEdit.Image = CType(resources.GetObject("tEdit.Image"), System.Drawing.Image)
        Me.tEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tEdit.Name = "tEdit"
        Me.tEdit.Size = New System.Drawing.Size(23, 22)
        Me.tEdit.Text = "Разрешить редактирование"
        Me.tEdit.Visible = False
        '
        'tFB2
        '
        Me.tFB2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tFB2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tMenuFB2SplitSections, Me.tMenuFB2SplitSub, Me.tMenuFB2Cover, Me.tMenuFB2Images, Me.tMenuFB2Annotation, Me.tMenuFB2Notes, Me.tMenuFB2Format})
        Me.tFB2.Image = CType(resources.GetObject("tFB2.Image"), System.Drawing.Image)
        Me.tFB2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tFB2.Name = "tFB2"
        Me.tFB2.Size = New System.Drawing.Size(29, 22)
        Me.tFB2.Text = "Настройки импорта fb2 документов"
        Me.tFB2.ToolTipText = "Настройки импорта fb2 документов" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(необходимо перезагрузить файл для принятия изменений)"
        Me.tFB2.Visible = False
        '
        'tMenuFB2SplitSections
        '
        Me.tMenuFB2SplitSections.Checked = True
        Me.tMenuFB2SplitSections.CheckOnClick = True
        Me.tMenuFB2SplitSections.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tMenuFB2SplitSections.Name = "tMenuFB2SplitSections"
        Me.tMenuFB2SplitSections.Size = New System.Drawing.Size(232, 22)
        Me.tMenuFB2SplitSections.Text = "Разделять по главам"
        '
        'tMenuFB2SplitSub
        '
        Me.tMenuFB2SplitSub.CheckOnClick = True
        Me.tMenuFB2SplitSub.Name = "tMenuFB2SplitSub"
        Me.tMenuFB2SplitSub.Size = New System.Drawing.Size(232, 22)
        Me.tMenuFB2SplitSub.Text = "Разделять по подзаголовкам"
        '
        'tMenuFB2Cover
        '
        Me.tMenuFB2Cover.Checked = True
        Me.tMenuFB2Cover.CheckOnClick = True
        Me.tMenuFB2Cover.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tMenuFB2Cover.Name = "tMenuFB2Cover"
        Me.tMenuFB2Cover.Size = New System.Drawing.Size(232, 22)
        Me.tMenuFB2Cover.Text = "Обложка"
        '
        'tMenuFB2Images
        '
        Me.tMenuFB2Images.Checked = True
        Me.tMenuFB2Images.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tMenuFB2Images.Name = "tMenuFB2Images"
        Me.tMenuFB2Images.Size = New System.Drawing.Size(232, 22)
        Me.tMenuFB2Images.Text = "Иллюстрации"
        '
        'tMenuFB2Annotation
        '
        Me.tMenuFB2Annotation.CheckOnClick = True
        Me.tMenuFB2Annotation.Name = "tMenuFB2Annotation"
        Me.tMenuFB2Annotation.Size = New System.Drawing.Size(232, 22)
        Me.tMenuFB2Annotation.Text = "Аннотация"
        '
        'tMenuFB2Notes
        '
        Me.tMenuFB2Notes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tMenuFB2Notes0, Me.tMenuFB2Notes1, Me.tMenuFB2Notes3, Me.tMenuFB2Notes2, Me.ToolStripSeparator3, Me.tMenuFB2Pattern})
        Me.tMenuFB2Notes.Name = "tMenuFB2Notes"
        Me.tMenuFB2Notes.Size = New System.Drawing.Size(232, 22)
        Me.tMenuFB2Notes.Text = "Примечания"
        '
        'tMenuFB2Notes0
        '
        Me.tMenuFB2Notes0.CheckOnClick = True
        Me.tMenuFB2Notes0.Name = "tMenuFB2Notes0"
        Me.tMenuFB2Notes0.Size = New System.Drawing.Size(158, 22)
        Me.tMenuFB2Notes0.Text = "Выкл"
        '
        'tMenuFB2Notes1
        '
        Me.tMenuFB2Notes1.CheckOnClick = True
        Me.tMenuFB2Notes1.Name = "tMenuFB2Notes1"
        Me.tMenuFB2Notes1.Size = New System.Drawing.Size(158, 22)
        Me.tMenuFB2Notes1.Text = "После ссылки"
        Me.tMenuFB2Notes1.ToolTipText = "Вставить текст примечания сразу после ссылки"
        '
        'tMenuFB2Notes3
        '
        Me.tMenuFB2Notes3.CheckOnClick = True
        Me.tMenuFB2Notes3.Name = "tMenuFB2Notes3"
        Me.tMenuFB2Notes3.Size = New System.Drawing.Size(158, 22)
        Me.tMenuFB2Notes3.Text = "Вместо ссылки"
        Me.tMenuFB2Notes3.ToolTipText = "Заменить ссылку текстом примечания"
        '
        'tMenuFB2Notes2
        '
        Me.tMenuFB2Notes2.CheckOnClick = True
        Me.tMenuFB2Notes2.Name = "tMenuFB2Notes2"
        Me.tMenuFB2Notes2.Size = New System.Drawing.Size(158, 22)
        Me.tMenuFB2Notes2.Text = "В конце абзаца"
        Me.tMenuFB2Notes2.ToolTipText = "Вставить примечание в конец абзаца, в котором расположена ссылка"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(155, 6)
        '
        'tMenuFB2Pattern
        '
        Me.tMenuFB2Pattern.Name = "tMenuFB2Pattern"
        Me.tMenuFB2Pattern.Size = New System.Drawing.Size(158, 22)
        Me.tMenuFB2Pattern.Text = "Шаблон..."
        '
        'tMenuFB2Format
        '
        Me.tMenuFB2Format.Name = "tMenuFB2Format"
        Me.tMenuFB2Format.Size = New System.Drawing.Size(232, 22)
        Me.tMenuFB2Format.Text = "Формат текста"
        Me.tMenuFB2Format.ToolTipText = "Сохранять тэги форматирования для стилей речевого синтеза ""курсив"", ""полужирный""" & _
            ", ит.д."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tLen
        '
        Me.tLen.AccessibleName = "Приблизительная длительность аудиокниги"
        Me.tLen.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tLen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tLen.Name = "tLen"
        Me.tLen.Size = New System.Drawing.Size(57, 22)
        Me.tLen.Text = "~00:00:00"
        Me.tLen.ToolTipText = "Количество символов в тексте / приблизительная длительность аудиокниги*" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "*вычисляется на основании статисти" & _
            "ки записанных ранее книг"
        '
        'tbMenu
        '
        Me.tbMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbFast, Me.tbReadOnly, Me.tbEdit})
        Me.tbMenu.Image = CType(resources.GetObject("tbMenu.Image"), System.Drawing.Image)
        Me.tbMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbMenu.Name = "tbMenu"
        Me.tbMenu.Size = New System.Drawing.Size(144, 22)
        Me.tbMenu.Text = "Быстрый просмотр"
        Me.tbMenu.ToolTipText = "Режим отображения текста"
        '
        'tbFast
        '
        Me.tbFast.Image = CType(resources.GetObject("tbFast.Image"), System.Drawing.Image)
        Me.tbFast.Name = "tbFast"
        Me.tbFast.Size = New System.Drawing.Size(204, 22)
        Me.tbFast.Text = "Быстрый просмотр"
        Me.tbFast.ToolTipText = "Текст подгружается частично по мере прокрутки"
        '
        'tbReadOnly
        '
        Me.tbReadOnly.Image = CType(resources.GetObject("tbReadOnly.Image"), System.Drawing.Image)
        Me.tbReadOnly.Name = "tbReadOnly"
        Me.tbReadOnly.Size = New System.Drawing.Size(204, 22)
        Me.tbReadOnly.Text = "Только чтение"
        Me.tbReadOnly.ToolTipText = "Текст загружается целиком в режиме только для чтения"
        '
        'tbEdit
        '
        Me.tbEdit.Image = CType(resources.GetObject("tbEdit.Image"), System.Drawing.Image)
        Me.tbEdit.Name = "tbEdit"
        Me.tbEdit.Size = New System.Drawing.Size(204, 22)
        Me.tbEdit.Text = "Режим редактирования"
        Me.tbEdit.ToolTipText = "Текст загружается целиком с возможностью редактирования (медленно)"
        '
        'tSearchPanel
        '
        Me.tSearchPanel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tSearchPanel.Image = Global.My.Resources.Resources.FindHS
        Me.tSearchPanel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tSearchPanel.Name = "tSearchPanel"
        Me.tSearchPanel.Size = New System.Drawing.Size(23, 22)
        Me.tSearchPanel.Text = "Панель поиска"
        Me.tSearchPanel.ToolTipText = "Панель поиска / замены"
        '
        'lUnch
        '
        Me.lUnch.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lUnch.AutoSize = True
        Me.lUnch.Location = New System.Drawing.Point(108, 477)
        Me.lUnch.Name = "lUnch"
        Me.lUnch.Size = New System.Drawing.Size(11, 13)
        Me.lUnch.TabIndex = 4
        Me.lUnch.Text = "*"
        Me.lUnch.Visible = False
        '
        'txtUpdTimer
        '
        Me.txtUpdTimer.Interval = 200
        '
        'tHideTpic
        '
        Me.tHideTpic.Interval = 200
        '
        'frmImport
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.Button1
        Me.ClientSize = New System.Drawing.Size(840, 523)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(2048, 2048)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(445, 400)
        Me.Name = "frmImport"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Tag = "0"
        Me.Text = "BelviNia - Импорт книги"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.OutFolderMenu.ResumeLayout(False)
        Me.addMenu.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pGetTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pGetAuthor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pGetSeq, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabScripts.ResumeLayout(False)
        Me.TabScripts.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        CType(Me.PicZoom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.tPic.ResumeLayout(False)
        Me.tPic.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.pnlChapters.ResumeLayout(False)
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        Me.chpMenu.ResumeLayout(False)
        Me.SearchTable.ResumeLayout(False)
        Me.SearchTable.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.Panel2.PerformLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.loadingPic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
