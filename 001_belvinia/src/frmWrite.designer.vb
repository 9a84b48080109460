Namespace belvinia
Partial Class frmWrite
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWrite))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tOpenFile = New System.Windows.Forms.ToolStripSplitButton()
        Me.tOpenFileCombine = New System.Windows.Forms.ToolStripMenuItem()
        Me.tClipBoardPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.tDelete = New System.Windows.Forms.ToolStripSplitButton()
        Me.tClearLib = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tDicEditor = New System.Windows.Forms.ToolStripSplitButton()
        Me.tmDicAn = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmSelctDic = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmDicTest = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnProj = New System.Windows.Forms.ToolStripButton()
        Me.tOptions = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnRead = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnWriteProj = New System.Windows.Forms.ToolStripButton()
        Me.btnStop = New System.Windows.Forms.ToolStripSplitButton()
        Me.tStopForced = New System.Windows.Forms.ToolStripMenuItem()
        Me.tStopWait = New System.Windows.Forms.ToolStripMenuItem()
        Me.tStopDefMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.tDefStopAsk = New System.Windows.Forms.ToolStripMenuItem()
        Me.tDefStopForced = New System.Windows.Forms.ToolStripMenuItem()
        Me.tDefStopWait = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnHelp = New System.Windows.Forms.ToolStripSplitButton()
        Me.tReadMe = New System.Windows.Forms.ToolStripMenuItem()
        Me.tDicHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.tChangeLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.tAutoUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.tStats = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnDbg = New System.Windows.Forms.ToolStripButton()
        Me.tAutomation = New System.Windows.Forms.ToolStripDropDownButton()
        Me.cmauto = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tAutoNope = New System.Windows.Forms.ToolStripMenuItem()
        Me.aaMessage = New System.Windows.Forms.ToolStripMenuItem()
        Me.aaRunSub = New System.Windows.Forms.ToolStripMenuItem()
        Me.aaOpenRootFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.aaOpenLastFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.aaOpePlaylist = New System.Windows.Forms.ToolStripMenuItem()
        Me.aaRunCmd = New System.Windows.Forms.ToolStripMenuItem()
        Me.aaShutDownSub = New System.Windows.Forms.ToolStripMenuItem()
        Me.aaShutdownNope = New System.Windows.Forms.ToolStripMenuItem()
        Me.aaExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.aaShutDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.aaSuspend = New System.Windows.Forms.ToolStripMenuItem()
        Me.aaHibernate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mmAutomation = New System.Windows.Forms.ToolStripMenuItem()
        Me.ilHeaders = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnShowStat = New System.Windows.Forms.Button()
        Me.SearchTextBox21 = New belvinia.userinterface.SearchTextBox()
        Me.ListView1 = New modMisc.ListViewDB()
        Me.lTitle = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lAuthor = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lSeq = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lState = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lCreated = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lModified = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmenuHeader = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mShowAuthor = New System.Windows.Forms.ToolStripMenuItem()
        Me.mShowSeq = New System.Windows.Forms.ToolStripMenuItem()
        Me.mShowCreated = New System.Windows.Forms.ToolStripMenuItem()
        Me.mShowModified = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.mLibOwnerDraw = New System.Windows.Forms.ToolStripMenuItem()
        Me.mmColumns = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmenuLib = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.lmEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.lmWrite = New System.Windows.Forms.ToolStripMenuItem()
        Me.lmStartEnd = New System.Windows.Forms.ToolStripMenuItem()
        Me.lmStartBlock = New System.Windows.Forms.ToolStripMenuItem()
        Me.lmStartC = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.lmEndBlock = New System.Windows.Forms.ToolStripMenuItem()
        Me.lmEndC = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mlStartEndReset = New System.Windows.Forms.ToolStripMenuItem()
        Me.lmOpenFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.lmRead = New System.Windows.Forms.ToolStripMenuItem()
        Me.lmCleradDicCache = New System.Windows.Forms.ToolStripMenuItem()
        Me.lmDicAn = New System.Windows.Forms.ToolStripMenuItem()
        Me.lmDebug = New System.Windows.Forms.ToolStripMenuItem()
        Me.lmDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.lmCombineProj = New System.Windows.Forms.ToolStripMenuItem()
        Me.mmProj = New System.Windows.Forms.ToolStripMenuItem()
        Me.TrayIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.cmenuTray = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.trayMainForm = New System.Windows.Forms.ToolStripMenuItem()
        Me.LWriteSpeed = New System.Windows.Forms.Label()
        Me.LAudioSize = New System.Windows.Forms.Label()
        Me.LAudioLen = New System.Windows.Forms.Label()
        Me.lst8 = New System.Windows.Forms.Label()
        Me.lst6 = New System.Windows.Forms.Label()
        Me.lst5 = New System.Windows.Forms.Label()
        Me.lst2 = New System.Windows.Forms.Label()
        Me.lst3 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.LTimeElapsed = New System.Windows.Forms.Label()
        Me.LTimeRemaining = New System.Windows.Forms.Label()
        Me.LTimePredict = New System.Windows.Forms.Label()
        Me.ListStat = New modMisc.ListViewDB()
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ilState = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DiQ_timer = New System.Windows.Forms.Timer(Me.components)
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.ProgressBar2 = New System.Windows.Forms.ProgressBar()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.lst1 = New System.Windows.Forms.Label()
        Me.lst4 = New System.Windows.Forms.Label()
        Me.lst7 = New System.Windows.Forms.Label()
        Me.lBitrate = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lst9 = New System.Windows.Forms.Label()
        Me.lCPU = New System.Windows.Forms.Label()
        Me.tmrFlash = New System.Windows.Forms.Timer(Me.components)
        Me.ilAA = New System.Windows.Forms.ImageList(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mmFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mmOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mmOpenCombine = New System.Windows.Forms.ToolStripMenuItem()
        Me.mmPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.УдалитьКнигуToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mmClearLib = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mmExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mmDic = New System.Windows.Forms.ToolStripMenuItem()
        Me.mmDiced = New System.Windows.Forms.ToolStripMenuItem()
        Me.mmDicList = New System.Windows.Forms.ToolStripMenuItem()
        Me.mmDicTest = New System.Windows.Forms.ToolStripMenuItem()
        Me.mmDicUpdateAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mmOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mmSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.mmGlobalProfiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mmShowMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.mmShowToolBar = New System.Windows.Forms.ToolStripMenuItem()
        Me.mmShowFilter = New System.Windows.Forms.ToolStripMenuItem()
        Me.mmToolBarButtons = New System.Windows.Forms.ToolStripMenuItem()
        Me.mmShowBtnProj = New System.Windows.Forms.ToolStripMenuItem()
        Me.mmShowStat = New System.Windows.Forms.ToolStripMenuItem()
        Me.mmWrite = New System.Windows.Forms.ToolStripMenuItem()
        Me.mmStartWrite = New System.Windows.Forms.ToolStripMenuItem()
        Me.mmStop = New System.Windows.Forms.ToolStripMenuItem()
        Me.mmInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mmAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.mmReadMe = New System.Windows.Forms.ToolStripMenuItem()
        Me.mmDicHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mmChangeLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.mmUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.DbgToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tDbg = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenfileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.rDropMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.rdAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.rdCombine = New System.Windows.Forms.ToolStripMenuItem()
        Me.rdAppend = New System.Windows.Forms.ToolStripMenuItem()
        Me.rdUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1.SuspendLayout()
        Me.cmauto.SuspendLayout()
        Me.cmenuHeader.SuspendLayout()
        Me.cmenuLib.SuspendLayout()
        Me.cmenuTray.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.rDropMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tOpenFile, Me.tDelete, Me.ToolStripSeparator1, Me.tDicEditor, Me.btnProj, Me.tOptions, Me.ToolStripSeparator4, Me.btnRead, Me.ToolStripSeparator2, Me.btnWriteProj, Me.btnStop, Me.btnHelp, Me.btnDbg, Me.tAutomation})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(705, 39)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.TabStop = True
        Me.ToolStrip1.Text = "Библиотека"
        '
        'tOpenFile
        '
        Me.tOpenFile.AccessibleRole = System.Windows.Forms.AccessibleRole.SplitButton
        Me.tOpenFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tOpenFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tOpenFileCombine, Me.tClipBoardPaste})
        Me.tOpenFile.Image = CType(resources.GetObject("tOpenFile.Image"), System.Drawing.Image)
        Me.tOpenFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tOpenFile.Name = "tOpenFile"
        Me.tOpenFile.Size = New System.Drawing.Size(48, 36)
        Me.tOpenFile.Text = "Импортировать книгу"
        '
        'tOpenFileCombine
        '
        Me.tOpenFileCombine.Image = CType(resources.GetObject("tOpenFileCombine.Image"), System.Drawing.Image)
        Me.tOpenFileCombine.Name = "tOpenFileCombine"
        Me.tOpenFileCombine.Size = New System.Drawing.Size(372, 22)
        Me.tOpenFileCombine.Text = "Открыть файл (присоединить к выбранному проекту)"
        '
        'tClipBoardPaste
        '
        Me.tClipBoardPaste.Image = CType(resources.GetObject("tClipBoardPaste.Image"), System.Drawing.Image)
        Me.tClipBoardPaste.Name = "tClipBoardPaste"
        Me.tClipBoardPaste.ShortcutKeyDisplayString = "Ctrl+V"
        Me.tClipBoardPaste.Size = New System.Drawing.Size(372, 22)
        Me.tClipBoardPaste.Text = "Вставить текст из буфера обмена"
        '
        'tDelete
        '
        Me.tDelete.AccessibleRole = System.Windows.Forms.AccessibleRole.SplitButton
        Me.tDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tDelete.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tClearLib})
        Me.tDelete.Enabled = False
        Me.tDelete.Image = CType(resources.GetObject("tDelete.Image"), System.Drawing.Image)
        Me.tDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tDelete.Name = "tDelete"
        Me.tDelete.Size = New System.Drawing.Size(48, 36)
        Me.tDelete.Text = "Удалить книгу"
        '
        'tClearLib
        '
        Me.tClearLib.Image = CType(resources.GetObject("tClearLib.Image"), System.Drawing.Image)
        Me.tClearLib.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tClearLib.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tClearLib.Name = "tClearLib"
        Me.tClearLib.Size = New System.Drawing.Size(194, 22)
        Me.tClearLib.Text = "Очистить библиотеку"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'tDicEditor
        '
        Me.tDicEditor.AccessibleRole = System.Windows.Forms.AccessibleRole.SplitButton
        Me.tDicEditor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tDicEditor.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tmDicAn, Me.tmSelctDic, Me.tmDicTest})
        Me.tDicEditor.Image = CType(resources.GetObject("tDicEditor.Image"), System.Drawing.Image)
        Me.tDicEditor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tDicEditor.Name = "tDicEditor"
        Me.tDicEditor.Size = New System.Drawing.Size(48, 36)
        Me.tDicEditor.Text = "Редактор словарей ударений"
        Me.tDicEditor.ToolTipText = "Редактор словарей ударений"
        '
        'tmDicAn
        '
        Me.tmDicAn.Image = CType(resources.GetObject("tmDicAn.Image"), System.Drawing.Image)
        Me.tmDicAn.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tmDicAn.Name = "tmDicAn"
        Me.tmDicAn.Size = New System.Drawing.Size(216, 22)
        Me.tmDicAn.Text = "Словарный анализ текста"
        '
        'tmSelctDic
        '
        Me.tmSelctDic.Image = CType(resources.GetObject("tmSelctDic.Image"), System.Drawing.Image)
        Me.tmSelctDic.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tmSelctDic.Name = "tmSelctDic"
        Me.tmSelctDic.Size = New System.Drawing.Size(216, 22)
        Me.tmSelctDic.Text = "Список словарей"
        '
        'tmDicTest
        '
        Me.tmDicTest.Image = CType(resources.GetObject("tmDicTest.Image"), System.Drawing.Image)
        Me.tmDicTest.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tmDicTest.Name = "tmDicTest"
        Me.tmDicTest.Size = New System.Drawing.Size(216, 22)
        Me.tmDicTest.Text = "Отладка словарей"
        '
        'btnProj
        '
        Me.btnProj.AutoSize = False
        Me.btnProj.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnProj.Enabled = False
        Me.btnProj.Image = CType(resources.GetObject("btnProj.Image"), System.Drawing.Image)
        Me.btnProj.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnProj.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnProj.Name = "btnProj"
        Me.btnProj.Size = New System.Drawing.Size(36, 36)
        Me.btnProj.Text = "Отладка проекта"
        '
        'tOptions
        '
        Me.tOptions.AccessibleRole = System.Windows.Forms.AccessibleRole.SplitButton
        Me.tOptions.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tOptions.Image = CType(resources.GetObject("tOptions.Image"), System.Drawing.Image)
        Me.tOptions.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tOptions.Name = "tOptions"
        Me.tOptions.Size = New System.Drawing.Size(48, 36)
        Me.tOptions.Text = "Настройки программы"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 39)
        '
        'btnRead
        '
        Me.btnRead.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnRead.Image = CType(resources.GetObject("btnRead.Image"), System.Drawing.Image)
        Me.btnRead.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRead.Name = "btnRead"
        Me.btnRead.Size = New System.Drawing.Size(36, 36)
        Me.btnRead.Text = "Читать книгу вслух"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 39)
        '
        'btnWriteProj
        '
        Me.btnWriteProj.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnWriteProj.Enabled = False
        Me.btnWriteProj.Image = Global.My.Resources.Resources.media_playback_play
        Me.btnWriteProj.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnWriteProj.Name = "btnWriteProj"
        Me.btnWriteProj.Size = New System.Drawing.Size(36, 36)
        Me.btnWriteProj.Text = "Начать запись аудиокниги / поставить в очередь"
        Me.btnWriteProj.ToolTipText = "Начать запись аудиокниги / поставить в очередь"
        '
        'btnStop
        '
        Me.btnStop.AccessibleRole = System.Windows.Forms.AccessibleRole.SplitButton
        Me.btnStop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnStop.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tStopForced, Me.tStopWait, Me.tStopDefMenu})
        Me.btnStop.Enabled = False
        Me.btnStop.Image = Global.My.Resources.Resources.media_playback_stop
        Me.btnStop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(48, 36)
        Me.btnStop.Text = "Остановить запись аудиофайлов"
        Me.btnStop.ToolTipText = "Остановить запись аудиофайлов"
        '
        'tStopForced
        '
        Me.tStopForced.Image = CType(resources.GetObject("tStopForced.Image"), System.Drawing.Image)
        Me.tStopForced.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tStopForced.Name = "tStopForced"
        Me.tStopForced.Size = New System.Drawing.Size(225, 22)
        Me.tStopForced.Text = "Принудительная остановка"
        Me.tStopForced.ToolTipText = "Прекратить запись, все незавершенные файлы будут удалены"
        '
        'tStopWait
        '
        Me.tStopWait.Image = CType(resources.GetObject("tStopWait.Image"), System.Drawing.Image)
        Me.tStopWait.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tStopWait.Name = "tStopWait"
        Me.tStopWait.Size = New System.Drawing.Size(225, 22)
        Me.tStopWait.Text = "Очистить очередь записи"
        Me.tStopWait.ToolTipText = "Завершить запись текущих файлов и очистить очередь записи"
        '
        'tStopDefMenu
        '
        Me.tStopDefMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tDefStopAsk, Me.tDefStopForced, Me.tDefStopWait})
        Me.tStopDefMenu.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tStopDefMenu.Name = "tStopDefMenu"
        Me.tStopDefMenu.Size = New System.Drawing.Size(225, 22)
        Me.tStopDefMenu.Text = "Действие по умолчанию"
        Me.tStopDefMenu.ToolTipText = "Действие при надатии кнопки в панели инструментов"
        '
        'tDefStopAsk
        '
        Me.tDefStopAsk.Image = CType(resources.GetObject("tDefStopAsk.Image"), System.Drawing.Image)
        Me.tDefStopAsk.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tDefStopAsk.Name = "tDefStopAsk"
        Me.tDefStopAsk.Size = New System.Drawing.Size(233, 30)
        Me.tDefStopAsk.Tag = "0"
        Me.tDefStopAsk.Text = "Спрашивать каждый раз"
        Me.tDefStopAsk.ToolTipText = "Справшивать о необходимости завершения записи текущих файлов при нажатии кнопки " & _
            """отмена"""
        '
        'tDefStopForced
        '
        Me.tDefStopForced.Image = CType(resources.GetObject("tDefStopForced.Image"), System.Drawing.Image)
        Me.tDefStopForced.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tDefStopForced.Name = "tDefStopForced"
        Me.tDefStopForced.Size = New System.Drawing.Size(233, 30)
        Me.tDefStopForced.Tag = "1"
        Me.tDefStopForced.Text = "Принудительная остановка"
        '
        'tDefStopWait
        '
        Me.tDefStopWait.Image = CType(resources.GetObject("tDefStopWait.Image"), System.Drawing.Image)
        Me.tDefStopWait.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tDefStopWait.Name = "tDefStopWait"
        Me.tDefStopWait.Size = New System.Drawing.Size(233, 30)
        Me.tDefStopWait.Tag = "2"
        Me.tDefStopWait.Text = "Очистить очередь записи"
        '
        'btnHelp
        '
        Me.btnHelp.AccessibleName = "О программе"
        Me.btnHelp.AccessibleRole = System.Windows.Forms.AccessibleRole.SplitButton
        Me.btnHelp.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tReadMe, Me.tDicHelp, Me.tChangeLog, Me.tAutoUpdate, Me.tStats})
        Me.btnHelp.Image = Global.My.Resources.Resources._109_AllAnnotations_Info_32x32_72
        Me.btnHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.btnHelp.Size = New System.Drawing.Size(48, 36)
        Me.btnHelp.Text = "О программе"
        '
        'tReadMe
        '
        Me.tReadMe.Image = CType(resources.GetObject("tReadMe.Image"), System.Drawing.Image)
        Me.tReadMe.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tReadMe.Name = "tReadMe"
        Me.tReadMe.Size = New System.Drawing.Size(276, 22)
        Me.tReadMe.Text = "ReadMe"
        Me.tReadMe.ToolTipText = "Открыть файл ReadMe"
        '
        'tDicHelp
        '
        Me.tDicHelp.Image = CType(resources.GetObject("tDicHelp.Image"), System.Drawing.Image)
        Me.tDicHelp.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tDicHelp.Name = "tDicHelp"
        Me.tDicHelp.Size = New System.Drawing.Size(276, 22)
        Me.tDicHelp.Text = "Словари ударений"
        Me.tDicHelp.ToolTipText = "Открыть файл справки по словарям ударений"
        '
        'tChangeLog
        '
        Me.tChangeLog.Image = CType(resources.GetObject("tChangeLog.Image"), System.Drawing.Image)
        Me.tChangeLog.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tChangeLog.Name = "tChangeLog"
        Me.tChangeLog.Size = New System.Drawing.Size(276, 22)
        Me.tChangeLog.Text = "Список изменений"
        Me.tChangeLog.ToolTipText = "Открыть файл списка изменений (истории версий программы)"
        '
        'tAutoUpdate
        '
        Me.tAutoUpdate.Image = CType(resources.GetObject("tAutoUpdate.Image"), System.Drawing.Image)
        Me.tAutoUpdate.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tAutoUpdate.Name = "tAutoUpdate"
        Me.tAutoUpdate.Size = New System.Drawing.Size(276, 22)
        Me.tAutoUpdate.Text = "Проверить доступность обновлений"
        Me.tAutoUpdate.ToolTipText = "Проверить доступность новой версии на сайте программы"
        '
        'tStats
        '
        Me.tStats.Image = CType(resources.GetObject("tStats.Image"), System.Drawing.Image)
        Me.tStats.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tStats.Name = "tStats"
        Me.tStats.Size = New System.Drawing.Size(276, 22)
        Me.tStats.Text = "Статистика"
        '
        'btnDbg
        '
        Me.btnDbg.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnDbg.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDbg.Image = CType(resources.GetObject("btnDbg.Image"), System.Drawing.Image)
        Me.btnDbg.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDbg.Name = "btnDbg"
        Me.btnDbg.Size = New System.Drawing.Size(36, 36)
        Me.btnDbg.Text = "debug panel"
        Me.btnDbg.Visible = False
        '
        'tAutomation
        '
        Me.tAutomation.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tAutomation.DropDown = Me.cmauto
        Me.tAutomation.Image = CType(resources.GetObject("tAutomation.Image"), System.Drawing.Image)
        Me.tAutomation.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tAutomation.Name = "tAutomation"
        Me.tAutomation.ShowDropDownArrow = False
        Me.tAutomation.Size = New System.Drawing.Size(36, 36)
        Me.tAutomation.Text = "Действие по завершении записи"
        '
        'cmauto
        '
        Me.cmauto.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tAutoNope, Me.aaMessage, Me.aaRunSub, Me.aaShutDownSub})
        Me.cmauto.Name = "cmauto"
        Me.cmauto.OwnerItem = Me.tAutomation
        Me.cmauto.Size = New System.Drawing.Size(192, 92)
        '
        'tAutoNope
        '
        Me.tAutoNope.CheckOnClick = True
        Me.tAutoNope.Image = CType(resources.GetObject("tAutoNope.Image"), System.Drawing.Image)
        Me.tAutoNope.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tAutoNope.Name = "tAutoNope"
        Me.tAutoNope.Size = New System.Drawing.Size(191, 22)
        Me.tAutoNope.Tag = "0"
        Me.tAutoNope.Text = "Нет действия"
        Me.tAutoNope.ToolTipText = "Не выполнять никаких действий по завершении записи аудиофайлов"
        '
        'aaMessage
        '
        Me.aaMessage.Image = CType(resources.GetObject("aaMessage.Image"), System.Drawing.Image)
        Me.aaMessage.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.aaMessage.Name = "aaMessage"
        Me.aaMessage.Size = New System.Drawing.Size(191, 22)
        Me.aaMessage.Tag = "5"
        Me.aaMessage.Text = "Показать сообщение"
        Me.aaMessage.ToolTipText = "Показать сообщение и активировать окно программы по завершении записи аудиофайло" & _
            "в"
        '
        'aaRunSub
        '
        Me.aaRunSub.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.aaOpenRootFolder, Me.aaOpenLastFolder, Me.aaOpePlaylist, Me.aaRunCmd})
        Me.aaRunSub.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.aaRunSub.Name = "aaRunSub"
        Me.aaRunSub.Size = New System.Drawing.Size(191, 22)
        Me.aaRunSub.Text = "Запуск"
        '
        'aaOpenRootFolder
        '
        Me.aaOpenRootFolder.Image = CType(resources.GetObject("aaOpenRootFolder.Image"), System.Drawing.Image)
        Me.aaOpenRootFolder.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.aaOpenRootFolder.Name = "aaOpenRootFolder"
        Me.aaOpenRootFolder.Size = New System.Drawing.Size(331, 22)
        Me.aaOpenRootFolder.Tag = "1"
        Me.aaOpenRootFolder.Text = "Открыть рабочий каталог"
        Me.aaOpenRootFolder.ToolTipText = "Открыть рабочий каталог в проводнике"
        '
        'aaOpenLastFolder
        '
        Me.aaOpenLastFolder.Image = CType(resources.GetObject("aaOpenLastFolder.Image"), System.Drawing.Image)
        Me.aaOpenLastFolder.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.aaOpenLastFolder.Name = "aaOpenLastFolder"
        Me.aaOpenLastFolder.Size = New System.Drawing.Size(331, 22)
        Me.aaOpenLastFolder.Tag = "2"
        Me.aaOpenLastFolder.Text = "Открыть каталог последней записанной книги"
        Me.aaOpenLastFolder.ToolTipText = "Открыть каталог последней записанной аудиокниги в проводнике"
        '
        'aaOpePlaylist
        '
        Me.aaOpePlaylist.Image = CType(resources.GetObject("aaOpePlaylist.Image"), System.Drawing.Image)
        Me.aaOpePlaylist.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.aaOpePlaylist.Name = "aaOpePlaylist"
        Me.aaOpePlaylist.Size = New System.Drawing.Size(331, 22)
        Me.aaOpePlaylist.Tag = "3"
        Me.aaOpePlaylist.Text = "Открыть плейлист"
        Me.aaOpePlaylist.ToolTipText = "Открыть плейлист последней записанной книги в плеере по-умолчанию"
        '
        'aaRunCmd
        '
        Me.aaRunCmd.Image = CType(resources.GetObject("aaRunCmd.Image"), System.Drawing.Image)
        Me.aaRunCmd.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.aaRunCmd.Name = "aaRunCmd"
        Me.aaRunCmd.Size = New System.Drawing.Size(331, 22)
        Me.aaRunCmd.Tag = "4"
        Me.aaRunCmd.Text = "Выполнить пакетный файл..."
        '
        'aaShutDownSub
        '
        Me.aaShutDownSub.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.aaShutdownNope, Me.aaExit, Me.aaShutDown, Me.aaSuspend, Me.aaHibernate})
        Me.aaShutDownSub.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.aaShutDownSub.Name = "aaShutDownSub"
        Me.aaShutDownSub.Size = New System.Drawing.Size(191, 22)
        Me.aaShutDownSub.Text = "Завершение работы"
        '
        'aaShutdownNope
        '
        Me.aaShutdownNope.Image = CType(resources.GetObject("aaShutdownNope.Image"), System.Drawing.Image)
        Me.aaShutdownNope.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.aaShutdownNope.Name = "aaShutdownNope"
        Me.aaShutdownNope.Size = New System.Drawing.Size(204, 22)
        Me.aaShutdownNope.Tag = "0"
        Me.aaShutdownNope.Text = "(нет дейстивия)"
        Me.aaShutdownNope.Visible = False
        '
        'aaExit
        '
        Me.aaExit.CheckOnClick = True
        Me.aaExit.Image = CType(resources.GetObject("aaExit.Image"), System.Drawing.Image)
        Me.aaExit.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.aaExit.Name = "aaExit"
        Me.aaExit.Size = New System.Drawing.Size(204, 22)
        Me.aaExit.Tag = "1"
        Me.aaExit.Text = "Выйти из программы"
        Me.aaExit.ToolTipText = "Выйти из программы по завершении записи аудиофайлов"
        '
        'aaShutDown
        '
        Me.aaShutDown.CheckOnClick = True
        Me.aaShutDown.Image = CType(resources.GetObject("aaShutDown.Image"), System.Drawing.Image)
        Me.aaShutDown.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.aaShutDown.Name = "aaShutDown"
        Me.aaShutDown.Size = New System.Drawing.Size(204, 22)
        Me.aaShutDown.Tag = "2"
        Me.aaShutDown.Text = "Выключить компьютер"
        Me.aaShutDown.ToolTipText = "Выключить компьютер по завершении записи аудиофайлов"
        '
        'aaSuspend
        '
        Me.aaSuspend.CheckOnClick = True
        Me.aaSuspend.Image = CType(resources.GetObject("aaSuspend.Image"), System.Drawing.Image)
        Me.aaSuspend.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.aaSuspend.Name = "aaSuspend"
        Me.aaSuspend.Size = New System.Drawing.Size(204, 22)
        Me.aaSuspend.Tag = "3"
        Me.aaSuspend.Text = "Ждущий режим"
        Me.aaSuspend.ToolTipText = "Перевести компьютер в ждущий режим (suspend) по завершении записи аудиофайлов"
        '
        'aaHibernate
        '
        Me.aaHibernate.CheckOnClick = True
        Me.aaHibernate.Image = CType(resources.GetObject("aaHibernate.Image"), System.Drawing.Image)
        Me.aaHibernate.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.aaHibernate.Name = "aaHibernate"
        Me.aaHibernate.Size = New System.Drawing.Size(204, 22)
        Me.aaHibernate.Tag = "4"
        Me.aaHibernate.Text = "Спящий режим"
        Me.aaHibernate.ToolTipText = "Перевести компьютер в спящий режим (hibernate) по завершении записи аудиофайлов"
        '
        'mmAutomation
        '
        Me.mmAutomation.DropDown = Me.cmauto
        Me.mmAutomation.Image = CType(resources.GetObject("mmAutomation.Image"), System.Drawing.Image)
        Me.mmAutomation.Name = "mmAutomation"
        Me.mmAutomation.Size = New System.Drawing.Size(295, 22)
        Me.mmAutomation.Text = "Действие по завершени"
        '
        'ilHeaders
        '
        Me.ilHeaders.ImageStream = CType(resources.GetObject("ilHeaders.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilHeaders.TransparentColor = System.Drawing.Color.Transparent
        Me.ilHeaders.Images.SetKeyName(0, "sort_up.png")
        Me.ilHeaders.Images.SetKeyName(1, "sort_down.png")
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 750
        '
        'btnShowStat
        '
        Me.btnShowStat.Image = Global.My.Resources.Resources.Expand13
        Me.btnShowStat.Location = New System.Drawing.Point(656, 0)
        Me.btnShowStat.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.btnShowStat.Name = "btnShowStat"
        Me.btnShowStat.Size = New System.Drawing.Size(38, 21)
        Me.btnShowStat.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.btnShowStat, "Показать подробную статистику записи")
        Me.btnShowStat.UseVisualStyleBackColor = True
        '
        'SearchTextBox21
        '
        Me.SearchTextBox21.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SearchTextBox21.BackColor = System.Drawing.SystemColors.Window
        Me.SearchTextBox21.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SearchTextBox21.Delay = 500
        Me.SearchTextBox21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SearchTextBox21.Location = New System.Drawing.Point(422, 27)
        Me.SearchTextBox21.Name = "SearchTextBox21"
        Me.SearchTextBox21.Size = New System.Drawing.Size(218, 25)
        Me.SearchTextBox21.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.SearchTextBox21, "Поиск в библиотеке")
        '
        'ListView1
        '
        Me.ListView1.AllowDrop = True
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lTitle, Me.lAuthor, Me.lSeq, Me.lState, Me.lCreated, Me.lModified})
        Me.ListView1.ContextMenuStrip = Me.cmenuHeader
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.Location = New System.Drawing.Point(2, 15)
        Me.ListView1.Margin = New System.Windows.Forms.Padding(0)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.OwnerDraw = True
        Me.ListView1.Size = New System.Drawing.Size(697, 152)
        Me.ListView1.SmallImageList = Me.ilHeaders
        Me.ListView1.TabIndex = 0
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        Me.ListView1.VirtualMode = True
        '
        'lTitle
        '
        Me.lTitle.Tag = "0"
        Me.lTitle.Text = "Название"
        Me.lTitle.Width = 180
        '
        'lAuthor
        '
        Me.lAuthor.Tag = "1"
        Me.lAuthor.Text = "Автор"
        Me.lAuthor.Width = 180
        '
        'lSeq
        '
        Me.lSeq.Tag = "2"
        Me.lSeq.Text = "Серия"
        Me.lSeq.Width = 180
        '
        'lState
        '
        Me.lState.Tag = "-1"
        Me.lState.Text = "Статус"
        Me.lState.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.lState.Width = 180
        '
        'lCreated
        '
        Me.lCreated.Tag = "3"
        Me.lCreated.Text = "Добавлен"
        '
        'lModified
        '
        Me.lModified.Tag = "4"
        Me.lModified.Text = "Изменен"
        '
        'cmenuHeader
        '
        Me.cmenuHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.mShowAuthor, Me.mShowSeq, Me.mShowCreated, Me.mShowModified, Me.ToolStripSeparator7, Me.mLibOwnerDraw})
        Me.cmenuHeader.Name = "colMenu"
        Me.cmenuHeader.OwnerItem = Me.mmColumns
        Me.cmenuHeader.Size = New System.Drawing.Size(280, 142)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Enabled = False
        Me.ToolStripMenuItem2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(279, 22)
        Me.ToolStripMenuItem2.Text = "Столбцы в библиотеке:"
        '
        'mShowAuthor
        '
        Me.mShowAuthor.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mShowAuthor.Name = "mShowAuthor"
        Me.mShowAuthor.Size = New System.Drawing.Size(279, 22)
        Me.mShowAuthor.Text = """Автор"""
        '
        'mShowSeq
        '
        Me.mShowSeq.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mShowSeq.Name = "mShowSeq"
        Me.mShowSeq.Size = New System.Drawing.Size(279, 22)
        Me.mShowSeq.Text = """Серия / цикл"""
        '
        'mShowCreated
        '
        Me.mShowCreated.Name = "mShowCreated"
        Me.mShowCreated.Size = New System.Drawing.Size(279, 22)
        Me.mShowCreated.Text = """Дата добавления проекта"""
        '
        'mShowModified
        '
        Me.mShowModified.Name = "mShowModified"
        Me.mShowModified.Size = New System.Drawing.Size(279, 22)
        Me.mShowModified.Text = """Дата последнего измененя проекта"""
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(276, 6)
        '
        'mLibOwnerDraw
        '
        Me.mLibOwnerDraw.Name = "mLibOwnerDraw"
        Me.mLibOwnerDraw.Size = New System.Drawing.Size(279, 22)
        Me.mLibOwnerDraw.Text = "Индикаторы прогресса"
        Me.mLibOwnerDraw.ToolTipText = "Показывать графическую шкалу прогресса подготовки / записи в графе ""статус"""
        '
        'mmColumns
        '
        Me.mmColumns.DropDown = Me.cmenuHeader
        Me.mmColumns.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mmColumns.Name = "mmColumns"
        Me.mmColumns.Size = New System.Drawing.Size(266, 22)
        Me.mmColumns.Text = "Параметры списка библиотеки"
        '
        'cmenuLib
        '
        Me.cmenuLib.AllowMerge = False
        Me.cmenuLib.ImageScalingSize = New System.Drawing.Size(12, 12)
        Me.cmenuLib.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lmEdit, Me.lmWrite, Me.lmStartEnd, Me.lmOpenFolder, Me.lmRead, Me.lmCleradDicCache, Me.lmDicAn, Me.lmDebug, Me.lmDelete, Me.lmCombineProj})
        Me.cmenuLib.Name = "LibMenu"
        Me.cmenuLib.OwnerItem = Me.mmProj
        Me.cmenuLib.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.cmenuLib.Size = New System.Drawing.Size(284, 224)
        '
        'lmEdit
        '
        Me.lmEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lmEdit.Image = CType(resources.GetObject("lmEdit.Image"), System.Drawing.Image)
        Me.lmEdit.Name = "lmEdit"
        Me.lmEdit.ShortcutKeyDisplayString = ""
        Me.lmEdit.Size = New System.Drawing.Size(283, 22)
        Me.lmEdit.Text = "Свойства проекта"
        '
        'lmWrite
        '
        Me.lmWrite.Image = CType(resources.GetObject("lmWrite.Image"), System.Drawing.Image)
        Me.lmWrite.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.lmWrite.Name = "lmWrite"
        Me.lmWrite.ShortcutKeyDisplayString = "Ctrl+W"
        Me.lmWrite.Size = New System.Drawing.Size(283, 22)
        Me.lmWrite.Text = "Начать запись аудиофайлов"
        '
        'lmStartEnd
        '
        Me.lmStartEnd.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lmStartBlock, Me.lmStartC, Me.ToolStripSeparator6, Me.lmEndBlock, Me.lmEndC, Me.ToolStripSeparator3, Me.mlStartEndReset})
        Me.lmStartEnd.Image = CType(resources.GetObject("lmStartEnd.Image"), System.Drawing.Image)
        Me.lmStartEnd.Name = "lmStartEnd"
        Me.lmStartEnd.Size = New System.Drawing.Size(283, 22)
        Me.lmStartEnd.Text = "Начальный / конечный блоки записи"
        '
        'lmStartBlock
        '
        Me.lmStartBlock.Enabled = False
        Me.lmStartBlock.Image = CType(resources.GetObject("lmStartBlock.Image"), System.Drawing.Image)
        Me.lmStartBlock.Name = "lmStartBlock"
        Me.lmStartBlock.Size = New System.Drawing.Size(260, 22)
        Me.lmStartBlock.Text = "Начальный блок"
        Me.lmStartBlock.ToolTipText = "Задать начальный блок для записи"
        '
        'lmStartC
        '
        Me.lmStartC.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.lmStartC.AutoSize = False
        Me.lmStartC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lmStartC.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lmStartC.Name = "lmStartC"
        Me.lmStartC.Size = New System.Drawing.Size(200, 23)
        Me.lmStartC.ToolTipText = "Начальный блок для записи аудиофайлов"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(257, 6)
        '
        'lmEndBlock
        '
        Me.lmEndBlock.Enabled = False
        Me.lmEndBlock.Image = CType(resources.GetObject("lmEndBlock.Image"), System.Drawing.Image)
        Me.lmEndBlock.Name = "lmEndBlock"
        Me.lmEndBlock.Size = New System.Drawing.Size(260, 22)
        Me.lmEndBlock.Text = "Конечный блок"
        Me.lmEndBlock.ToolTipText = "Задать конечный блок для записи"
        '
        'lmEndC
        '
        Me.lmEndC.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.lmEndC.AutoSize = False
        Me.lmEndC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lmEndC.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lmEndC.Name = "lmEndC"
        Me.lmEndC.Size = New System.Drawing.Size(200, 23)
        Me.lmEndC.ToolTipText = "Конечный блок для записи аудиофайлов"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(257, 6)
        '
        'mlStartEndReset
        '
        Me.mlStartEndReset.Name = "mlStartEndReset"
        Me.mlStartEndReset.Size = New System.Drawing.Size(260, 22)
        Me.mlStartEndReset.Text = "Сброс"
        '
        'lmOpenFolder
        '
        Me.lmOpenFolder.Image = CType(resources.GetObject("lmOpenFolder.Image"), System.Drawing.Image)
        Me.lmOpenFolder.Name = "lmOpenFolder"
        Me.lmOpenFolder.Size = New System.Drawing.Size(283, 22)
        Me.lmOpenFolder.Text = "Открыть папку назначения"
        '
        'lmRead
        '
        Me.lmRead.Image = CType(resources.GetObject("lmRead.Image"), System.Drawing.Image)
        Me.lmRead.Name = "lmRead"
        Me.lmRead.ShortcutKeyDisplayString = "Ctrl+R"
        Me.lmRead.Size = New System.Drawing.Size(283, 22)
        Me.lmRead.Text = "Читать книгу вслух"
        '
        'lmCleradDicCache
        '
        Me.lmCleradDicCache.Image = CType(resources.GetObject("lmCleradDicCache.Image"), System.Drawing.Image)
        Me.lmCleradDicCache.Name = "lmCleradDicCache"
        Me.lmCleradDicCache.Size = New System.Drawing.Size(283, 22)
        Me.lmCleradDicCache.Text = "Обработать текст"
        Me.lmCleradDicCache.ToolTipText = "Обновить кэш обраотанного текста выбранных проектов."
        '
        'lmDicAn
        '
        Me.lmDicAn.Image = CType(resources.GetObject("lmDicAn.Image"), System.Drawing.Image)
        Me.lmDicAn.Name = "lmDicAn"
        Me.lmDicAn.Size = New System.Drawing.Size(283, 22)
        Me.lmDicAn.Text = "Словарный анализ текста"
        Me.lmDicAn.ToolTipText = "Запустить словарный анализ текста выбранных проектов"
        '
        'lmDebug
        '
        Me.lmDebug.Enabled = False
        Me.lmDebug.Image = CType(resources.GetObject("lmDebug.Image"), System.Drawing.Image)
        Me.lmDebug.Name = "lmDebug"
        Me.lmDebug.Size = New System.Drawing.Size(283, 22)
        Me.lmDebug.Text = "Отладка проекта"
        Me.lmDebug.ToolTipText = "Показать текст проекта"
        '
        'lmDelete
        '
        Me.lmDelete.Image = CType(resources.GetObject("lmDelete.Image"), System.Drawing.Image)
        Me.lmDelete.Name = "lmDelete"
        Me.lmDelete.ShortcutKeyDisplayString = "Ctrl+X"
        Me.lmDelete.Size = New System.Drawing.Size(283, 22)
        Me.lmDelete.Text = "Удалить"
        '
        'lmCombineProj
        '
        Me.lmCombineProj.Enabled = False
        Me.lmCombineProj.Image = CType(resources.GetObject("lmCombineProj.Image"), System.Drawing.Image)
        Me.lmCombineProj.Name = "lmCombineProj"
        Me.lmCombineProj.Size = New System.Drawing.Size(283, 22)
        Me.lmCombineProj.Text = "Объединить проекты"
        '
        'mmProj
        '
        Me.mmProj.DropDown = Me.cmenuLib
        Me.mmProj.Enabled = False
        Me.mmProj.Name = "mmProj"
        Me.mmProj.Size = New System.Drawing.Size(59, 20)
        Me.mmProj.Text = "&Проект"
        '
        'TrayIcon
        '
        Me.TrayIcon.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.TrayIcon.BalloonTipTitle = "BelviNia"
        Me.TrayIcon.ContextMenuStrip = Me.cmenuTray
        Me.TrayIcon.Icon = CType(resources.GetObject("TrayIcon.Icon"), System.Drawing.Icon)
        Me.TrayIcon.Tag = "-1"
        Me.TrayIcon.Text = "BelviNia"
        Me.TrayIcon.Visible = True
        '
        'cmenuTray
        '
        Me.cmenuTray.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.trayMainForm})
        Me.cmenuTray.Name = "TrayMenu"
        Me.cmenuTray.Size = New System.Drawing.Size(136, 26)
        '
        'trayMainForm
        '
        Me.trayMainForm.Name = "trayMainForm"
        Me.trayMainForm.Size = New System.Drawing.Size(135, 22)
        Me.trayMainForm.Text = "Развернуть"
        '
        'LWriteSpeed
        '
        Me.LWriteSpeed.AutoSize = True
        Me.LWriteSpeed.Location = New System.Drawing.Point(639, 136)
        Me.LWriteSpeed.Margin = New System.Windows.Forms.Padding(3)
        Me.LWriteSpeed.Name = "LWriteSpeed"
        Me.LWriteSpeed.Size = New System.Drawing.Size(10, 13)
        Me.LWriteSpeed.TabIndex = 15
        Me.LWriteSpeed.Text = "-"
        Me.LWriteSpeed.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LAudioSize
        '
        Me.LAudioSize.AutoSize = True
        Me.LAudioSize.Location = New System.Drawing.Point(639, 98)
        Me.LAudioSize.Margin = New System.Windows.Forms.Padding(3)
        Me.LAudioSize.Name = "LAudioSize"
        Me.LAudioSize.Size = New System.Drawing.Size(10, 13)
        Me.LAudioSize.TabIndex = 11
        Me.LAudioSize.Text = "-"
        Me.LAudioSize.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LAudioLen
        '
        Me.LAudioLen.AutoSize = True
        Me.LAudioLen.Location = New System.Drawing.Point(639, 79)
        Me.LAudioLen.Margin = New System.Windows.Forms.Padding(3)
        Me.LAudioLen.Name = "LAudioLen"
        Me.LAudioLen.Size = New System.Drawing.Size(10, 13)
        Me.LAudioLen.TabIndex = 9
        Me.LAudioLen.Text = "-"
        Me.LAudioLen.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lst8
        '
        Me.lst8.AutoSize = True
        Me.lst8.Location = New System.Drawing.Point(536, 136)
        Me.lst8.Margin = New System.Windows.Forms.Padding(3)
        Me.lst8.Name = "lst8"
        Me.lst8.Size = New System.Drawing.Size(97, 13)
        Me.lst8.TabIndex = 14
        Me.lst8.Text = "Скорость записи:"
        Me.lst8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lst6
        '
        Me.lst6.AutoSize = True
        Me.lst6.Location = New System.Drawing.Point(536, 98)
        Me.lst6.Margin = New System.Windows.Forms.Padding(3)
        Me.lst6.Name = "lst6"
        Me.lst6.Size = New System.Drawing.Size(70, 13)
        Me.lst6.TabIndex = 10
        Me.lst6.Text = "Объем (МБ):"
        Me.lst6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lst5
        '
        Me.lst5.AutoSize = True
        Me.lst5.Location = New System.Drawing.Point(536, 79)
        Me.lst5.Margin = New System.Windows.Forms.Padding(3)
        Me.lst5.Name = "lst5"
        Me.lst5.Size = New System.Drawing.Size(83, 13)
        Me.lst5.TabIndex = 8
        Me.lst5.Text = "Длительность:"
        Me.lst5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lst2
        '
        Me.lst2.AutoSize = True
        Me.lst2.Location = New System.Drawing.Point(536, 22)
        Me.lst2.Margin = New System.Windows.Forms.Padding(3)
        Me.lst2.Name = "lst2"
        Me.lst2.Size = New System.Drawing.Size(70, 13)
        Me.lst2.TabIndex = 3
        Me.lst2.Text = "Прошедшее:"
        Me.lst2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lst3
        '
        Me.lst3.AutoSize = True
        Me.lst3.Location = New System.Drawing.Point(536, 41)
        Me.lst3.Margin = New System.Windows.Forms.Padding(3)
        Me.lst3.Name = "lst3"
        Me.lst3.Size = New System.Drawing.Size(63, 13)
        Me.lst3.TabIndex = 5
        Me.lst3.Text = "Расчетное:"
        Me.lst3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(536, 4)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Осталось:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LTimeElapsed
        '
        Me.LTimeElapsed.AutoSize = True
        Me.LTimeElapsed.Location = New System.Drawing.Point(639, 22)
        Me.LTimeElapsed.Margin = New System.Windows.Forms.Padding(3)
        Me.LTimeElapsed.Name = "LTimeElapsed"
        Me.LTimeElapsed.Size = New System.Drawing.Size(49, 13)
        Me.LTimeElapsed.TabIndex = 4
        Me.LTimeElapsed.Text = "00:00:00"
        Me.LTimeElapsed.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LTimeRemaining
        '
        Me.LTimeRemaining.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.LTimeRemaining.AutoSize = True
        Me.LTimeRemaining.Location = New System.Drawing.Point(601, 4)
        Me.LTimeRemaining.Name = "LTimeRemaining"
        Me.LTimeRemaining.Size = New System.Drawing.Size(49, 13)
        Me.LTimeRemaining.TabIndex = 3
        Me.LTimeRemaining.Text = "00:00:00"
        Me.LTimeRemaining.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LTimePredict
        '
        Me.LTimePredict.AutoSize = True
        Me.LTimePredict.Location = New System.Drawing.Point(639, 41)
        Me.LTimePredict.Margin = New System.Windows.Forms.Padding(3)
        Me.LTimePredict.Name = "LTimePredict"
        Me.LTimePredict.Size = New System.Drawing.Size(49, 13)
        Me.LTimePredict.TabIndex = 6
        Me.LTimePredict.Text = "00:00:00"
        Me.LTimePredict.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ListStat
        '
        Me.ListStat.BackColor = System.Drawing.SystemColors.Control
        Me.ListStat.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListStat.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader4})
        Me.ListStat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListStat.FullRowSelect = True
        Me.ListStat.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListStat.Location = New System.Drawing.Point(2, 16)
        Me.ListStat.Margin = New System.Windows.Forms.Padding(1)
        Me.ListStat.Name = "ListStat"
        Me.ListStat.ShowGroups = False
        Me.ListStat.Size = New System.Drawing.Size(529, 170)
        Me.ListStat.StateImageList = Me.ilState
        Me.ListStat.TabIndex = 0
        Me.ListStat.UseCompatibleStateImageBehavior = False
        Me.ListStat.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Очередь"
        Me.ColumnHeader4.Width = 369
        '
        'ilState
        '
        Me.ilState.ImageStream = CType(resources.GetObject("ilState.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilState.TransparentColor = System.Drawing.Color.Transparent
        Me.ilState.Images.SetKeyName(0, "StatePlay.png")
        Me.ilState.Images.SetKeyName(1, "Statepause.png")
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(183, 22)
        Me.ToolStripMenuItem1.Text = "ToolStripMenuItem1"
        '
        'DiQ_timer
        '
        Me.DiQ_timer.Interval = 500
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 63)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(3, 3, 3, 4)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox6)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox1)
        Me.SplitContainer1.Panel1.Padding = New System.Windows.Forms.Padding(2, 0, 2, 2)
        Me.SplitContainer1.Panel1MinSize = 0
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox4)
        Me.SplitContainer1.Panel2.Padding = New System.Windows.Forms.Padding(2, 0, 2, 1)
        Me.SplitContainer1.Panel2MinSize = 156
        Me.SplitContainer1.Size = New System.Drawing.Size(705, 432)
        Me.SplitContainer1.SplitterDistance = 222
        Me.SplitContainer1.TabIndex = 2
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.TableLayoutPanel3)
        Me.GroupBox6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox6.Location = New System.Drawing.Point(2, 174)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(701, 46)
        Me.GroupBox6.TabIndex = 1
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Запись аудиофайлов"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel3.ColumnCount = 4
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.LTimeRemaining, 2, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label6, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.btnShowStat, 4, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.ProgressBar2, 0, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(2, 17)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(697, 21)
        Me.TableLayoutPanel3.TabIndex = 0
        '
        'ProgressBar2
        '
        Me.ProgressBar2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar2.Location = New System.Drawing.Point(3, 1)
        Me.ProgressBar2.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.ProgressBar2.Maximum = 1000
        Me.ProgressBar2.Name = "ProgressBar2"
        Me.ProgressBar2.Size = New System.Drawing.Size(527, 19)
        Me.ProgressBar2.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.ListView1)
        Me.GroupBox1.Location = New System.Drawing.Point(2, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(2, 2, 2, 3)
        Me.GroupBox1.Size = New System.Drawing.Size(701, 170)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Библиотека"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.TableLayoutPanel2)
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox4.Location = New System.Drawing.Point(2, 0)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(2, 1, 2, 2)
        Me.GroupBox4.Size = New System.Drawing.Size(701, 205)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.Controls.Add(Me.GroupBox5, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lst1, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.LTimeElapsed, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lst2, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.LTimePredict, 2, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.lst3, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.lst4, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.LAudioLen, 2, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.lst5, 1, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.LAudioSize, 2, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.lst6, 1, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.lst8, 1, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.LWriteSpeed, 2, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.lst7, 1, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.lBitrate, 2, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.Label9, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lst9, 1, 8)
        Me.TableLayoutPanel2.Controls.Add(Me.lCPU, 2, 8)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(2, 14)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(1)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 9
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(697, 189)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.Add(Me.ListStat)
        Me.GroupBox5.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox5.Margin = New System.Windows.Forms.Padding(0)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TableLayoutPanel2.SetRowSpan(Me.GroupBox5, 9)
        Me.GroupBox5.Size = New System.Drawing.Size(533, 189)
        Me.GroupBox5.TabIndex = 0
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Очередь записи"
        '
        'lst1
        '
        Me.lst1.AutoSize = True
        Me.lst1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lst1.Location = New System.Drawing.Point(536, 3)
        Me.lst1.Margin = New System.Windows.Forms.Padding(3)
        Me.lst1.Name = "lst1"
        Me.lst1.Size = New System.Drawing.Size(45, 13)
        Me.lst1.TabIndex = 1
        Me.lst1.Text = "Время"
        Me.lst1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lst4
        '
        Me.lst4.AutoSize = True
        Me.lst4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lst4.Location = New System.Drawing.Point(536, 60)
        Me.lst4.Margin = New System.Windows.Forms.Padding(3)
        Me.lst4.Name = "lst4"
        Me.lst4.Size = New System.Drawing.Size(81, 13)
        Me.lst4.TabIndex = 7
        Me.lst4.Text = "Аудиофайлы"
        Me.lst4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lst7
        '
        Me.lst7.AutoSize = True
        Me.lst7.Location = New System.Drawing.Point(536, 117)
        Me.lst7.Margin = New System.Windows.Forms.Padding(3)
        Me.lst7.Name = "lst7"
        Me.lst7.Size = New System.Drawing.Size(96, 13)
        Me.lst7.TabIndex = 12
        Me.lst7.Text = "Средний битрейт:"
        Me.lst7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lBitrate
        '
        Me.lBitrate.AutoSize = True
        Me.lBitrate.Location = New System.Drawing.Point(639, 117)
        Me.lBitrate.Margin = New System.Windows.Forms.Padding(3)
        Me.lBitrate.Name = "lBitrate"
        Me.lBitrate.Size = New System.Drawing.Size(10, 13)
        Me.lBitrate.TabIndex = 13
        Me.lBitrate.Text = "-"
        Me.lBitrate.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(639, 3)
        Me.Label9.Margin = New System.Windows.Forms.Padding(3)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(55, 13)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "                "
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lst9
        '
        Me.lst9.AutoSize = True
        Me.lst9.Location = New System.Drawing.Point(536, 155)
        Me.lst9.Margin = New System.Windows.Forms.Padding(3)
        Me.lst9.Name = "lst9"
        Me.lst9.Size = New System.Drawing.Size(32, 13)
        Me.lst9.TabIndex = 14
        Me.lst9.Text = "CPU:"
        Me.lst9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lst9.Visible = False
        '
        'lCPU
        '
        Me.lCPU.AutoSize = True
        Me.lCPU.Location = New System.Drawing.Point(639, 155)
        Me.lCPU.Margin = New System.Windows.Forms.Padding(3)
        Me.lCPU.Name = "lCPU"
        Me.lCPU.Size = New System.Drawing.Size(10, 13)
        Me.lCPU.TabIndex = 15
        Me.lCPU.Text = "-"
        Me.lCPU.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lCPU.Visible = False
        '
        'tmrFlash
        '
        Me.tmrFlash.Interval = 1000
        '
        'ilAA
        '
        Me.ilAA.ImageStream = CType(resources.GetObject("ilAA.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilAA.TransparentColor = System.Drawing.Color.Transparent
        Me.ilAA.Images.SetKeyName(0, "AA3.png")
        Me.ilAA.Images.SetKeyName(1, "aaMsg4.png")
        Me.ilAA.Images.SetKeyName(2, "aaexit4.png")
        Me.ilAA.Images.SetKeyName(3, "AAshutdown4.png")
        Me.ilAA.Images.SetKeyName(4, "AAstandby4.png")
        Me.ilAA.Images.SetKeyName(5, "AAhibernate4.png")
        Me.ilAA.Images.SetKeyName(6, "AAopenfolder3.png")
        Me.ilAA.Images.SetKeyName(7, "AAopenLastFolder.png")
        Me.ilAA.Images.SetKeyName(8, "AAopenplaylist.png")
        Me.ilAA.Images.SetKeyName(9, "AARunCmd3.png")
        Me.ilAA.Images.SetKeyName(10, "aanope4.png")
        '
        'MenuStrip1
        '
        Me.MenuStrip1.AccessibleRole = System.Windows.Forms.AccessibleRole.MenuBar
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mmFile, Me.mmProj, Me.mmDic, Me.mmOptions, Me.mmWrite, Me.mmInfo, Me.tDbg})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MenuStrip1.Size = New System.Drawing.Size(705, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.TabStop = True
        Me.MenuStrip1.Text = "Основное меню"
        '
        'mmFile
        '
        Me.mmFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mmOpen, Me.mmOpenCombine, Me.mmPaste, Me.УдалитьКнигуToolStripMenuItem, Me.mmClearLib, Me.ToolStripSeparator5, Me.mmExit})
        Me.mmFile.Name = "mmFile"
        Me.mmFile.Size = New System.Drawing.Size(84, 20)
        Me.mmFile.Text = "&Библиотека"
        '
        'mmOpen
        '
        Me.mmOpen.Image = CType(resources.GetObject("mmOpen.Image"), System.Drawing.Image)
        Me.mmOpen.Name = "mmOpen"
        Me.mmOpen.ShortcutKeyDisplayString = "Ctrl+I"
        Me.mmOpen.Size = New System.Drawing.Size(347, 22)
        Me.mmOpen.Text = "Импорт файла"
        '
        'mmOpenCombine
        '
        Me.mmOpenCombine.Image = CType(resources.GetObject("mmOpenCombine.Image"), System.Drawing.Image)
        Me.mmOpenCombine.Name = "mmOpenCombine"
        Me.mmOpenCombine.Size = New System.Drawing.Size(347, 22)
        Me.mmOpenCombine.Text = "Импорт файла (добавить к выбранному проекту)"
        '
        'mmPaste
        '
        Me.mmPaste.Image = CType(resources.GetObject("mmPaste.Image"), System.Drawing.Image)
        Me.mmPaste.Name = "mmPaste"
        Me.mmPaste.ShortcutKeyDisplayString = "Ctrl+V"
        Me.mmPaste.Size = New System.Drawing.Size(347, 22)
        Me.mmPaste.Text = "Импорт текста из буфера обмена"
        '
        'УдалитьКнигуToolStripMenuItem
        '
        Me.УдалитьКнигуToolStripMenuItem.Image = CType(resources.GetObject("УдалитьКнигуToolStripMenuItem.Image"), System.Drawing.Image)
        Me.УдалитьКнигуToolStripMenuItem.Name = "УдалитьКнигуToolStripMenuItem"
        Me.УдалитьКнигуToolStripMenuItem.ShortcutKeyDisplayString = "Ctrl+X"
        Me.УдалитьКнигуToolStripMenuItem.Size = New System.Drawing.Size(347, 22)
        Me.УдалитьКнигуToolStripMenuItem.Text = "Удалить книгу"
        Me.УдалитьКнигуToolStripMenuItem.Visible = False
        '
        'mmClearLib
        '
        Me.mmClearLib.Image = CType(resources.GetObject("mmClearLib.Image"), System.Drawing.Image)
        Me.mmClearLib.Name = "mmClearLib"
        Me.mmClearLib.ShortcutKeyDisplayString = "Ctrl+Alt+X"
        Me.mmClearLib.Size = New System.Drawing.Size(347, 22)
        Me.mmClearLib.Text = "Очистить библиотеку"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(344, 6)
        '
        'mmExit
        '
        Me.mmExit.Image = CType(resources.GetObject("mmExit.Image"), System.Drawing.Image)
        Me.mmExit.Name = "mmExit"
        Me.mmExit.ShortcutKeyDisplayString = "Alt+F4"
        Me.mmExit.Size = New System.Drawing.Size(347, 22)
        Me.mmExit.Text = "Выход"
        '
        'mmDic
        '
        Me.mmDic.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mmDiced, Me.mmDicList, Me.mmDicTest, Me.mmDicUpdateAll})
        Me.mmDic.Name = "mmDic"
        Me.mmDic.Size = New System.Drawing.Size(67, 20)
        Me.mmDic.Text = "&Словари"
        '
        'mmDiced
        '
        Me.mmDiced.Image = CType(resources.GetObject("mmDiced.Image"), System.Drawing.Image)
        Me.mmDiced.Name = "mmDiced"
        Me.mmDiced.Size = New System.Drawing.Size(234, 22)
        Me.mmDiced.Text = "Редактор словарей"
        '
        'mmDicList
        '
        Me.mmDicList.Image = CType(resources.GetObject("mmDicList.Image"), System.Drawing.Image)
        Me.mmDicList.Name = "mmDicList"
        Me.mmDicList.Size = New System.Drawing.Size(234, 22)
        Me.mmDicList.Text = "Список словарей"
        '
        'mmDicTest
        '
        Me.mmDicTest.Image = CType(resources.GetObject("mmDicTest.Image"), System.Drawing.Image)
        Me.mmDicTest.Name = "mmDicTest"
        Me.mmDicTest.Size = New System.Drawing.Size(234, 22)
        Me.mmDicTest.Text = "Отладка словарей"
        Me.mmDicTest.ToolTipText = "Показать служебное окно отладки словарей"
        '
        'mmDicUpdateAll
        '
        Me.mmDicUpdateAll.Name = "mmDicUpdateAll"
        Me.mmDicUpdateAll.Size = New System.Drawing.Size(234, 22)
        Me.mmDicUpdateAll.Text = "Обновить кэш всех проектов"
        '
        'mmOptions
        '
        Me.mmOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mmSettings, Me.mmGlobalProfiles, Me.mmShowMenu, Me.mmShowToolBar, Me.mmShowFilter, Me.mmToolBarButtons, Me.mmShowStat, Me.mmColumns})
        Me.mmOptions.Name = "mmOptions"
        Me.mmOptions.Size = New System.Drawing.Size(79, 20)
        Me.mmOptions.Text = "&Настройки"
        '
        'mmSettings
        '
        Me.mmSettings.Image = CType(resources.GetObject("mmSettings.Image"), System.Drawing.Image)
        Me.mmSettings.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mmSettings.Name = "mmSettings"
        Me.mmSettings.ShortcutKeyDisplayString = "Ctrl+O"
        Me.mmSettings.Size = New System.Drawing.Size(266, 22)
        Me.mmSettings.Text = "Настройки программы"
        '
        'mmGlobalProfiles
        '
        Me.mmGlobalProfiles.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem3})
        Me.mmGlobalProfiles.Name = "mmGlobalProfiles"
        Me.mmGlobalProfiles.Size = New System.Drawing.Size(266, 22)
        Me.mmGlobalProfiles.Text = "Профили"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(183, 22)
        Me.ToolStripMenuItem3.Text = "ToolStripMenuItem3"
        '
        'mmShowMenu
        '
        Me.mmShowMenu.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mmShowMenu.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.mmShowMenu.Name = "mmShowMenu"
        Me.mmShowMenu.Size = New System.Drawing.Size(266, 22)
        Me.mmShowMenu.Text = "Отображать меню"
        '
        'mmShowToolBar
        '
        Me.mmShowToolBar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mmShowToolBar.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.mmShowToolBar.Name = "mmShowToolBar"
        Me.mmShowToolBar.Size = New System.Drawing.Size(266, 22)
        Me.mmShowToolBar.Text = "Отображать панель инструментов"
        '
        'mmShowFilter
        '
        Me.mmShowFilter.Image = CType(resources.GetObject("mmShowFilter.Image"), System.Drawing.Image)
        Me.mmShowFilter.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mmShowFilter.Name = "mmShowFilter"
        Me.mmShowFilter.ShortcutKeyDisplayString = "Ctrl+F"
        Me.mmShowFilter.Size = New System.Drawing.Size(266, 22)
        Me.mmShowFilter.Text = "Отображать панель поиска"
        '
        'mmToolBarButtons
        '
        Me.mmToolBarButtons.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mmShowBtnProj})
        Me.mmToolBarButtons.Name = "mmToolBarButtons"
        Me.mmToolBarButtons.Size = New System.Drawing.Size(266, 22)
        Me.mmToolBarButtons.Text = "Доп. кнопки панели инструментов"
        '
        'mmShowBtnProj
        '
        Me.mmShowBtnProj.Name = "mmShowBtnProj"
        Me.mmShowBtnProj.Size = New System.Drawing.Size(176, 22)
        Me.mmShowBtnProj.Text = """Отладка проекта"""
        '
        'mmShowStat
        '
        Me.mmShowStat.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mmShowStat.Name = "mmShowStat"
        Me.mmShowStat.Size = New System.Drawing.Size(266, 22)
        Me.mmShowStat.Text = "Отображать подробности записи"
        '
        'mmWrite
        '
        Me.mmWrite.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mmStartWrite, Me.mmStop, Me.mmAutomation})
        Me.mmWrite.Name = "mmWrite"
        Me.mmWrite.Size = New System.Drawing.Size(58, 20)
        Me.mmWrite.Text = "&Запись"
        '
        'mmStartWrite
        '
        Me.mmStartWrite.Image = CType(resources.GetObject("mmStartWrite.Image"), System.Drawing.Image)
        Me.mmStartWrite.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mmStartWrite.Name = "mmStartWrite"
        Me.mmStartWrite.ShortcutKeyDisplayString = "Ctrl+W"
        Me.mmStartWrite.Size = New System.Drawing.Size(295, 22)
        Me.mmStartWrite.Text = "Начать запись аудиофайлов"
        '
        'mmStop
        '
        Me.mmStop.Image = Global.My.Resources.graphics.stop12x12
        Me.mmStop.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mmStop.Name = "mmStop"
        Me.mmStop.ShortcutKeyDisplayString = "Ctrl+S"
        Me.mmStop.Size = New System.Drawing.Size(295, 22)
        Me.mmStop.Text = "Остановить запись аудиофайлов"
        '
        'mmInfo
        '
        Me.mmInfo.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.mmInfo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mmAbout, Me.mmReadMe, Me.mmDicHelp, Me.mmChangeLog, Me.mmUpdate, Me.DbgToolStripMenuItem})
        Me.mmInfo.Name = "mmInfo"
        Me.mmInfo.Size = New System.Drawing.Size(65, 20)
        Me.mmInfo.Text = "Справка"
        '
        'mmAbout
        '
        Me.mmAbout.Image = CType(resources.GetObject("mmAbout.Image"), System.Drawing.Image)
        Me.mmAbout.Name = "mmAbout"
        Me.mmAbout.Size = New System.Drawing.Size(208, 22)
        Me.mmAbout.Text = "О программе"
        '
        'mmReadMe
        '
        Me.mmReadMe.Image = CType(resources.GetObject("mmReadMe.Image"), System.Drawing.Image)
        Me.mmReadMe.Name = "mmReadMe"
        Me.mmReadMe.Size = New System.Drawing.Size(208, 22)
        Me.mmReadMe.Text = "Read Me"
        '
        'mmDicHelp
        '
        Me.mmDicHelp.Image = CType(resources.GetObject("mmDicHelp.Image"), System.Drawing.Image)
        Me.mmDicHelp.Name = "mmDicHelp"
        Me.mmDicHelp.Size = New System.Drawing.Size(208, 22)
        Me.mmDicHelp.Text = "Словари ударений"
        '
        'mmChangeLog
        '
        Me.mmChangeLog.Image = CType(resources.GetObject("mmChangeLog.Image"), System.Drawing.Image)
        Me.mmChangeLog.Name = "mmChangeLog"
        Me.mmChangeLog.Size = New System.Drawing.Size(208, 22)
        Me.mmChangeLog.Text = "История версий"
        '
        'mmUpdate
        '
        Me.mmUpdate.Image = CType(resources.GetObject("mmUpdate.Image"), System.Drawing.Image)
        Me.mmUpdate.Name = "mmUpdate"
        Me.mmUpdate.Size = New System.Drawing.Size(208, 22)
        Me.mmUpdate.Text = "Проверка обновлений..."
        '
        'DbgToolStripMenuItem
        '
        Me.DbgToolStripMenuItem.Name = "DbgToolStripMenuItem"
        Me.DbgToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.DbgToolStripMenuItem.Text = "dbg"
        '
        'tDbg
        '
        Me.tDbg.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tDbg.Name = "tDbg"
        Me.tDbg.Size = New System.Drawing.Size(53, 20)
        Me.tDbg.Text = "debug"
        Me.tDbg.Visible = False
        '
        'OpenfileToolStripMenuItem
        '
        Me.OpenfileToolStripMenuItem.Image = CType(resources.GetObject("OpenfileToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpenfileToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.OpenfileToolStripMenuItem.Name = "OpenfileToolStripMenuItem"
        Me.OpenfileToolStripMenuItem.Size = New System.Drawing.Size(273, 38)
        Me.OpenfileToolStripMenuItem.Text = "Открыть текстовый файл"
        '
        'rDropMenu
        '
        Me.rDropMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.rdAdd, Me.rdCombine, Me.rdAppend, Me.rdUpdate})
        Me.rDropMenu.Name = "rDropMenu"
        Me.rDropMenu.Size = New System.Drawing.Size(301, 92)
        '
        'rdAdd
        '
        Me.rdAdd.Image = CType(resources.GetObject("rdAdd.Image"), System.Drawing.Image)
        Me.rdAdd.Name = "rdAdd"
        Me.rdAdd.Size = New System.Drawing.Size(300, 22)
        Me.rdAdd.Text = "Добавить группу как отдельные проекты"
        '
        'rdCombine
        '
        Me.rdCombine.Image = CType(resources.GetObject("rdCombine.Image"), System.Drawing.Image)
        Me.rdCombine.Name = "rdCombine"
        Me.rdCombine.Size = New System.Drawing.Size(300, 22)
        Me.rdCombine.Text = "Добавить группу как один проект"
        '
        'rdAppend
        '
        Me.rdAppend.Image = CType(resources.GetObject("rdAppend.Image"), System.Drawing.Image)
        Me.rdAppend.Name = "rdAppend"
        Me.rdAppend.Size = New System.Drawing.Size(300, 22)
        Me.rdAppend.Text = "Присоединить к выделенному проекту"
        Me.rdAppend.ToolTipText = "Файлы будут присоединены к выбранному проекту как новые блоки"
        '
        'rdUpdate
        '
        Me.rdUpdate.Image = CType(resources.GetObject("rdUpdate.Image"), System.Drawing.Image)
        Me.rdUpdate.Name = "rdUpdate"
        Me.rdUpdate.Size = New System.Drawing.Size(300, 22)
        Me.rdUpdate.Text = "Обновить выделенный проект"
        Me.rdUpdate.ToolTipText = "Текст выделенного проекта будет заменен импортированнм из файла"
        '
        'frmWrite
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(705, 495)
        Me.Controls.Add(Me.SearchTextBox21)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(480, 270)
        Me.Name = "frmWrite"
        Me.Text = "BelviNia"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.cmauto.ResumeLayout(False)
        Me.cmenuHeader.ResumeLayout(False)
        Me.cmenuLib.ResumeLayout(False)
        Me.cmenuTray.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.rDropMenu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
