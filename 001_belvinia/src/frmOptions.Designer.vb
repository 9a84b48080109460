Namespace belvinia
Partial Class frmOptions
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

        components = New System.ComponentModel.Container
        Dim Label2 As System.Windows.Forms.Label
        Dim Label27 As System.Windows.Forms.Label
        Dim Label29 As System.Windows.Forms.Label
        Dim Label30 As System.Windows.Forms.Label
        Dim Label31 As System.Windows.Forms.Label
        Dim Label32 As System.Windows.Forms.Label
        Dim Label34 As System.Windows.Forms.Label
        Dim Label35 As System.Windows.Forms.Label
        Dim Label36 As System.Windows.Forms.Label
        Dim Label39 As System.Windows.Forms.Label
        Dim Label45 As System.Windows.Forms.Label
        Dim Label52 As System.Windows.Forms.Label
        Dim Label62 As System.Windows.Forms.Label
        Dim Label69 As System.Windows.Forms.Label
        Dim PresetManager1 As PresetManager
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptions))
        Dim optGeneral As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Общие", 0, 0)
        Dim optTTS As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Синтез речи", 1, 1)
        Dim optAudioFiles As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Формат аудиофайлов", 2, 2)
        Dim optFX_EQ As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Эквалайзер", 4, 4)
        Dim optFX_REV As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Реверберация", 5, 5)
        Dim optFX_MIX As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Микшер", 10, 10)
        Dim optFX_VST As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("VST", 11, 11)
        Dim optFX As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Обработка (эффекты)", 3, 3, New System.Windows.Forms.TreeNode() {optFX_EQ, optFX_REV, optFX_MIX, optFX_VST})
        Dim optTimeout As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Разное", 7, 7)
        Dim optPerf As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Производительность", 6, 6, New System.Windows.Forms.TreeNode() {optTimeout})
        Dim optBug As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Устранение неполадок", 12, 12)
        PresetManager1 = New PresetManager()
        Label33 = New System.Windows.Forms.Label()
        cUpdate = New System.Windows.Forms.CheckBox()
        cCompress = New System.Windows.Forms.CheckBox()
        cWriteThreads = New System.Windows.Forms.ComboBox()
        GroupBox7 = New System.Windows.Forms.GroupBox()
        FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        cWriteDialog = New System.Windows.Forms.CheckBox()
        cTranslit = New System.Windows.Forms.CheckBox()
        cOwerwrite = New System.Windows.Forms.CheckBox()
        cClearFolder = New System.Windows.Forms.CheckBox()
        cCopyCover = New System.Windows.Forms.CheckBox()
        cCopyImages = New System.Windows.Forms.CheckBox()
        cLinks = New System.Windows.Forms.CheckBox()
        Label38 = New System.Windows.Forms.Label()
        cPlaylistFmt = New System.Windows.Forms.ComboBox()
        Label28 = New System.Windows.Forms.Label()
        Label18 = New System.Windows.Forms.Label()
        tFileMask = New System.Windows.Forms.TextBox()
        menutags = New System.Windows.Forms.ContextMenuStrip(components)
        Menufilename = New System.Windows.Forms.ToolStripMenuItem()
        menuauthor = New System.Windows.Forms.ToolStripMenuItem()
        menubooktitle = New System.Windows.Forms.ToolStripMenuItem()
        menublocktitle = New System.Windows.Forms.ToolStripMenuItem()
        menuSeq = New System.Windows.Forms.ToolStripMenuItem()
        menuSeqN = New System.Windows.Forms.ToolStripMenuItem()
        menublockn = New System.Windows.Forms.ToolStripMenuItem()
        menublocknn = New System.Windows.Forms.ToolStripMenuItem()
        menublockc = New System.Windows.Forms.ToolStripMenuItem()
        menuSubIndex = New System.Windows.Forms.ToolStripMenuItem()
        menuSubCount = New System.Windows.Forms.ToolStripMenuItem()
        menuTagThumb = New System.Windows.Forms.ToolStripMenuItem()
        ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        menudatedd = New System.Windows.Forms.ToolStripMenuItem()
        menudatemm = New System.Windows.Forms.ToolStripMenuItem()
        menudateyy = New System.Windows.Forms.ToolStripMenuItem()
        Label8 = New System.Windows.Forms.Label()
        tFolderMask = New System.Windows.Forms.TextBox()
        Button5 = New System.Windows.Forms.Button()
        TextFolder = New System.Windows.Forms.TextBox()
        ImageList1 = New System.Windows.Forms.ImageList(components)
        GroupBox1 = New System.Windows.Forms.GroupBox()
        Label3 = New System.Windows.Forms.Label()
        LinkLabel11 = New System.Windows.Forms.LinkLabel()
        cApiSAPI5 = New System.Windows.Forms.RadioButton()
        cApiDotNet = New System.Windows.Forms.RadioButton()
        btnBiLang = New System.Windows.Forms.Button()
        ComboFmt = New System.Windows.Forms.ComboBox()
        cTTSEngine = New System.Windows.Forms.ComboBox()
        GroupBox6 = New System.Windows.Forms.GroupBox()
        cCodec = New System.Windows.Forms.ComboBox()
        btnOK = New System.Windows.Forms.Button()
        btnApply = New System.Windows.Forms.Button()
        btnCancel = New System.Windows.Forms.Button()
        ToolTip1 = New System.Windows.Forms.ToolTip(components)
        cLoopSpeechTest = New System.Windows.Forms.CheckBox()
        cHideToTray = New System.Windows.Forms.CheckBox()
        cCompressPrior = New System.Windows.Forms.ComboBox()
        cSoxPrior = New System.Windows.Forms.ComboBox()
        cTextThreads = New System.Windows.Forms.ComboBox()
        cTextPrior = New System.Windows.Forms.ComboBox()
        cTextCache = New System.Windows.Forms.CheckBox()
        cTextBuffer = New System.Windows.Forms.ComboBox()
        cTagPic = New System.Windows.Forms.ComboBox()
        btnAppFolder = New System.Windows.Forms.Button()
        cPriority = New System.Windows.Forms.ComboBox()
        btnTagPicMenu = New System.Windows.Forms.Button()
        cTrayNotify = New System.Windows.Forms.CheckBox()
        cTrayIcon = New System.Windows.Forms.CheckBox()
        cTimeout = New System.Windows.Forms.ComboBox()
        nTimeout = New System.Windows.Forms.NumericUpDown()
        btnDefault = New System.Windows.Forms.Button()
        GroupBox14 = New System.Windows.Forms.GroupBox()
        cTimeOutLog = New System.Windows.Forms.CheckBox()
        cTimeOutNotify = New System.Windows.Forms.CheckBox()
        LinkLabel9 = New System.Windows.Forms.LinkLabel()
        LinkLabel4 = New System.Windows.Forms.LinkLabel()
        cDisableSpeakProgress = New System.Windows.Forms.CheckBox()
        Label51 = New System.Windows.Forms.Label()
        Label50 = New System.Windows.Forms.Label()
        Label48 = New System.Windows.Forms.Label()
        cSoxBuffer = New System.Windows.Forms.ComboBox()
        djGain = New System.Windows.Forms.TrackBar()
        djFX = New System.Windows.Forms.TextBox()
        Label63 = New System.Windows.Forms.Label()
        Label64 = New System.Windows.Forms.Label()
        djFadeIN = New System.Windows.Forms.NumericUpDown()
        djFadeOUT = New System.Windows.Forms.NumericUpDown()
        Label66 = New System.Windows.Forms.Label()
        Label67 = New System.Windows.Forms.Label()
        Label68 = New System.Windows.Forms.Label()
        djsetoutro = New System.Windows.Forms.Button()
        djsetintro = New System.Windows.Forms.Button()
        djOutro = New System.Windows.Forms.TextBox()
        djIntro = New System.Windows.Forms.TextBox()
        PictureBox1 = New System.Windows.Forms.PictureBox()
        mix32 = New System.Windows.Forms.CheckBox()
        nwaveoutbuffer = New System.Windows.Forms.NumericUpDown()
        labHelper = New System.Windows.Forms.Label()
        cSidechain = New System.Windows.Forms.CheckBox()
        CheckDicBench = New System.Windows.Forms.CheckBox()
        cTextOptim = New System.Windows.Forms.CheckBox()
        cDicHash = New System.Windows.Forms.ComboBox()
        cOptimizePost = New System.Windows.Forms.CheckBox()
        cTroubleShootDisableNet = New System.Windows.Forms.CheckBox()
        cTroubleShootDisableSpeechlib = New System.Windows.Forms.CheckBox()
        tbBlackListNet = New System.Windows.Forms.TextBox()
        tbBlackListSpeechlib = New System.Windows.Forms.TextBox()
        numWaveOutBufferC = New System.Windows.Forms.NumericUpDown()
        statsMenu = New System.Windows.Forms.ContextMenuStrip(components)
        ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        statCommon = New System.Windows.Forms.ToolStripMenuItem()
        statHistory = New System.Windows.Forms.ToolStripMenuItem()
        ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        statClear = New System.Windows.Forms.ToolStripMenuItem()
        cmgp = New System.Windows.Forms.ContextMenuStrip(components)
        cmgpreload = New System.Windows.Forms.ToolStripMenuItem()
        cmgpSave = New System.Windows.Forms.ToolStripMenuItem()
        cmgpAdd = New System.Windows.Forms.ToolStripMenuItem()
        cmgpDel = New System.Windows.Forms.ToolStripMenuItem()
        FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        cmPicture = New System.Windows.Forms.ContextMenuStrip(components)
        cProjCover = New System.Windows.Forms.ToolStripMenuItem()
        cDefaultCover = New System.Windows.Forms.ToolStripMenuItem()
        ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        cAspect = New System.Windows.Forms.ToolStripMenuItem()
        cShrinkonly = New System.Windows.Forms.ToolStripMenuItem()
        ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        ThumbQ = New System.Windows.Forms.ToolStripComboBox()
        TreeView1 = New System.Windows.Forms.TreeView()
        ImageList2 = New System.Windows.Forms.ImageList(components)
        optpanel0 = New System.Windows.Forms.Panel()
        GroupBox4 = New System.Windows.Forms.GroupBox()
        optpanel1 = New System.Windows.Forms.Panel()
        GroupBox2 = New System.Windows.Forms.GroupBox()
        ComboSpeakTags = New System.Windows.Forms.ComboBox()
        optpanel2 = New System.Windows.Forms.Panel()
        panelPicture = New System.Windows.Forms.Panel()
        optpanel3 = New System.Windows.Forms.Panel()
        LinkLabel6 = New System.Windows.Forms.LinkLabel()
        GroupBox8 = New System.Windows.Forms.GroupBox()
        vOutGain = New System.Windows.Forms.TrackBar()
        cOutGain = New System.Windows.Forms.CheckBox()
        GroupBox3 = New System.Windows.Forms.GroupBox()
        vInGain = New System.Windows.Forms.TrackBar()
        cInGain = New System.Windows.Forms.CheckBox()
        GroupBox9 = New System.Windows.Forms.GroupBox()
        qResample = New System.Windows.Forms.ComboBox()
        vResample = New System.Windows.Forms.ComboBox()
        cResample = New System.Windows.Forms.CheckBox()
        GroupBox10 = New System.Windows.Forms.GroupBox()
        vStereo = New System.Windows.Forms.RadioButton()
        vMono = New System.Windows.Forms.RadioButton()
        cChannels = New System.Windows.Forms.CheckBox()
        GroupBox5 = New System.Windows.Forms.GroupBox()
        tSoxParam = New System.Windows.Forms.TextBox()
        tSoxScript = New System.Windows.Forms.TextBox()
        cEnableDSP = New System.Windows.Forms.CheckBox()
        optpanel4 = New System.Windows.Forms.Panel()
        fxListen = New System.Windows.Forms.FlowLayoutPanel()
        cSoxAutoUpdate = New System.Windows.Forms.CheckBox()
        btnUpdSox = New System.Windows.Forms.Button()
        optpanel5 = New System.Windows.Forms.Panel()
        optpanel6 = New System.Windows.Forms.Panel()
        GroupBox13 = New System.Windows.Forms.GroupBox()
        Label47 = New System.Windows.Forms.Label()
        GroupBox12 = New System.Windows.Forms.GroupBox()
        LinkLabel10 = New System.Windows.Forms.LinkLabel()
        LinkLabel1 = New System.Windows.Forms.LinkLabel()
        LinkLabel3 = New System.Windows.Forms.LinkLabel()
        Label46 = New System.Windows.Forms.Label()
        LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Label43 = New System.Windows.Forms.Label()
        Label42 = New System.Windows.Forms.Label()
        GroupBox11 = New System.Windows.Forms.GroupBox()
        Label41 = New System.Windows.Forms.Label()
        Label40 = New System.Windows.Forms.Label()
        Label49 = New System.Windows.Forms.Label()
        optpanel7 = New System.Windows.Forms.Panel()
        GroupBox17 = New System.Windows.Forms.GroupBox()
        LinkLabel14 = New System.Windows.Forms.LinkLabel()
        Label72 = New System.Windows.Forms.Label()
        GroupBox16 = New System.Windows.Forms.GroupBox()
        Label1 = New System.Windows.Forms.Label()
        GroupBox15 = New System.Windows.Forms.GroupBox()
        LinkLabel8 = New System.Windows.Forms.LinkLabel()
        Label61 = New System.Windows.Forms.Label()
        cSoxSingleThreaded = New System.Windows.Forms.CheckBox()
        TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        SoxUpdTimer = New System.Windows.Forms.Timer(components)
        HelpProvider1 = New System.Windows.Forms.HelpProvider()
        gbmixer = New System.Windows.Forms.GroupBox()
        LinkLabel5 = New System.Windows.Forms.LinkLabel()
        Label65 = New System.Windows.Forms.Label()
        djTab = New System.Windows.Forms.TabControl()
        djtabfx = New System.Windows.Forms.TabPage()
        djtabpls = New System.Windows.Forms.TabPage()
        djEnable = New System.Windows.Forms.CheckBox()
        LinkLabel7 = New System.Windows.Forms.LinkLabel()
        LinkLabel12 = New System.Windows.Forms.LinkLabel()
        LinkLabel13 = New System.Windows.Forms.LinkLabel()
        Panel8 = New System.Windows.Forms.Panel()
        btnSaveHelp = New System.Windows.Forms.Button()
        TabControl1 = New System.Windows.Forms.TabControl()
        opttab0 = New System.Windows.Forms.TabPage()
        opttab1 = New System.Windows.Forms.TabPage()
        opttab2 = New System.Windows.Forms.TabPage()
        opttab3 = New System.Windows.Forms.TabPage()
        opttab4 = New System.Windows.Forms.TabPage()
        opttab5 = New System.Windows.Forms.TabPage()
        opttab6 = New System.Windows.Forms.TabPage()
        opttab7 = New System.Windows.Forms.TabPage()
        opttab8 = New System.Windows.Forms.TabPage()
        optpanel8 = New System.Windows.Forms.Panel()
        opttab9 = New System.Windows.Forms.TabPage()
        optpanel9 = New System.Windows.Forms.Panel()
        vstTabs = New System.Windows.Forms.TabControl()
        vstTabA = New System.Windows.Forms.TabPage()
        vstTabB = New System.Windows.Forms.TabPage()
        vstTabC = New System.Windows.Forms.TabPage()
        panelVst16bit = New System.Windows.Forms.Panel()
        Label70 = New System.Windows.Forms.Label()
        PictureBox2 = New System.Windows.Forms.PictureBox()
        Button3 = New System.Windows.Forms.Button()
        TabBug = New System.Windows.Forms.TabPage()
        optpanel10 = New System.Windows.Forms.Panel()
        GroupBox19 = New System.Windows.Forms.GroupBox()
        GroupBox18 = New System.Windows.Forms.GroupBox()
        Panel1 = New System.Windows.Forms.Panel()
        optPanel11 = New System.Windows.Forms.Panel()
        GlobalPresets = New PresetListControl()
        btnStats = New belvinia.wyDay.Controls.SplitButton()
        btnListen = New belvinia.wyDay.Controls.SplitButton()
        SpeechStyle = New SpeechStyleControl3()
        SXMLPresets = New PresetListControl()
        ElanPresets = New PresetListControl()
        SSMLPresets = New PresetListControl()
        LamePearamControl1 = New LamePearamControl()
        Customparam_control1 = New customparam_control()
        Aacparam_control1 = New aacparam_control()
        SoXPresets = New PresetListControl2()
        btnListenEQ = New belvinia.wyDay.Controls.SplitButton()
        SoxEQcontrol1 = New soxEQcontrol()
        SoxReverbControl1 = New soxReverbControl()
        djPlaylist = New kbPlayListEditor()
        VSTlistA = New kbVSTlist()
        VSTlistB = New kbVSTlist()
        VSTlistC = New kbVSTlist()
        Label27 = New System.Windows.Forms.Label()
        Label30 = New System.Windows.Forms.Label()
        Label31 = New System.Windows.Forms.Label()
        Label32 = New System.Windows.Forms.Label()
        Label34 = New System.Windows.Forms.Label()
        Label29 = New System.Windows.Forms.Label()
        Label35 = New System.Windows.Forms.Label()
        Label36 = New System.Windows.Forms.Label()
        Label39 = New System.Windows.Forms.Label()
        Label45 = New System.Windows.Forms.Label()
        Label52 = New System.Windows.Forms.Label()
        Label62 = New System.Windows.Forms.Label()
        Label69 = New System.Windows.Forms.Label()
        Label2 = New System.Windows.Forms.Label()
        GroupBox7.SuspendLayout()
        FlowLayoutPanel1.SuspendLayout()
        menutags.SuspendLayout()
        GroupBox1.SuspendLayout()
        GroupBox6.SuspendLayout()
        CType(nTimeout, System.ComponentModel.ISupportInitialize).BeginInit()
        GroupBox14.SuspendLayout()
        CType(djGain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(djFadeIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(djFadeOUT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(nwaveoutbuffer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(numWaveOutBufferC, System.ComponentModel.ISupportInitialize).BeginInit()
        statsMenu.SuspendLayout()
        cmgp.SuspendLayout()
        cmPicture.SuspendLayout()
        optpanel0.SuspendLayout()
        GroupBox4.SuspendLayout()
        optpanel1.SuspendLayout()
        GroupBox2.SuspendLayout()
        optpanel2.SuspendLayout()
        panelPicture.SuspendLayout()
        optpanel3.SuspendLayout()
        GroupBox8.SuspendLayout()
        CType(vOutGain, System.ComponentModel.ISupportInitialize).BeginInit()
        GroupBox3.SuspendLayout()
        CType(vInGain, System.ComponentModel.ISupportInitialize).BeginInit()
        GroupBox9.SuspendLayout()
        GroupBox10.SuspendLayout()
        GroupBox5.SuspendLayout()
        optpanel4.SuspendLayout()
        fxListen.SuspendLayout()
        optpanel5.SuspendLayout()
        optpanel6.SuspendLayout()
        GroupBox13.SuspendLayout()
        GroupBox12.SuspendLayout()
        GroupBox11.SuspendLayout()
        optpanel7.SuspendLayout()
        GroupBox17.SuspendLayout()
        GroupBox16.SuspendLayout()
        GroupBox15.SuspendLayout()
        gbmixer.SuspendLayout()
        djTab.SuspendLayout()
        Panel8.SuspendLayout()
        TabControl1.SuspendLayout()
        opttab0.SuspendLayout()
        opttab1.SuspendLayout()
        opttab2.SuspendLayout()
        opttab3.SuspendLayout()
        opttab4.SuspendLayout()
        opttab5.SuspendLayout()
        opttab6.SuspendLayout()
        opttab7.SuspendLayout()
        opttab8.SuspendLayout()
        optpanel8.SuspendLayout()
        opttab9.SuspendLayout()
        optpanel9.SuspendLayout()
        vstTabs.SuspendLayout()
        vstTabA.SuspendLayout()
        vstTabB.SuspendLayout()
        vstTabC.SuspendLayout()
        panelVst16bit.SuspendLayout()
        CType(PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        TabBug.SuspendLayout()
        optpanel10.SuspendLayout()
        GroupBox19.SuspendLayout()
        GroupBox18.SuspendLayout()
        Me.SuspendLayout()
        Label27.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label27.Dock = System.Windows.Forms.DockStyle.Top
        Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Label27.Location = New System.Drawing.Point(0, 0)
        Label27.Name = "Label27"
        Label27.Size = New System.Drawing.Size(447, 32)
        Label27.TabIndex = 8
        Label27.Text = "Основные настройки"
        Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label30.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label30.Dock = System.Windows.Forms.DockStyle.Top
        Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Label30.Location = New System.Drawing.Point(0, 0)
        Label30.Name = "Label30"
        Label30.Size = New System.Drawing.Size(447, 32)
        Label30.TabIndex = 9
        Label30.Text = "Синтез речи"
        Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label31.AutoSize = True
        HelpProvider1.SetHelpKeyword(Label31, "ttsengine")
        Label31.Location = New System.Drawing.Point(6, 42)
        Label31.Name = "Label31"
        HelpProvider1.SetShowHelp(Label31, True)
        Label31.Size = New System.Drawing.Size(105, 13)
        Label31.TabIndex = 4
        Label31.Text = "Голосовой движок:"
        Label32.AutoSize = True
        HelpProvider1.SetHelpKeyword(Label32, "ttsformat")
        Label32.Location = New System.Drawing.Point(6, 69)
        Label32.Name = "Label32"
        HelpProvider1.SetShowHelp(Label32, True)
        Label32.Size = New System.Drawing.Size(121, 13)
        Label32.TabIndex = 5
        Label32.Text = "Формат аудиоданных:"
        Label34.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label34.Dock = System.Windows.Forms.DockStyle.Top
        Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Label34.Location = New System.Drawing.Point(0, 0)
        Label34.Name = "Label34"
        Label34.Size = New System.Drawing.Size(447, 32)
        Label34.TabIndex = 10
        Label34.Text = "Формат аудиофайлов"
        Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label29.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label29.Dock = System.Windows.Forms.DockStyle.Top
        Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Label29.Location = New System.Drawing.Point(0, 0)
        Label29.Name = "Label29"
        Label29.Size = New System.Drawing.Size(447, 32)
        Label29.TabIndex = 11
        Label29.Text = "Обработка аудиосигнала"
        Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label35.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label35.Dock = System.Windows.Forms.DockStyle.Top
        Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Label35.Location = New System.Drawing.Point(0, 0)
        Label35.Name = "Label35"
        Label35.Size = New System.Drawing.Size(447, 32)
        Label35.TabIndex = 15
        Label35.Text = "Эквалайзер"
        Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label36.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label36.Dock = System.Windows.Forms.DockStyle.Top
        Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Label36.Location = New System.Drawing.Point(0, 0)
        Label36.Name = "Label36"
        Label36.Size = New System.Drawing.Size(447, 32)
        Label36.TabIndex = 15
        Label36.Text = "Реверберация"
        Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label39.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label39.Dock = System.Windows.Forms.DockStyle.Top
        Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Label39.Location = New System.Drawing.Point(0, 0)
        Label39.Name = "Label39"
        Label39.Size = New System.Drawing.Size(447, 32)
        Label39.TabIndex = 16
        Label39.Text = "Настройки производительности"
        Label39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label45.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label45.Dock = System.Windows.Forms.DockStyle.Top
        Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Label45.Location = New System.Drawing.Point(0, 0)
        Label45.Name = "Label45"
        Label45.Size = New System.Drawing.Size(447, 32)
        Label45.TabIndex = 17
        Label45.Text = "Настройки производительности (2)"
        Label45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label52.AutoSize = True
        HelpProvider1.SetHelpKeyword(Label52, "ttsengine")
        Label52.Location = New System.Drawing.Point(6, 18)
        Label52.Name = "Label52"
        HelpProvider1.SetShowHelp(Label52, True)
        Label52.Size = New System.Drawing.Size(27, 13)
        Label52.TabIndex = 9
        Label52.Text = "API:"
        Label62.BackColor = System.Drawing.SystemColors.Control
        Label62.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label62.Dock = System.Windows.Forms.DockStyle.Top
        Label62.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Label62.Location = New System.Drawing.Point(0, 0)
        Label62.Name = "Label62"
        Label62.Size = New System.Drawing.Size(447, 32)
        Label62.TabIndex = 18
        Label62.Text = "Микшер"
        Label62.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label69.BackColor = System.Drawing.SystemColors.Control
        Label69.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label69.Dock = System.Windows.Forms.DockStyle.Top
        Label69.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Label69.Location = New System.Drawing.Point(0, 0)
        Label69.Name = "Label69"
        Label69.Size = New System.Drawing.Size(447, 32)
        Label69.TabIndex = 19
        Label69.Text = "VST плагины"
        Label69.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label2.Dock = System.Windows.Forms.DockStyle.Top
        Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Label2.Location = New System.Drawing.Point(0, 0)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(447, 32)
        Label2.TabIndex = 41
        Label2.Text = "Устранение неполадок"
        Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label33.AutoSize = True
        HelpProvider1.SetHelpKeyword(Label33, "ttstags")
        Label33.Location = New System.Drawing.Point(6, 22)
        Label33.Name = "Label33"
        HelpProvider1.SetShowHelp(Label33, True)
        Label33.Size = New System.Drawing.Size(108, 13)
        Label33.TabIndex = 22
        Label33.Text = "Управляющие тэги:"
        cUpdate.AutoSize = True
        HelpProvider1.SetHelpKeyword(cUpdate, "autoupdate")
        cUpdate.Location = New System.Drawing.Point(9, 19)
        cUpdate.Name = "cUpdate"
        HelpProvider1.SetShowHelp(cUpdate, True)
        cUpdate.Size = New System.Drawing.Size(224, 17)
        cUpdate.TabIndex = 0
        cUpdate.Text = "Автоматическая проверка обновлений"
        ToolTip1.SetToolTip(cUpdate, "Автоматически проверять доступность новых версий на сайте при запуске программы" & vbCrLf & "(минимальный интервал между автоматическими проверками - 3 часа)")
        cUpdate.UseVisualStyleBackColor = True
        cCompress.AutoSize = True
        HelpProvider1.SetHelpKeyword(cCompress, "compressproj")
        cCompress.Location = New System.Drawing.Point(12, 44)
        cCompress.Name = "cCompress"
        HelpProvider1.SetShowHelp(cCompress, True)
        cCompress.Size = New System.Drawing.Size(101, 17)
        cCompress.TabIndex = 1
        cCompress.Text = "Сжатие текста"
        ToolTip1.SetToolTip(cCompress, "Использовать сжатие в файлах проектов библиотеки для экономии места на жестком диске" & vbCrLf & "(замедляет загрузку библиотеки)")
        cCompress.UseVisualStyleBackColor = True
        cWriteThreads.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cWriteThreads.FormattingEnabled = True
        HelpProvider1.SetHelpKeyword(cWriteThreads, "audiothreads")
        cWriteThreads.Items.AddRange(New Object() {"(авто)", "1 поток", "2 потока", "3 потока", "4 потока", "5 потоков", "6 потоков", "7 потоков", "8 потоков"})
        cWriteThreads.Location = New System.Drawing.Point(222, 19)
        cWriteThreads.Name = "cWriteThreads"
        HelpProvider1.SetShowHelp(cWriteThreads, True)
        cWriteThreads.Size = New System.Drawing.Size(219, 21)
        cWriteThreads.TabIndex = 0
        ToolTip1.SetToolTip(cWriteThreads, resources.GetString("cWriteThreads.ToolTip"))
        GroupBox7.Controls.Add(FlowLayoutPanel1)
        GroupBox7.Controls.Add(Label28)
        GroupBox7.Controls.Add(Label18)
        GroupBox7.Controls.Add(tFileMask)
        GroupBox7.Controls.Add(Label8)
        GroupBox7.Controls.Add(tFolderMask)
        GroupBox7.Controls.Add(Button5)
        GroupBox7.Controls.Add(TextFolder)
        GroupBox7.Location = New System.Drawing.Point(0, 35)
        GroupBox7.Name = "GroupBox7"
        GroupBox7.Size = New System.Drawing.Size(447, 194)
        GroupBox7.TabIndex = 6
        GroupBox7.TabStop = False
        FlowLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        FlowLayoutPanel1.Controls.Add(cWriteDialog)
        FlowLayoutPanel1.Controls.Add(cTranslit)
        FlowLayoutPanel1.Controls.Add(cOwerwrite)
        FlowLayoutPanel1.Controls.Add(cClearFolder)
        FlowLayoutPanel1.Controls.Add(cCopyCover)
        FlowLayoutPanel1.Controls.Add(cCopyImages)
        FlowLayoutPanel1.Controls.Add(cLinks)
        FlowLayoutPanel1.Controls.Add(Label38)
        FlowLayoutPanel1.Controls.Add(cPlaylistFmt)
        FlowLayoutPanel1.Location = New System.Drawing.Point(1, 92)
        FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        FlowLayoutPanel1.Padding = New System.Windows.Forms.Padding(5, 3, 0, 0)
        FlowLayoutPanel1.Size = New System.Drawing.Size(445, 98)
        FlowLayoutPanel1.TabIndex = 39
        cWriteDialog.AutoSize = True
        FlowLayoutPanel1.SetFlowBreak(cWriteDialog, True)
        cWriteDialog.Location = New System.Drawing.Point(8, 6)
        cWriteDialog.Name = "cWriteDialog"
        cWriteDialog.Size = New System.Drawing.Size(258, 17)
        cWriteDialog.TabIndex = 33
        cWriteDialog.Text = "Показывать диалоговое окно перед записью"
        ToolTip1.SetToolTip(cWriteDialog, "Отображать диалоговое окно подтверждения настроек перед записью проекта")
        cWriteDialog.UseVisualStyleBackColor = True
        cTranslit.AutoSize = True
        HelpProvider1.SetHelpKeyword(cTranslit, "translit")
        cTranslit.Location = New System.Drawing.Point(8, 29)
        cTranslit.Name = "cTranslit"
        HelpProvider1.SetShowHelp(cTranslit, True)
        cTranslit.Size = New System.Drawing.Size(110, 17)
        cTranslit.TabIndex = 5
        cTranslit.Text = "Транслитерация"
        ToolTip1.SetToolTip(cTranslit, "Заменять кирилические символы латинскими в именах файлов и тэгах")
        cTranslit.UseVisualStyleBackColor = True
        cOwerwrite.AutoSize = True
        HelpProvider1.SetHelpKeyword(cOwerwrite, "rewrite")
        cOwerwrite.Location = New System.Drawing.Point(124, 29)
        cOwerwrite.Name = "cOwerwrite"
        HelpProvider1.SetShowHelp(cOwerwrite, True)
        cOwerwrite.Size = New System.Drawing.Size(150, 17)
        cOwerwrite.TabIndex = 7
        cOwerwrite.Text = "Перезаписывать файлы"
        ToolTip1.SetToolTip(cOwerwrite, "Всегда перезаписывать имеющиеся файлы")
        cOwerwrite.UseVisualStyleBackColor = True
        cClearFolder.AutoSize = True
        FlowLayoutPanel1.SetFlowBreak(cClearFolder, True)
        HelpProvider1.SetHelpKeyword(cClearFolder, "clearoutfolder")
        cClearFolder.Location = New System.Drawing.Point(280, 29)
        cClearFolder.Name = "cClearFolder"
        HelpProvider1.SetShowHelp(cClearFolder, True)
        cClearFolder.Size = New System.Drawing.Size(114, 17)
        cClearFolder.TabIndex = 8
        cClearFolder.Text = "Очищать каталог"
        ToolTip1.SetToolTip(cClearFolder, "Удалять все файлы в каталоге назначения перед записью аудиокниги")
        cClearFolder.UseVisualStyleBackColor = True
        cCopyCover.AutoSize = True
        cCopyCover.Checked = True
        cCopyCover.CheckState = System.Windows.Forms.CheckState.Checked
        HelpProvider1.SetHelpKeyword(cCopyCover, "copycover")
        cCopyCover.Location = New System.Drawing.Point(8, 52)
        cCopyCover.Name = "cCopyCover"
        HelpProvider1.SetShowHelp(cCopyCover, True)
        cCopyCover.Size = New System.Drawing.Size(72, 17)
        cCopyCover.TabIndex = 6
        cCopyCover.Text = "Обложка"
        ToolTip1.SetToolTip(cCopyCover, "Копировать обложку (cover.jpg) в папку с аудиокнигой")
        cCopyCover.UseVisualStyleBackColor = True
        cCopyImages.AutoSize = True
        cCopyImages.Checked = True
        cCopyImages.CheckState = System.Windows.Forms.CheckState.Checked
        HelpProvider1.SetHelpKeyword(cCopyImages, "copyimages")
        cCopyImages.Location = New System.Drawing.Point(86, 52)
        cCopyImages.Name = "cCopyImages"
        HelpProvider1.SetShowHelp(cCopyImages, True)
        cCopyImages.Size = New System.Drawing.Size(95, 17)
        cCopyImages.TabIndex = 31
        cCopyImages.Text = "Иллюстрации"
        ToolTip1.SetToolTip(cCopyImages, "Сохранять иллюстрации в подкаталог Images в папке аудиокниги")
        cCopyImages.UseVisualStyleBackColor = True
        cLinks.AutoSize = True
        cLinks.Checked = True
        cLinks.CheckState = System.Windows.Forms.CheckState.Checked
        FlowLayoutPanel1.SetFlowBreak(cLinks, True)
        HelpProvider1.SetHelpKeyword(cLinks, "hyperlinks")
        cLinks.Location = New System.Drawing.Point(187, 52)
        cLinks.Name = "cLinks"
        HelpProvider1.SetShowHelp(cLinks, True)
        cLinks.Size = New System.Drawing.Size(89, 17)
        cLinks.TabIndex = 32
        cLinks.Text = "URL ссылки"
        ToolTip1.SetToolTip(cLinks, "Создать HTML файл со списком гиперссылок в читаемом тексте")
        cLinks.UseVisualStyleBackColor = True
        Label38.Anchor = System.Windows.Forms.AnchorStyles.Left
        Label38.AutoSize = True
        HelpProvider1.SetHelpKeyword(Label38, "playlist")
        Label38.Location = New System.Drawing.Point(8, 79)
        Label38.Name = "Label38"
        HelpProvider1.SetShowHelp(Label38, True)
        Label38.Size = New System.Drawing.Size(59, 13)
        Label38.TabIndex = 30
        Label38.Text = "Плейлист:"
        cPlaylistFmt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        FlowLayoutPanel1.SetFlowBreak(cPlaylistFmt, True)
        cPlaylistFmt.FormattingEnabled = True
        HelpProvider1.SetHelpKeyword(cPlaylistFmt, "playlist")
        cPlaylistFmt.Items.AddRange(New Object() {"Не создавать", "M3U", "M3U (UTF-8)", "M3U (UTF-16)", "PLS", "PLS (UTF-8)", "PLS (UTF-16)"})
        cPlaylistFmt.Location = New System.Drawing.Point(73, 75)
        cPlaylistFmt.Name = "cPlaylistFmt"
        HelpProvider1.SetShowHelp(cPlaylistFmt, True)
        cPlaylistFmt.Size = New System.Drawing.Size(127, 21)
        cPlaylistFmt.TabIndex = 4
        HelpProvider1.SetHelpKeyword(Label28, "outfolder")
        Label28.Location = New System.Drawing.Point(6, 22)
        Label28.Name = "Label28"
        HelpProvider1.SetShowHelp(Label28, True)
        Label28.Size = New System.Drawing.Size(176, 13)
        Label28.TabIndex = 28
        Label28.Text = "Рабочий каталог:"
        HelpProvider1.SetHelpKeyword(Label18, "audiofilemask")
        Label18.Location = New System.Drawing.Point(6, 74)
        Label18.Name = "Label18"
        HelpProvider1.SetShowHelp(Label18, True)
        Label18.Size = New System.Drawing.Size(176, 13)
        Label18.TabIndex = 26
        Label18.Text = "Имена аудиофайлов:"
        tFileMask.ContextMenuStrip = menutags
        HelpProvider1.SetHelpKeyword(tFileMask, "audiofilemask")
        tFileMask.Location = New System.Drawing.Point(188, 71)
        tFileMask.Name = "tFileMask"
        HelpProvider1.SetShowHelp(tFileMask, True)
        tFileMask.Size = New System.Drawing.Size(253, 20)
        tFileMask.TabIndex = 3
        ToolTip1.SetToolTip(tFileMask, resources.GetString("tFileMask.ToolTip"))
        menutags.ImageScalingSize = New System.Drawing.Size(20, 20)
        menutags.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Menufilename, menuauthor, menubooktitle, menublocktitle, menuSeq, menuSeqN, menublockn, menublocknn, menublockc, menuSubIndex, menuSubCount, menuTagThumb, ToolStripSeparator1, menudatedd, menudatemm, menudateyy})
        menutags.Name = "ContextMenuStrip1"
        menutags.ShowImageMargin = False
        menutags.Size = New System.Drawing.Size(313, 340)
        Menufilename.Name = "Menufilename"
        Menufilename.Size = New System.Drawing.Size(312, 22)
        Menufilename.Tag = "%f%"
        Menufilename.Text = "%f% - имя выходного аудиофайла"
        menuauthor.Name = "menuauthor"
        menuauthor.Size = New System.Drawing.Size(312, 22)
        menuauthor.Tag = "%a%"
        menuauthor.Text = "%a% - имя/фамилия автора"
        menubooktitle.Name = "menubooktitle"
        menubooktitle.Size = New System.Drawing.Size(312, 22)
        menubooktitle.Tag = "%T%"
        menubooktitle.Text = "%T% - название книги"
        menublocktitle.Name = "menublocktitle"
        menublocktitle.Size = New System.Drawing.Size(312, 22)
        menublocktitle.Tag = "%t%"
        menublocktitle.Text = "%t% - название блока (главы)"
        menuSeq.Name = "menuSeq"
        menuSeq.Size = New System.Drawing.Size(312, 22)
        menuSeq.Tag = "%s%"
        menuSeq.Text = "%s% - серия / цикл произведений"
        menuSeqN.Name = "menuSeqN"
        menuSeqN.Size = New System.Drawing.Size(312, 22)
        menuSeqN.Tag = "%sn%"
        menuSeqN.Text = "%sn% - номер произведения в серии/цикле "
        menublockn.Name = "menublockn"
        menublockn.Size = New System.Drawing.Size(312, 22)
        menublockn.Tag = "%n%"
        menublockn.Text = "%n% - номер блока"
        menublocknn.Name = "menublocknn"
        menublocknn.Size = New System.Drawing.Size(312, 22)
        menublocknn.Tag = "%nn%"
        menublocknn.Text = "%nn% - номер блока с нулями в начале строки"
        menublockc.Name = "menublockc"
        menublockc.Size = New System.Drawing.Size(312, 22)
        menublockc.Tag = "%N%"
        menublockc.Text = "%N% - кол-во блоков в проекте"
        menuSubIndex.Name = "menuSubIndex"
        menuSubIndex.Size = New System.Drawing.Size(312, 22)
        menuSubIndex.Tag = "%p%"
        menuSubIndex.Text = "%p% - номер части (разделение по размеру)"
        menuSubCount.Name = "menuSubCount"
        menuSubCount.Size = New System.Drawing.Size(312, 22)
        menuSubCount.Tag = "%P%"
        menuSubCount.Text = "%P% - кол-во частей (разделение по размеру)"
        menuTagThumb.Name = "menuTagThumb"
        menuTagThumb.Size = New System.Drawing.Size(312, 22)
        menuTagThumb.Tag = "%img%"
        menuTagThumb.Text = "%img% - путь к файлу обложки"
        ToolStripSeparator1.Name = "ToolStripSeparator1"
        ToolStripSeparator1.Size = New System.Drawing.Size(309, 6)
        menudatedd.Name = "menudatedd"
        menudatedd.Size = New System.Drawing.Size(312, 22)
        menudatedd.Tag = "%dd%"
        menudatedd.Text = "%dd% - день"
        menudatemm.Name = "menudatemm"
        menudatemm.Size = New System.Drawing.Size(312, 22)
        menudatemm.Tag = "%mm%"
        menudatemm.Text = "%mm% - месяц"
        menudateyy.Name = "menudateyy"
        menudateyy.Size = New System.Drawing.Size(312, 22)
        menudateyy.Tag = "%yy%"
        menudateyy.Text = "%yy% - год"
        HelpProvider1.SetHelpKeyword(Label8, "foldermask")
        Label8.Location = New System.Drawing.Point(6, 50)
        Label8.Name = "Label8"
        HelpProvider1.SetShowHelp(Label8, True)
        Label8.Size = New System.Drawing.Size(176, 13)
        Label8.TabIndex = 24
        Label8.Text = "Имя подкаталога аудиокниги:"
        tFolderMask.ContextMenuStrip = menutags
        HelpProvider1.SetHelpKeyword(tFolderMask, "foldermask")
        tFolderMask.Location = New System.Drawing.Point(188, 46)
        tFolderMask.Name = "tFolderMask"
        HelpProvider1.SetShowHelp(tFolderMask, True)
        tFolderMask.Size = New System.Drawing.Size(253, 20)
        tFolderMask.TabIndex = 2
        ToolTip1.SetToolTip(tFolderMask, resources.GetString("tFolderMask.ToolTip"))
        Button5.Cursor = System.Windows.Forms.Cursors.Default
        Button5.FlatAppearance.BorderSize = 0
        Button5.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gainsboro
        HelpProvider1.SetHelpKeyword(Button5, "outfolder")
        Button5.Image = CType(resources.GetObject("Button5.Image"), System.Drawing.Image)
        Button5.Location = New System.Drawing.Point(407, 18)
        Button5.Name = "Button5"
        HelpProvider1.SetShowHelp(Button5, True)
        Button5.Size = New System.Drawing.Size(34, 21)
        Button5.TabIndex = 1
        Button5.UseVisualStyleBackColor = True
        TextFolder.BackColor = System.Drawing.SystemColors.Window
        HelpProvider1.SetHelpKeyword(TextFolder, "outfolder")
        HelpProvider1.SetHelpString(TextFolder, "")
        TextFolder.Location = New System.Drawing.Point(188, 19)
        TextFolder.Name = "TextFolder"
        HelpProvider1.SetShowHelp(TextFolder, True)
        TextFolder.Size = New System.Drawing.Size(213, 20)
        TextFolder.TabIndex = 0
        ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        ImageList1.TransparentColor = System.Drawing.Color.Transparent
        ImageList1.Images.SetKeyName(0, "AudioHS.png")
        ImageList1.Images.SetKeyName(1, "StopHS.png")
        GroupBox1.Controls.Add(Label3)
        GroupBox1.Controls.Add(LinkLabel11)
        GroupBox1.Controls.Add(Label52)
        GroupBox1.Controls.Add(cApiSAPI5)
        GroupBox1.Controls.Add(cApiDotNet)
        GroupBox1.Controls.Add(btnBiLang)
        GroupBox1.Controls.Add(Label32)
        GroupBox1.Controls.Add(Label31)
        GroupBox1.Controls.Add(ComboFmt)
        GroupBox1.Controls.Add(cTTSEngine)
        GroupBox1.Location = New System.Drawing.Point(0, 35)
        GroupBox1.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New System.Drawing.Size(447, 96)
        GroupBox1.TabIndex = 3
        GroupBox1.TabStop = False
        Label3.Cursor = System.Windows.Forms.Cursors.Hand
        Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Label3.Image = CType(resources.GetObject("Label3.Image"), System.Drawing.Image)
        Label3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label3.Location = New System.Drawing.Point(278, 13)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(163, 23)
        Label3.TabIndex = 40
        Label3.Text = "Режим совместимости"
        Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        LinkLabel11.AutoSize = True
        LinkLabel11.BackColor = System.Drawing.Color.Transparent
        HelpProvider1.SetHelpKeyword(LinkLabel11, "ttsAPI")
        LinkLabel11.Location = New System.Drawing.Point(253, 17)
        LinkLabel11.Name = "LinkLabel11"
        HelpProvider1.SetShowHelp(LinkLabel11, True)
        LinkLabel11.Size = New System.Drawing.Size(19, 13)
        LinkLabel11.TabIndex = 39
        LinkLabel11.TabStop = True
        LinkLabel11.Text = "[?]"
        cApiSAPI5.AutoSize = True
        HelpProvider1.SetHelpKeyword(cApiSAPI5, "ttsSpeechLib")
        cApiSAPI5.Location = New System.Drawing.Point(192, 15)
        cApiSAPI5.Name = "cApiSAPI5"
        HelpProvider1.SetShowHelp(cApiSAPI5, True)
        cApiSAPI5.Size = New System.Drawing.Size(55, 17)
        cApiSAPI5.TabIndex = 8
        cApiSAPI5.TabStop = True
        cApiSAPI5.Text = "SAPI5"
        ToolTip1.SetToolTip(cApiSAPI5, "Использовать COM библиотеку SAPI5 (Speechlib) для доступа к голосовым движкам")
        cApiSAPI5.UseVisualStyleBackColor = True
        cApiDotNet.AutoSize = True
        HelpProvider1.SetHelpKeyword(cApiDotNet, "ttsDotNet")
        cApiDotNet.Location = New System.Drawing.Point(136, 15)
        cApiDotNet.Name = "cApiDotNet"
        HelpProvider1.SetShowHelp(cApiDotNet, True)
        cApiDotNet.Size = New System.Drawing.Size(50, 17)
        cApiDotNet.TabIndex = 7
        cApiDotNet.TabStop = True
        cApiDotNet.Text = ".NET"
        ToolTip1.SetToolTip(cApiDotNet, "Использовать управляемый интерфейс речевого синтеза .NET Framework" & vbCrLf & "(.NET Managed SAPI)")
        cApiDotNet.UseVisualStyleBackColor = True
        btnBiLang.Image = My.Resources.s1user
        btnBiLang.Location = New System.Drawing.Point(418, 38)
        btnBiLang.Name = "btnBiLang"
        btnBiLang.Size = New System.Drawing.Size(23, 23)
        btnBiLang.TabIndex = 6
        ToolTip1.SetToolTip(btnBiLang, "Дополнительный движок (режим ""билингво"")")
        btnBiLang.UseVisualStyleBackColor = True
        ComboFmt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ComboFmt.FormattingEnabled = True
        HelpProvider1.SetHelpKeyword(ComboFmt, "ttsformat")
        ComboFmt.Items.AddRange(New Object() {"8000 Hz, 16 Bit, MONO", "11025 Hz, 16 Bit, MONO", "16000 Hz, 16 Bit, MONO", "22050 Hz, 16 Bit, MONO", "24000 Hz, 16 Bit, MONO", "32000 Hz, 16 Bit, MONO", "44100 Hz, 16 Bit, MONO", "48000 Hz, 16 Bit, MONO", "8000 Hz, 16 Bit, STEREO", "11025 Hz, 16 Bit, STEREO", "16000 Hz, 16 Bit, STEREO", "22050 Hz, 16 Bit, STEREO", "24000 Hz, 16 Bit, STEREO", "32000 Hz, 16 Bit, STEREO", "44100 Hz, 16 Bit, STEREO", "48000 Hz, 16 Bit, STEREO"})
        ComboFmt.Location = New System.Drawing.Point(136, 66)
        ComboFmt.Name = "ComboFmt"
        HelpProvider1.SetShowHelp(ComboFmt, True)
        ComboFmt.Size = New System.Drawing.Size(305, 21)
        ComboFmt.TabIndex = 1
        cTTSEngine.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cTTSEngine.FormattingEnabled = True
        HelpProvider1.SetHelpKeyword(cTTSEngine, "ttsengine")
        cTTSEngine.Location = New System.Drawing.Point(136, 39)
        cTTSEngine.Name = "cTTSEngine"
        HelpProvider1.SetShowHelp(cTTSEngine, True)
        cTTSEngine.Size = New System.Drawing.Size(276, 21)
        cTTSEngine.TabIndex = 0
        GroupBox6.Controls.Add(cCodec)
        HelpProvider1.SetHelpKeyword(GroupBox6, "audioencoder")
        GroupBox6.Location = New System.Drawing.Point(0, 35)
        GroupBox6.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        GroupBox6.Name = "GroupBox6"
        HelpProvider1.SetShowHelp(GroupBox6, True)
        GroupBox6.Size = New System.Drawing.Size(152, 49)
        GroupBox6.TabIndex = 7
        GroupBox6.TabStop = False
        GroupBox6.Text = "Кодек"
        cCodec.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        cCodec.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cCodec.FormattingEnabled = True
        HelpProvider1.SetHelpKeyword(cCodec, "audioencoder")
        cCodec.Items.AddRange(New Object() {"MP3", "AAC", "Настроить..."})
        cCodec.Location = New System.Drawing.Point(6, 19)
        cCodec.Name = "cCodec"
        HelpProvider1.SetShowHelp(cCodec, True)
        cCodec.Size = New System.Drawing.Size(140, 21)
        cCodec.TabIndex = 0
        btnOK.Location = New System.Drawing.Point(0, 0)
        btnOK.Margin = New System.Windows.Forms.Padding(0)
        btnOK.Name = "btnOK"
        btnOK.Size = New System.Drawing.Size(84, 25)
        btnOK.TabIndex = 0
        btnOK.Text = "OK"
        btnOK.UseVisualStyleBackColor = True
        btnApply.Location = New System.Drawing.Point(180, 0)
        btnApply.Margin = New System.Windows.Forms.Padding(0)
        btnApply.Name = "btnApply"
        btnApply.Size = New System.Drawing.Size(84, 25)
        btnApply.TabIndex = 2
        btnApply.Text = "Применить"
        btnApply.UseVisualStyleBackColor = True
        btnCancel.Location = New System.Drawing.Point(90, 0)
        btnCancel.Margin = New System.Windows.Forms.Padding(0)
        btnCancel.Name = "btnCancel"
        btnCancel.Size = New System.Drawing.Size(84, 25)
        btnCancel.TabIndex = 1
        btnCancel.Text = "Отмена"
        btnCancel.UseVisualStyleBackColor = True
        ToolTip1.ShowAlways = True
        cLoopSpeechTest.AutoSize = True
        HelpProvider1.SetHelpKeyword(cLoopSpeechTest, "listenfxloop")
        cLoopSpeechTest.Image = CType(resources.GetObject("cLoopSpeechTest.Image"), System.Drawing.Image)
        cLoopSpeechTest.Location = New System.Drawing.Point(90, 3)
        cLoopSpeechTest.MinimumSize = New System.Drawing.Size(36, 22)
        cLoopSpeechTest.Name = "cLoopSpeechTest"
        HelpProvider1.SetShowHelp(cLoopSpeechTest, True)
        cLoopSpeechTest.Size = New System.Drawing.Size(36, 22)
        cLoopSpeechTest.TabIndex = 22
        ToolTip1.SetToolTip(cLoopSpeechTest, "Повторять тестовый фрагмент непрерывно")
        cLoopSpeechTest.UseVisualStyleBackColor = True
        cLoopSpeechTest.Visible = False
        cHideToTray.AutoSize = True
        cHideToTray.Enabled = False
        HelpProvider1.SetHelpKeyword(cHideToTray, "hidetotray")
        cHideToTray.Location = New System.Drawing.Point(27, 65)
        cHideToTray.Name = "cHideToTray"
        HelpProvider1.SetShowHelp(cHideToTray, True)
        cHideToTray.Size = New System.Drawing.Size(126, 17)
        cHideToTray.TabIndex = 3
        cHideToTray.Text = "Сворачивать в трей"
        ToolTip1.SetToolTip(cHideToTray, "Сворачивать окно библиотеки в область системных уведомлений")
        cHideToTray.UseVisualStyleBackColor = True
        cCompressPrior.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cCompressPrior.FormattingEnabled = True
        HelpProvider1.SetHelpKeyword(cCompressPrior, "audioprior")
        cCompressPrior.Items.AddRange(New Object() {"Низкий", "Ниже среднего", "Средний", "Выше среднего", "Высокий"})
        cCompressPrior.Location = New System.Drawing.Point(222, 46)
        cCompressPrior.Name = "cCompressPrior"
        HelpProvider1.SetShowHelp(cCompressPrior, True)
        cCompressPrior.Size = New System.Drawing.Size(219, 21)
        cCompressPrior.TabIndex = 30
        ToolTip1.SetToolTip(cCompressPrior, "Приоритет процесса аудио кодека")
        cSoxPrior.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cSoxPrior.FormattingEnabled = True
        HelpProvider1.SetHelpKeyword(cSoxPrior, "soxprior")
        cSoxPrior.Items.AddRange(New Object() {"Низкий", "Ниже среднего", "Средний", "Выше среднего", "Высокий"})
        cSoxPrior.Location = New System.Drawing.Point(222, 73)
        cSoxPrior.Name = "cSoxPrior"
        HelpProvider1.SetShowHelp(cSoxPrior, True)
        cSoxPrior.Size = New System.Drawing.Size(219, 21)
        cSoxPrior.TabIndex = 31
        ToolTip1.SetToolTip(cSoxPrior, "Приоритет процесса обработки аудиосигнала")
        cTextThreads.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cTextThreads.FormattingEnabled = True
        HelpProvider1.SetHelpKeyword(cTextThreads, "textthreads")
        cTextThreads.Items.AddRange(New Object() {"(авто)", "1 поток", "2 потока", "3 потока", "4 потока", "5 потоков", "6 потоков", "7 потоков", "8 потоков", "9 потоков", "10 потоков", "11 потоков", "12 потоков", "13 потоков", "14 потоков", "15 потоков", "16 потоков"})
        cTextThreads.Location = New System.Drawing.Point(222, 19)
        cTextThreads.Name = "cTextThreads"
        HelpProvider1.SetShowHelp(cTextThreads, True)
        cTextThreads.Size = New System.Drawing.Size(219, 21)
        cTextThreads.TabIndex = 30
        ToolTip1.SetToolTip(cTextThreads, "Количество потоков обработки текста")
        cTextPrior.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cTextPrior.FormattingEnabled = True
        HelpProvider1.SetHelpKeyword(cTextPrior, "textpriority")
        cTextPrior.Items.AddRange(New Object() {"Низкий", "Ниже среднего", "Средний", "Выше среднего", "Высокий"})
        cTextPrior.Location = New System.Drawing.Point(222, 46)
        cTextPrior.Name = "cTextPrior"
        HelpProvider1.SetShowHelp(cTextPrior, True)
        cTextPrior.Size = New System.Drawing.Size(219, 21)
        cTextPrior.TabIndex = 32
        ToolTip1.SetToolTip(cTextPrior, "Приоритет потоков обработки текста")
        cTextCache.AutoSize = True
        cTextCache.Location = New System.Drawing.Point(222, 98)
        cTextCache.Name = "cTextCache"
        cTextCache.Size = New System.Drawing.Size(221, 17)
        cTextCache.TabIndex = 36
        cTextCache.Text = "Включить кэш регулярных выражений"
        ToolTip1.SetToolTip(cTextCache, "Кэширование регулярных выражений дает прирост производительности до 25%, однако сильно возрастает потребление оперативной памяти.")
        cTextCache.UseVisualStyleBackColor = True
        cTextBuffer.Enabled = False
        cTextBuffer.FormattingEnabled = True
        HelpProvider1.SetHelpKeyword(cTextBuffer, "textbuff")
        cTextBuffer.Items.AddRange(New Object() {"5000", "10000", "15000", "20000", "25000", "30000", "40000", "50000", "60000", "70000", "80000", "90000", "100000", "200000"})
        cTextBuffer.Location = New System.Drawing.Point(31, 73)
        cTextBuffer.Name = "cTextBuffer"
        HelpProvider1.SetShowHelp(cTextBuffer, True)
        cTextBuffer.Size = New System.Drawing.Size(104, 21)
        cTextBuffer.TabIndex = 38
        cTextBuffer.Text = "25000"
        ToolTip1.SetToolTip(cTextBuffer, "Максимальный объем обрабатываего одним потоком блока текстовых данных (в символах)")
        cTextBuffer.Visible = False
        cTagPic.FormattingEnabled = True
        cTagPic.Items.AddRange(New Object() {"(Оригинал)", "32x32", "48x48", "64x64", "120x120", "240x240", "256x256", "320x320", "400x400", "480x480", "512x512"})
        cTagPic.Location = New System.Drawing.Point(0, 0)
        cTagPic.Name = "cTagPic"
        cTagPic.Size = New System.Drawing.Size(113, 21)
        cTagPic.TabIndex = 0
        cTagPic.Text = "240x240"
        ToolTip1.SetToolTip(cTagPic, "Размер встраиваемоего в тэги аудиофайлов изображения")
        btnAppFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        btnAppFolder.Image = CType(resources.GetObject("btnAppFolder.Image"), System.Drawing.Image)
        btnAppFolder.Location = New System.Drawing.Point(376, 14)
        btnAppFolder.Name = "btnAppFolder"
        btnAppFolder.Size = New System.Drawing.Size(64, 28)
        btnAppFolder.TabIndex = 5
        ToolTip1.SetToolTip(btnAppFolder, "Открыть пользовательскую папку (файлы настроек, словарей, проектов и.т.д)")
        btnAppFolder.UseVisualStyleBackColor = True
        cPriority.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cPriority.FormattingEnabled = True
        HelpProvider1.SetHelpKeyword(cPriority, "processprior")
        cPriority.Items.AddRange(New Object() {"Низкий", "Ниже среднего", "Средний", "Выше среднего", "Высокий"})
        cPriority.Location = New System.Drawing.Point(222, 19)
        cPriority.Name = "cPriority"
        HelpProvider1.SetShowHelp(cPriority, True)
        cPriority.Size = New System.Drawing.Size(219, 21)
        cPriority.TabIndex = 34
        ToolTip1.SetToolTip(cPriority, "Приоритет процесса программы (BelviNia.exe)")
        btnTagPicMenu.Image = CType(resources.GetObject("btnTagPicMenu.Image"), System.Drawing.Image)
        btnTagPicMenu.Location = New System.Drawing.Point(115, 0)
        btnTagPicMenu.Name = "btnTagPicMenu"
        btnTagPicMenu.Size = New System.Drawing.Size(32, 22)
        btnTagPicMenu.TabIndex = 11
        ToolTip1.SetToolTip(btnTagPicMenu, "Дополнительные настройки обложки в тэгах")
        btnTagPicMenu.UseVisualStyleBackColor = True
        cTrayNotify.AutoSize = True
        cTrayNotify.Enabled = False
        cTrayNotify.Location = New System.Drawing.Point(27, 87)
        cTrayNotify.Name = "cTrayNotify"
        cTrayNotify.Size = New System.Drawing.Size(205, 17)
        cTrayNotify.TabIndex = 4
        cTrayNotify.Text = "Всплывающие уведомления в трее"
        ToolTip1.SetToolTip(cTrayNotify, "Показывать уведомления в трее")
        cTrayNotify.UseVisualStyleBackColor = True
        cTrayIcon.AutoSize = True
        cTrayIcon.Location = New System.Drawing.Point(9, 42)
        cTrayIcon.Name = "cTrayIcon"
        cTrayIcon.Size = New System.Drawing.Size(99, 17)
        cTrayIcon.TabIndex = 2
        cTrayIcon.Text = "Иконка в трее"
        ToolTip1.SetToolTip(cTrayIcon, "Показывать иконку в области системных уведомлений")
        cTrayIcon.UseVisualStyleBackColor = True
        cTimeout.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cTimeout.FormattingEnabled = True
        HelpProvider1.SetHelpKeyword(cTimeout, "writetimeout")
        cTimeout.Items.AddRange(New Object() {"Отключено", "Перезапуск", "Пропуск", "Пропуск + удаление"})
        cTimeout.Location = New System.Drawing.Point(205, 68)
        cTimeout.Name = "cTimeout"
        HelpProvider1.SetShowHelp(cTimeout, True)
        cTimeout.Size = New System.Drawing.Size(235, 21)
        cTimeout.TabIndex = 4
        ToolTip1.SetToolTip(cTimeout, "Действие, выполняемое по истечении времени ожидания")
        nTimeout.Enabled = False
        HelpProvider1.SetHelpKeyword(nTimeout, "writetimeout")
        nTimeout.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        nTimeout.Location = New System.Drawing.Point(205, 42)
        nTimeout.Maximum = New Decimal(New Integer() {600, 0, 0, 0})
        nTimeout.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        nTimeout.Name = "nTimeout"
        HelpProvider1.SetShowHelp(nTimeout, True)
        nTimeout.Size = New System.Drawing.Size(120, 20)
        nTimeout.TabIndex = 1
        ToolTip1.SetToolTip(nTimeout, "Минимальное время, в течение которого поток не подаёт признаков активности")
        nTimeout.Value = New Decimal(New Integer() {60, 0, 0, 0})
        btnDefault.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        btnDefault.Image = CType(resources.GetObject("btnDefault.Image"), System.Drawing.Image)
        btnDefault.Location = New System.Drawing.Point(376, 47)
        btnDefault.Name = "btnDefault"
        btnDefault.Size = New System.Drawing.Size(64, 28)
        btnDefault.TabIndex = 6
        ToolTip1.SetToolTip(btnDefault, "Сброс всех настроек программы на значения по умолчанию")
        btnDefault.UseVisualStyleBackColor = True
        GroupBox14.Controls.Add(cTimeOutLog)
        GroupBox14.Controls.Add(cTimeOutNotify)
        GroupBox14.Controls.Add(LinkLabel9)
        GroupBox14.Controls.Add(LinkLabel4)
        GroupBox14.Controls.Add(nTimeout)
        GroupBox14.Controls.Add(cDisableSpeakProgress)
        GroupBox14.Controls.Add(cTimeout)
        GroupBox14.Controls.Add(Label51)
        GroupBox14.Controls.Add(Label50)
        GroupBox14.Controls.Add(Label48)
        HelpProvider1.SetHelpKeyword(GroupBox14, "writetimeout")
        GroupBox14.Location = New System.Drawing.Point(0, 210)
        GroupBox14.Name = "GroupBox14"
        HelpProvider1.SetShowHelp(GroupBox14, True)
        GroupBox14.Size = New System.Drawing.Size(447, 119)
        GroupBox14.TabIndex = 18
        GroupBox14.TabStop = False
        GroupBox14.Text = "Отслеживание потоков записи"
        ToolTip1.SetToolTip(GroupBox14, "Отображать всплывающие уведомления о событиях таймаутов")
        cTimeOutLog.AutoSize = True
        cTimeOutLog.Location = New System.Drawing.Point(205, 97)
        cTimeOutLog.Name = "cTimeOutLog"
        cTimeOutLog.Size = New System.Drawing.Size(147, 17)
        cTimeOutLog.TabIndex = 38
        cTimeOutLog.Text = "Записывать в протокол"
        cTimeOutLog.UseVisualStyleBackColor = True
        cTimeOutNotify.AutoSize = True
        cTimeOutNotify.Enabled = False
        cTimeOutNotify.Location = New System.Drawing.Point(9, 97)
        cTimeOutNotify.Name = "cTimeOutNotify"
        cTimeOutNotify.Size = New System.Drawing.Size(159, 17)
        cTimeOutNotify.TabIndex = 37
        cTimeOutNotify.Text = "Показывать уведомление"
        cTimeOutNotify.UseVisualStyleBackColor = True
        LinkLabel9.AutoSize = True
        HelpProvider1.SetHelpKeyword(LinkLabel9, "nospeakprogress")
        LinkLabel9.Location = New System.Drawing.Point(421, 19)
        LinkLabel9.Name = "LinkLabel9"
        HelpProvider1.SetShowHelp(LinkLabel9, True)
        LinkLabel9.Size = New System.Drawing.Size(19, 13)
        LinkLabel9.TabIndex = 40
        LinkLabel9.TabStop = True
        LinkLabel9.Text = "[?]"
        LinkLabel4.AutoSize = True
        HelpProvider1.SetHelpKeyword(LinkLabel4, "writetimeout")
        LinkLabel4.Location = New System.Drawing.Point(421, 44)
        LinkLabel4.Name = "LinkLabel4"
        HelpProvider1.SetShowHelp(LinkLabel4, True)
        LinkLabel4.Size = New System.Drawing.Size(19, 13)
        LinkLabel4.TabIndex = 36
        LinkLabel4.TabStop = True
        LinkLabel4.Text = "[?]"
        cDisableSpeakProgress.AutoSize = True
        HelpProvider1.SetHelpKeyword(cDisableSpeakProgress, "nospeakprogress")
        cDisableSpeakProgress.Location = New System.Drawing.Point(8, 19)
        cDisableSpeakProgress.Name = "cDisableSpeakProgress"
        HelpProvider1.SetShowHelp(cDisableSpeakProgress, True)
        cDisableSpeakProgress.Size = New System.Drawing.Size(269, 17)
        cDisableSpeakProgress.TabIndex = 39
        cDisableSpeakProgress.Text = "Отключить обработку событий речвого синтеза"
        ToolTip1.SetToolTip(cDisableSpeakProgress, "Не обрабатывать события ""SpeakProgress""" & vbCrLf & "Необходимо для совместимости с некоторыми голосовыми движками")
        cDisableSpeakProgress.UseVisualStyleBackColor = True
        Label51.AutoSize = True
        HelpProvider1.SetHelpKeyword(Label51, "writetimeout")
        Label51.Location = New System.Drawing.Point(6, 70)
        Label51.Name = "Label51"
        HelpProvider1.SetShowHelp(Label51, True)
        Label51.Size = New System.Drawing.Size(131, 13)
        Label51.TabIndex = 3
        Label51.Text = "Действие при таймауте:"
        Label50.AutoSize = True
        HelpProvider1.SetHelpKeyword(Label50, "writetimeout")
        Label50.Location = New System.Drawing.Point(331, 44)
        Label50.Name = "Label50"
        HelpProvider1.SetShowHelp(Label50, True)
        Label50.Size = New System.Drawing.Size(42, 13)
        Label50.TabIndex = 2
        Label50.Text = "секунд"
        Label48.AutoSize = True
        HelpProvider1.SetHelpKeyword(Label48, "writetimeout")
        Label48.Location = New System.Drawing.Point(6, 44)
        Label48.Name = "Label48"
        HelpProvider1.SetShowHelp(Label48, True)
        Label48.Size = New System.Drawing.Size(176, 13)
        Label48.TabIndex = 0
        Label48.Text = "Ожидание ответа потока записи:"
        cSoxBuffer.FormattingEnabled = True
        HelpProvider1.SetHelpKeyword(cSoxBuffer, "soxbuff")
        cSoxBuffer.Items.AddRange(New Object() {"256", "512", "1024", "2048", "4096", "8192", "16384", "32768", "65536"})
        cSoxBuffer.Location = New System.Drawing.Point(90, 49)
        cSoxBuffer.Name = "cSoxBuffer"
        HelpProvider1.SetShowHelp(cSoxBuffer, True)
        cSoxBuffer.Size = New System.Drawing.Size(139, 21)
        cSoxBuffer.TabIndex = 39
        cSoxBuffer.Text = "2048"
        ToolTip1.SetToolTip(cSoxBuffer, "Размер буфера обработки SoX")
        djGain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        djGain.BackColor = System.Drawing.SystemColors.Control
        HelpProvider1.SetHelpKeyword(djGain, "")
        djGain.LargeChange = 100
        djGain.Location = New System.Drawing.Point(94, 18)
        djGain.Maximum = 1000
        djGain.Name = "djGain"
        HelpProvider1.SetShowHelp(djGain, True)
        djGain.Size = New System.Drawing.Size(349, 45)
        djGain.TabIndex = 22
        djGain.TickFrequency = 20
        ToolTip1.SetToolTip(djGain, "Уровень громкости микшируемого аудиосигнала")
        djGain.Value = 100
        djFX.Location = New System.Drawing.Point(94, 79)
        djFX.Multiline = True
        djFX.Name = "djFX"
        djFX.Size = New System.Drawing.Size(348, 34)
        djFX.TabIndex = 26
        ToolTip1.SetToolTip(djFX, "Эффекты SoX, применяемые к микшируемому аудиосигналу")
        Label63.AutoSize = True
        Label63.Location = New System.Drawing.Point(10, 24)
        Label63.Name = "Label63"
        Label63.Size = New System.Drawing.Size(83, 13)
        Label63.TabIndex = 21
        Label63.Text = "Уровень: 100%"
        Label63.TextAlign = System.Drawing.ContentAlignment.TopRight
        ToolTip1.SetToolTip(Label63, "Уровень громкости микшируемого аудиосигнала")
        Label64.BackColor = System.Drawing.SystemColors.Control
        Label64.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label64.ForeColor = System.Drawing.SystemColors.ControlText
        Label64.Image = CType(resources.GetObject("Label64.Image"), System.Drawing.Image)
        Label64.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Label64.Location = New System.Drawing.Point(94, 55)
        Label64.Name = "Label64"
        Label64.Size = New System.Drawing.Size(67, 20)
        Label64.TabIndex = 28
        Label64.Text = "Fade IN:"
        Label64.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        ToolTip1.SetToolTip(Label64, "Плавное нарастание громкости микшируемого сигнала в начале аудиофайла (блока) в секундах")
        djFadeIN.DecimalPlaces = 1
        djFadeIN.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        djFadeIN.Location = New System.Drawing.Point(160, 55)
        djFadeIN.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        djFadeIN.Name = "djFadeIN"
        djFadeIN.Size = New System.Drawing.Size(82, 20)
        djFadeIN.TabIndex = 29
        ToolTip1.SetToolTip(djFadeIN, "Плавное нарастание громкости микшируемого сигнала в начале аудиофайла (блока) в секундах")
        djFadeOUT.DecimalPlaces = 1
        djFadeOUT.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        djFadeOUT.Location = New System.Drawing.Point(360, 55)
        djFadeOUT.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        djFadeOUT.Name = "djFadeOUT"
        djFadeOUT.Size = New System.Drawing.Size(82, 20)
        djFadeOUT.TabIndex = 29
        ToolTip1.SetToolTip(djFadeOUT, "Плавное затухание громкости микшируемого сигнала в конце аудиофайла (блока) в секундах")
        Label66.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label66.Image = CType(resources.GetObject("Label66.Image"), System.Drawing.Image)
        Label66.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Label66.Location = New System.Drawing.Point(283, 55)
        Label66.Name = "Label66"
        Label66.Size = New System.Drawing.Size(78, 20)
        Label66.TabIndex = 28
        Label66.Text = "     Fade OUT:"
        Label66.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        ToolTip1.SetToolTip(Label66, "Плавное затухание громкости микшируемого сигнала в конце аудиофайла (блока) в секундах")
        Label67.AutoSize = True
        Label67.Location = New System.Drawing.Point(1, 279)
        Label67.Name = "Label67"
        Label67.Size = New System.Drawing.Size(69, 13)
        Label67.TabIndex = 30
        Label67.Text = "Вступление:"
        Label67.TextAlign = System.Drawing.ContentAlignment.TopRight
        ToolTip1.SetToolTip(Label67, "Плавное нарастание громкости микшируемого сигнала в начале аудиофайла (блока) в секундах")
        Label68.AutoSize = True
        Label68.Location = New System.Drawing.Point(234, 279)
        Label68.Name = "Label68"
        Label68.Size = New System.Drawing.Size(65, 13)
        Label68.TabIndex = 32
        Label68.Text = "Окончание:"
        Label68.TextAlign = System.Drawing.ContentAlignment.TopRight
        ToolTip1.SetToolTip(Label68, "Плавное нарастание громкости микшируемого сигнала в начале аудиофайла (блока) в секундах")
        djsetoutro.Location = New System.Drawing.Point(419, 275)
        djsetoutro.Name = "djsetoutro"
        djsetoutro.Size = New System.Drawing.Size(24, 21)
        djsetoutro.TabIndex = 35
        djsetoutro.Text = "..."
        ToolTip1.SetToolTip(djsetoutro, "Сэмпл, проигрываемый в конце блока")
        djsetoutro.UseVisualStyleBackColor = True
        djsetintro.Location = New System.Drawing.Point(190, 275)
        djsetintro.Name = "djsetintro"
        djsetintro.Size = New System.Drawing.Size(24, 21)
        djsetintro.TabIndex = 34
        djsetintro.Text = "..."
        ToolTip1.SetToolTip(djsetintro, "Сэмпл, проигрываемый в начале блока")
        djsetintro.UseVisualStyleBackColor = True
        djOutro.Location = New System.Drawing.Point(304, 276)
        djOutro.Name = "djOutro"
        djOutro.Size = New System.Drawing.Size(115, 20)
        djOutro.TabIndex = 33
        ToolTip1.SetToolTip(djOutro, "Сэмпл, проигрываемый в конце блока")
        djIntro.Location = New System.Drawing.Point(74, 276)
        djIntro.Name = "djIntro"
        djIntro.Size = New System.Drawing.Size(116, 20)
        djIntro.TabIndex = 31
        ToolTip1.SetToolTip(djIntro, "Сэмпл, проигрываемый в начале блока")
        PictureBox1.ErrorImage = My.Resources.vst_graph
        PictureBox1.Image = My.Resources.vst_graph
        PictureBox1.Location = New System.Drawing.Point(6, 39)
        PictureBox1.Name = "PictureBox1"
        PictureBox1.Size = New System.Drawing.Size(415, 94)
        PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        PictureBox1.TabIndex = 0
        PictureBox1.TabStop = False
        ToolTip1.SetToolTip(PictureBox1, "Схема обработки аудиосигнала")
        mix32.AutoSize = True
        HelpProvider1.SetHelpKeyword(mix32, "mixerbits")
        mix32.Location = New System.Drawing.Point(8, 59)
        mix32.Name = "mix32"
        HelpProvider1.SetShowHelp(mix32, True)
        mix32.Size = New System.Drawing.Size(132, 17)
        mix32.TabIndex = 0
        mix32.Text = "32 битная обработка"
        ToolTip1.SetToolTip(mix32, "Обработка аудио данных в формате ""32 bit floating point""" & vbCrLf & "Работает медленнее 16-битного микшера, позволяет использовать VST плагины")
        mix32.UseVisualStyleBackColor = True
        HelpProvider1.SetHelpKeyword(nwaveoutbuffer, "waveoutbuffer")
        nwaveoutbuffer.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        nwaveoutbuffer.Location = New System.Drawing.Point(9, 18)
        nwaveoutbuffer.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        nwaveoutbuffer.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        nwaveoutbuffer.Name = "nwaveoutbuffer"
        HelpProvider1.SetShowHelp(nwaveoutbuffer, True)
        nwaveoutbuffer.Size = New System.Drawing.Size(120, 20)
        nwaveoutbuffer.TabIndex = 42
        ToolTip1.SetToolTip(nwaveoutbuffer, "Размер буфера вывода аудио." & vbCrLf & "При появлении искажений и треска во время чтения рекомендуется увеличить это значение")
        nwaveoutbuffer.Value = New Decimal(New Integer() {50, 0, 0, 0})
        labHelper.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        labHelper.Location = New System.Drawing.Point(888, 420)
        labHelper.Name = "labHelper"
        labHelper.Size = New System.Drawing.Size(253, 78)
        labHelper.TabIndex = 37
        ToolTip1.SetToolTip(labHelper, "Образец замены шаблона")
        cSidechain.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        cSidechain.AutoSize = True
        cSidechain.Location = New System.Drawing.Point(347, 6)
        cSidechain.Name = "cSidechain"
        cSidechain.Size = New System.Drawing.Size(73, 17)
        cSidechain.TabIndex = 2
        cSidechain.Text = "Sidechain"
        ToolTip1.SetToolTip(cSidechain, "Включить канал sidechain VST-A --> VST-B")
        cSidechain.UseVisualStyleBackColor = True
        CheckDicBench.AutoSize = True
        CheckDicBench.Location = New System.Drawing.Point(9, 120)
        CheckDicBench.Name = "CheckDicBench"
        CheckDicBench.Size = New System.Drawing.Size(159, 17)
        CheckDicBench.TabIndex = 42
        CheckDicBench.Text = "Тест производительности"
        ToolTip1.SetToolTip(CheckDicBench, "Показывать статистику производительности по завершении подготовки текста проекта")
        CheckDicBench.UseVisualStyleBackColor = True
        cTextOptim.AutoSize = True
        cTextOptim.Checked = True
        cTextOptim.CheckState = System.Windows.Forms.CheckState.Checked
        HelpProvider1.SetHelpKeyword(cTextOptim, "textopt")
        cTextOptim.Location = New System.Drawing.Point(222, 76)
        cTextOptim.Name = "cTextOptim"
        HelpProvider1.SetShowHelp(cTextOptim, True)
        cTextOptim.Size = New System.Drawing.Size(179, 17)
        cTextOptim.TabIndex = 43
        cTextOptim.Text = "Оптимизация простых правил"
        ToolTip1.SetToolTip(cTextOptim, "Оптимизировать праила с шаблоном из " & vbCrLf & "одного слова, значительно сократив время их обработки")
        cTextOptim.UseVisualStyleBackColor = True
        cDicHash.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cDicHash.FormattingEnabled = True
        HelpProvider1.SetHelpKeyword(cDicHash, "dichash")
        cDicHash.Items.AddRange(New Object() {"Только вручную", "Перед записью с подтверждением", "Перед записью", "Периодически"})
        cDicHash.Location = New System.Drawing.Point(106, 17)
        cDicHash.Name = "cDicHash"
        HelpProvider1.SetShowHelp(cDicHash, True)
        cDicHash.Size = New System.Drawing.Size(219, 21)
        cDicHash.TabIndex = 5
        ToolTip1.SetToolTip(cDicHash, "Обновлять кэш обработанного текста после изменений в словарях ударений")
        cOptimizePost.AutoSize = True
        cOptimizePost.Checked = True
        cOptimizePost.CheckState = System.Windows.Forms.CheckState.Checked
        HelpProvider1.SetHelpKeyword(cOptimizePost, "optimizepost")
        cOptimizePost.Location = New System.Drawing.Point(222, 120)
        cOptimizePost.Name = "cOptimizePost"
        HelpProvider1.SetShowHelp(cOptimizePost, True)
        cOptimizePost.Size = New System.Drawing.Size(174, 17)
        cOptimizePost.TabIndex = 44
        cOptimizePost.Text = "Оптимизация постобработки"
        ToolTip1.SetToolTip(cOptimizePost, "Оптимизировать процедуру постобработки (словари в подкаталоге ""2"")")
        cOptimizePost.UseVisualStyleBackColor = True
        cTroubleShootDisableNet.AutoSize = True
        HelpProvider1.SetHelpKeyword(cTroubleShootDisableNet, "disabledotnedsapi")
        cTroubleShootDisableNet.Location = New System.Drawing.Point(6, 19)
        cTroubleShootDisableNet.Name = "cTroubleShootDisableNet"
        HelpProvider1.SetShowHelp(cTroubleShootDisableNet, True)
        cTroubleShootDisableNet.Size = New System.Drawing.Size(306, 17)
        cTroubleShootDisableNet.TabIndex = 42
        cTroubleShootDisableNet.Text = "Полностью отключить интерфейс .NET (Managed SAPI)"
        ToolTip1.SetToolTip(cTroubleShootDisableNet, "Блокирует все вызовы .NET сборки System.SpeechSynthesis." & vbCrLf & "Необходимо для исправления проблем с вылетом при инициализации речевого синтеза при запуске программы.")
        cTroubleShootDisableNet.UseVisualStyleBackColor = True
        cTroubleShootDisableSpeechlib.AutoSize = True
        HelpProvider1.SetHelpKeyword(cTroubleShootDisableSpeechlib, "disablespeechlib")
        cTroubleShootDisableSpeechlib.Location = New System.Drawing.Point(6, 19)
        cTroubleShootDisableSpeechlib.Name = "cTroubleShootDisableSpeechlib"
        HelpProvider1.SetShowHelp(cTroubleShootDisableSpeechlib, True)
        cTroubleShootDisableSpeechlib.Size = New System.Drawing.Size(290, 17)
        cTroubleShootDisableSpeechlib.TabIndex = 43
        cTroubleShootDisableSpeechlib.Text = "Полностью отключить интерфейс SAPI5 (SpeechLib)"
        ToolTip1.SetToolTip(cTroubleShootDisableSpeechlib, "Блокирует все вызовы библиотеки sapi.dll" & vbCrLf & "Необходимо для исправления проблем с вылетом при инициализации речевого синтеза при запуске программы." & vbCrLf)
        cTroubleShootDisableSpeechlib.UseVisualStyleBackColor = True
        HelpProvider1.SetHelpKeyword(tbBlackListNet, "disabledotnedsapi")
        tbBlackListNet.Location = New System.Drawing.Point(6, 38)
        tbBlackListNet.Multiline = True
        tbBlackListNet.Name = "tbBlackListNet"
        tbBlackListNet.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        HelpProvider1.SetShowHelp(tbBlackListNet, True)
        tbBlackListNet.Size = New System.Drawing.Size(435, 42)
        tbBlackListNet.TabIndex = 43
        ToolTip1.SetToolTip(tbBlackListNet, "Черный список. Голосовые движки, внесенные в список игнорируются программой.")
        HelpProvider1.SetHelpKeyword(tbBlackListSpeechlib, "disablespeechlib")
        tbBlackListSpeechlib.Location = New System.Drawing.Point(5, 42)
        tbBlackListSpeechlib.Multiline = True
        tbBlackListSpeechlib.Name = "tbBlackListSpeechlib"
        tbBlackListSpeechlib.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        HelpProvider1.SetShowHelp(tbBlackListSpeechlib, True)
        tbBlackListSpeechlib.Size = New System.Drawing.Size(435, 42)
        tbBlackListSpeechlib.TabIndex = 44
        ToolTip1.SetToolTip(tbBlackListSpeechlib, "Черный список. Голосовые движки, внесенные в список игнорируются программой.")
        HelpProvider1.SetHelpKeyword(numWaveOutBufferC, "waveoutbuffer")
        numWaveOutBufferC.Location = New System.Drawing.Point(168, 18)
        numWaveOutBufferC.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        numWaveOutBufferC.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        numWaveOutBufferC.Name = "numWaveOutBufferC"
        HelpProvider1.SetShowHelp(numWaveOutBufferC, True)
        numWaveOutBufferC.Size = New System.Drawing.Size(59, 20)
        numWaveOutBufferC.TabIndex = 44
        ToolTip1.SetToolTip(numWaveOutBufferC, "Размер очереди буферов (максимальное количесто заранее подготовленных буферов аудиоданных)")
        numWaveOutBufferC.Value = New Decimal(New Integer() {2, 0, 0, 0})
        statsMenu.ImageScalingSize = New System.Drawing.Size(20, 20)
        statsMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {ToolStripMenuItem4, statCommon, statHistory, ToolStripSeparator3, statClear})
        statsMenu.Name = "statsMenu"
        statsMenu.Size = New System.Drawing.Size(310, 114)
        ToolStripMenuItem4.Enabled = False
        ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        ToolStripMenuItem4.Size = New System.Drawing.Size(309, 26)
        ToolStripMenuItem4.Text = "Статистика:"
        statCommon.CheckOnClick = True
        statCommon.Name = "statCommon"
        statCommon.Size = New System.Drawing.Size(309, 26)
        statCommon.Text = "Сохранять общую статистику"
        statCommon.ToolTipText = "Запоминать общее кол-во, суммарный объем, и длительность записанных аудиофайлов"
        statHistory.CheckOnClick = True
        statHistory.Name = "statHistory"
        statHistory.Size = New System.Drawing.Size(309, 26)
        statHistory.Text = "Сохранять историю записанных проектов"
        statHistory.ToolTipText = "Запоминать общую информацию о записанных проектах - название/автор/серия/дата"
        ToolStripSeparator3.Name = "ToolStripSeparator3"
        ToolStripSeparator3.Size = New System.Drawing.Size(306, 6)
        statClear.Image = CType(resources.GetObject("statClear.Image"), System.Drawing.Image)
        statClear.Name = "statClear"
        statClear.Size = New System.Drawing.Size(309, 26)
        statClear.Text = "Очистить данные"
        statClear.ToolTipText = "Сброс всех данных статистики и истории записанных проектов"
        cmgp.ImageScalingSize = New System.Drawing.Size(20, 20)
        cmgp.Items.AddRange(New System.Windows.Forms.ToolStripItem() {cmgpreload, cmgpSave, cmgpAdd, cmgpDel})
        cmgp.Name = "cmgp"
        cmgp.Size = New System.Drawing.Size(212, 108)
        cmgpreload.Image = CType(resources.GetObject("cmgpreload.Image"), System.Drawing.Image)
        cmgpreload.Name = "cmgpreload"
        cmgpreload.Size = New System.Drawing.Size(211, 26)
        cmgpreload.Text = "Перезагрузить профиль"
        cmgpSave.Image = CType(resources.GetObject("cmgpSave.Image"), System.Drawing.Image)
        cmgpSave.Name = "cmgpSave"
        cmgpSave.Size = New System.Drawing.Size(211, 26)
        cmgpSave.Text = "Сохранить профиль"
        cmgpAdd.Image = CType(resources.GetObject("cmgpAdd.Image"), System.Drawing.Image)
        cmgpAdd.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        cmgpAdd.Name = "cmgpAdd"
        cmgpAdd.Size = New System.Drawing.Size(211, 26)
        cmgpAdd.Text = "Добавить профиль"
        cmgpDel.Image = CType(resources.GetObject("cmgpDel.Image"), System.Drawing.Image)
        cmgpDel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        cmgpDel.Name = "cmgpDel"
        cmgpDel.Size = New System.Drawing.Size(211, 26)
        cmgpDel.Text = "Удалить профиль"
        cmPicture.ImageScalingSize = New System.Drawing.Size(20, 20)
        cmPicture.Items.AddRange(New System.Windows.Forms.ToolStripItem() {cProjCover, cDefaultCover, ToolStripSeparator2, cAspect, cShrinkonly, ToolStripMenuItem1})
        cmPicture.Name = "ContextMenuStrip3"
        cmPicture.Size = New System.Drawing.Size(198, 120)
        cProjCover.Name = "cProjCover"
        cProjCover.Size = New System.Drawing.Size(197, 22)
        cProjCover.Text = "Обложка проекта"
        cProjCover.ToolTipText = "Использовать обложку проекта, если имеется"
        cDefaultCover.Name = "cDefaultCover"
        cDefaultCover.Size = New System.Drawing.Size(197, 22)
        cDefaultCover.Text = "Стандартная обложка"
        cDefaultCover.ToolTipText = "Использовать стандартную обложку (логотип программы, или файл default.jpg в папке профиля), если обложка проекта отсутствует, или отключена"
        ToolStripSeparator2.Name = "ToolStripSeparator2"
        ToolStripSeparator2.Size = New System.Drawing.Size(194, 6)
        cAspect.CheckOnClick = True
        cAspect.Name = "cAspect"
        cAspect.Size = New System.Drawing.Size(197, 22)
        cAspect.Text = "Сохранять пропорции"
        cAspect.ToolTipText = "Сохранять пропорции (ширина/высота) при масштабировании обложки в для вставки в тэги аудиофайлов"
        cShrinkonly.CheckOnClick = True
        cShrinkonly.Name = "cShrinkonly"
        cShrinkonly.Size = New System.Drawing.Size(197, 22)
        cShrinkonly.Text = "Не увеличивать"
        cShrinkonly.ToolTipText = "Не растягивать изображение, если исходный размер меньше заданного"
        ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {ThumbQ})
        ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        ToolStripMenuItem1.Size = New System.Drawing.Size(197, 22)
        ToolStripMenuItem1.Text = "Качество JPEG:"
        ToolStripMenuItem1.ToolTipText = "Параметр сжатия JPEG для встраиваемых в тэги аудиофайлов изображений." & vbCrLf & "0 = максимальное сжатие, плохое качество изображения" & vbCrLf & "100 = Наилучшее качество, большой размер"
        ThumbQ.Items.AddRange(New Object() {"-1 (по умолчанию)", "0", "10", "20", "30", "40", "50", "60", "70", "80", "85", "90", "95", "100"})
        ThumbQ.Name = "ThumbQ"
        ThumbQ.Size = New System.Drawing.Size(151, 23)
        ThumbQ.Text = "-1 (по умолчанию)"
        TreeView1.FullRowSelect = True
        TreeView1.HideSelection = False
        TreeView1.ImageIndex = 0
        TreeView1.ImageList = ImageList2
        TreeView1.Location = New System.Drawing.Point(8, 13)
        TreeView1.Name = "TreeView1"
        optGeneral.ImageIndex = 0
        optGeneral.Name = "optGeneral"
        optGeneral.SelectedImageIndex = 0
        optGeneral.Tag = "0"
        optGeneral.Text = "Общие"
        optTTS.ImageIndex = 1
        optTTS.Name = "optTTS"
        optTTS.SelectedImageIndex = 1
        optTTS.Tag = "1"
        optTTS.Text = "Синтез речи"
        optAudioFiles.ImageIndex = 2
        optAudioFiles.Name = "optAudioFiles"
        optAudioFiles.SelectedImageIndex = 2
        optAudioFiles.Tag = "2"
        optAudioFiles.Text = "Формат аудиофайлов"
        optFX_EQ.ImageIndex = 4
        optFX_EQ.Name = "optFX_EQ"
        optFX_EQ.SelectedImageIndex = 4
        optFX_EQ.StateImageKey = "(отсутствует)"
        optFX_EQ.Tag = "4"
        optFX_EQ.Text = "Эквалайзер"
        optFX_REV.ImageIndex = 5
        optFX_REV.Name = "optFX_REV"
        optFX_REV.SelectedImageIndex = 5
        optFX_REV.Tag = "5"
        optFX_REV.Text = "Реверберация"
        optFX_MIX.ImageIndex = 10
        optFX_MIX.Name = "optFX_MIX"
        optFX_MIX.SelectedImageIndex = 10
        optFX_MIX.Tag = "8"
        optFX_MIX.Text = "Микшер"
        optFX_VST.ImageIndex = 11
        optFX_VST.Name = "optFX_VST"
        optFX_VST.SelectedImageIndex = 11
        optFX_VST.Tag = "9"
        optFX_VST.Text = "VST"
        optFX.ImageIndex = 3
        optFX.Name = "optFX"
        optFX.SelectedImageIndex = 3
        optFX.Tag = "3"
        optFX.Text = "Обработка (эффекты)"
        optTimeout.ImageIndex = 7
        optTimeout.Name = "optTimeout"
        optTimeout.SelectedImageIndex = 7
        optTimeout.Tag = "7"
        optTimeout.Text = "Разное"
        optPerf.ImageIndex = 6
        optPerf.Name = "optPerf"
        optPerf.SelectedImageIndex = 6
        optPerf.Tag = "6"
        optPerf.Text = "Производительность"
        optBug.ImageIndex = 12
        optBug.Name = "optBug"
        optBug.SelectedImageIndex = 12
        optBug.Tag = "10"
        optBug.Text = "Устранение неполадок"
        TreeView1.Nodes.AddRange(New System.Windows.Forms.TreeNode() {optGeneral, optTTS, optAudioFiles, optFX, optPerf, optBug})
        TreeView1.Scrollable = False
        TreeView1.SelectedImageIndex = 0
        TreeView1.ShowRootLines = False
        TreeView1.Size = New System.Drawing.Size(164, 284)
        TreeView1.TabIndex = 1
        ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        ImageList2.TransparentColor = System.Drawing.Color.Transparent
        ImageList2.Images.SetKeyName(0, "FolderOpen_16x16_72.png")
        ImageList2.Images.SetKeyName(1, "microphone_blue.png")
        ImageList2.Images.SetKeyName(2, "audio_x_generic.png")
        ImageList2.Images.SetKeyName(3, "audio.png")
        ImageList2.Images.SetKeyName(4, "equalizer.png")
        ImageList2.Images.SetKeyName(5, "rever.png")
        ImageList2.Images.SetKeyName(6, "gear.png")
        ImageList2.Images.SetKeyName(7, "adjustable_wrench.png")
        ImageList2.Images.SetKeyName(8, "gauge.png")
        ImageList2.Images.SetKeyName(9, "sound_mixer.png")
        ImageList2.Images.SetKeyName(10, "mixer.png")
        ImageList2.Images.SetKeyName(11, "vst_logo.png")
        ImageList2.Images.SetKeyName(12, "Troubleshooting.png")
        optpanel0.Controls.Add(GroupBox7)
        optpanel0.Controls.Add(GroupBox4)
        optpanel0.Controls.Add(Label27)
        optpanel0.Location = New System.Drawing.Point(0, 0)
        optpanel0.Name = "optpanel0"
        optpanel0.Size = New System.Drawing.Size(447, 344)
        optpanel0.TabIndex = 9
        optpanel0.Tag = "0"
        GroupBox4.Controls.Add(btnStats)
        GroupBox4.Controls.Add(btnDefault)
        GroupBox4.Controls.Add(btnAppFolder)
        GroupBox4.Controls.Add(cTrayNotify)
        GroupBox4.Controls.Add(cTrayIcon)
        GroupBox4.Controls.Add(cHideToTray)
        GroupBox4.Controls.Add(cUpdate)
        GroupBox4.Location = New System.Drawing.Point(0, 228)
        GroupBox4.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        GroupBox4.Name = "GroupBox4"
        GroupBox4.Size = New System.Drawing.Size(447, 113)
        GroupBox4.TabIndex = 10
        GroupBox4.TabStop = False
        optpanel1.Controls.Add(btnListen)
        optpanel1.Controls.Add(GroupBox2)
        optpanel1.Controls.Add(Label30)
        optpanel1.Controls.Add(GroupBox1)
        optpanel1.Location = New System.Drawing.Point(0, 0)
        optpanel1.Name = "optpanel1"
        optpanel1.Size = New System.Drawing.Size(447, 344)
        optpanel1.TabIndex = 10
        optpanel1.Tag = "1"
        GroupBox2.Controls.Add(SpeechStyle)
        GroupBox2.Controls.Add(SXMLPresets)
        GroupBox2.Controls.Add(Label33)
        GroupBox2.Controls.Add(ComboSpeakTags)
        GroupBox2.Controls.Add(ElanPresets)
        GroupBox2.Controls.Add(SSMLPresets)
        GroupBox2.Location = New System.Drawing.Point(0, 136)
        GroupBox2.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        GroupBox2.Name = "GroupBox2"
        GroupBox2.Size = New System.Drawing.Size(447, 208)
        GroupBox2.TabIndex = 10
        GroupBox2.TabStop = False
        GroupBox2.Text = "Параметры голоса"
        ComboSpeakTags.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ComboSpeakTags.FormattingEnabled = True
        HelpProvider1.SetHelpKeyword(ComboSpeakTags, "ttstags")
        ComboSpeakTags.Items.AddRange(New Object() {"Тэги ELAN", "SSML"})
        ComboSpeakTags.Location = New System.Drawing.Point(136, 17)
        ComboSpeakTags.Name = "ComboSpeakTags"
        HelpProvider1.SetShowHelp(ComboSpeakTags, True)
        ComboSpeakTags.Size = New System.Drawing.Size(90, 21)
        ComboSpeakTags.TabIndex = 0
        optpanel2.Controls.Add(panelPicture)
        optpanel2.Controls.Add(Label34)
        optpanel2.Controls.Add(GroupBox6)
        optpanel2.Controls.Add(LamePearamControl1)
        optpanel2.Controls.Add(Customparam_control1)
        optpanel2.Controls.Add(Aacparam_control1)
        optpanel2.Location = New System.Drawing.Point(0, 0)
        optpanel2.Name = "optpanel2"
        optpanel2.Size = New System.Drawing.Size(447, 344)
        optpanel2.TabIndex = 11
        optpanel2.Tag = "2"
        panelPicture.Controls.Add(cTagPic)
        panelPicture.Controls.Add(btnTagPicMenu)
        panelPicture.Location = New System.Drawing.Point(137, 304)
        panelPicture.Margin = New System.Windows.Forms.Padding(2)
        panelPicture.Name = "panelPicture"
        panelPicture.Size = New System.Drawing.Size(150, 22)
        panelPicture.TabIndex = 12
        optpanel3.BackColor = System.Drawing.SystemColors.Control
        optpanel3.Controls.Add(SoXPresets)
        optpanel3.Controls.Add(LinkLabel6)
        optpanel3.Controls.Add(GroupBox8)
        optpanel3.Controls.Add(GroupBox3)
        optpanel3.Controls.Add(GroupBox9)
        optpanel3.Controls.Add(GroupBox10)
        optpanel3.Controls.Add(GroupBox5)
        optpanel3.Controls.Add(mix32)
        optpanel3.Controls.Add(cEnableDSP)
        optpanel3.Controls.Add(Label29)
        optpanel3.Location = New System.Drawing.Point(0, 0)
        optpanel3.Name = "optpanel3"
        optpanel3.Size = New System.Drawing.Size(447, 344)
        optpanel3.TabIndex = 12
        optpanel3.Tag = "3"
        LinkLabel6.AutoSize = True
        HelpProvider1.SetHelpKeyword(LinkLabel6, "mixerbits")
        LinkLabel6.Location = New System.Drawing.Point(146, 59)
        LinkLabel6.Name = "LinkLabel6"
        HelpProvider1.SetShowHelp(LinkLabel6, True)
        LinkLabel6.Size = New System.Drawing.Size(19, 13)
        LinkLabel6.TabIndex = 36
        LinkLabel6.TabStop = True
        LinkLabel6.Text = "[?]"
        GroupBox8.Controls.Add(vOutGain)
        GroupBox8.Controls.Add(cOutGain)
        HelpProvider1.SetHelpKeyword(GroupBox8, "outputgain")
        GroupBox8.Location = New System.Drawing.Point(226, 133)
        GroupBox8.Name = "GroupBox8"
        HelpProvider1.SetShowHelp(GroupBox8, True)
        GroupBox8.Size = New System.Drawing.Size(220, 68)
        GroupBox8.TabIndex = 19
        GroupBox8.TabStop = False
        vOutGain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        vOutGain.BackColor = System.Drawing.SystemColors.Control
        vOutGain.Enabled = False
        HelpProvider1.SetHelpKeyword(vOutGain, "outputgain")
        vOutGain.Location = New System.Drawing.Point(6, 19)
        vOutGain.Minimum = -10
        vOutGain.Name = "vOutGain"
        HelpProvider1.SetShowHelp(vOutGain, True)
        vOutGain.Size = New System.Drawing.Size(208, 45)
        vOutGain.TabIndex = 4
        cOutGain.AutoSize = True
        HelpProvider1.SetHelpKeyword(cOutGain, "outputgain")
        cOutGain.Location = New System.Drawing.Point(8, 0)
        cOutGain.Name = "cOutGain"
        HelpProvider1.SetShowHelp(cOutGain, True)
        cOutGain.Size = New System.Drawing.Size(147, 17)
        cOutGain.TabIndex = 0
        cOutGain.Text = "Усиление (выход) = 0dB"
        cOutGain.UseVisualStyleBackColor = True
        GroupBox3.Controls.Add(vInGain)
        GroupBox3.Controls.Add(cInGain)
        HelpProvider1.SetHelpKeyword(GroupBox3, "inputgain")
        GroupBox3.Location = New System.Drawing.Point(0, 133)
        GroupBox3.Name = "GroupBox3"
        HelpProvider1.SetShowHelp(GroupBox3, True)
        GroupBox3.Size = New System.Drawing.Size(220, 68)
        GroupBox3.TabIndex = 18
        GroupBox3.TabStop = False
        vInGain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        vInGain.BackColor = System.Drawing.SystemColors.Control
        vInGain.Enabled = False
        HelpProvider1.SetHelpKeyword(vInGain, "inputgain")
        vInGain.Location = New System.Drawing.Point(6, 19)
        vInGain.Minimum = -10
        vInGain.Name = "vInGain"
        HelpProvider1.SetShowHelp(vInGain, True)
        vInGain.Size = New System.Drawing.Size(208, 45)
        vInGain.TabIndex = 4
        cInGain.AutoSize = True
        HelpProvider1.SetHelpKeyword(cInGain, "inputgain")
        cInGain.Location = New System.Drawing.Point(8, 0)
        cInGain.Name = "cInGain"
        HelpProvider1.SetShowHelp(cInGain, True)
        cInGain.Size = New System.Drawing.Size(139, 17)
        cInGain.TabIndex = 0
        cInGain.Text = "Усиление (вход) = 0dB"
        cInGain.UseVisualStyleBackColor = True
        GroupBox9.Controls.Add(qResample)
        GroupBox9.Controls.Add(vResample)
        GroupBox9.Controls.Add(cResample)
        HelpProvider1.SetHelpKeyword(GroupBox9, "resampling")
        GroupBox9.Location = New System.Drawing.Point(0, 81)
        GroupBox9.Name = "GroupBox9"
        HelpProvider1.SetShowHelp(GroupBox9, True)
        GroupBox9.Size = New System.Drawing.Size(220, 46)
        GroupBox9.TabIndex = 20
        GroupBox9.TabStop = False
        qResample.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        qResample.Enabled = False
        qResample.FormattingEnabled = True
        HelpProvider1.SetHelpKeyword(qResample, "resamplingquality")
        qResample.Items.AddRange(New Object() {"quick", "low", "medium", "high", "very high"})
        qResample.Location = New System.Drawing.Point(127, 20)
        qResample.Name = "qResample"
        HelpProvider1.SetShowHelp(qResample, True)
        qResample.Size = New System.Drawing.Size(84, 21)
        qResample.TabIndex = 2
        vResample.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        vResample.Enabled = False
        vResample.FormattingEnabled = True
        HelpProvider1.SetHelpKeyword(vResample, "resampling")
        vResample.Items.AddRange(New Object() {"8000 Hz", "11025 Hz", "16000 Hz", "22050 Hz", "24000 Hz", "32000 Hz", "44100 Hz", "48000 Hz"})
        vResample.Location = New System.Drawing.Point(8, 20)
        vResample.Name = "vResample"
        HelpProvider1.SetShowHelp(vResample, True)
        vResample.Size = New System.Drawing.Size(113, 21)
        vResample.TabIndex = 1
        cResample.AutoSize = True
        HelpProvider1.SetHelpKeyword(cResample, "resampling")
        cResample.Location = New System.Drawing.Point(8, 0)
        cResample.Name = "cResample"
        HelpProvider1.SetShowHelp(cResample, True)
        cResample.Size = New System.Drawing.Size(88, 17)
        cResample.TabIndex = 0
        cResample.Text = "Ресэмплинг"
        cResample.UseVisualStyleBackColor = True
        GroupBox10.Controls.Add(vStereo)
        GroupBox10.Controls.Add(vMono)
        GroupBox10.Controls.Add(cChannels)
        HelpProvider1.SetHelpKeyword(GroupBox10, "channelconv")
        GroupBox10.Location = New System.Drawing.Point(226, 81)
        GroupBox10.Name = "GroupBox10"
        HelpProvider1.SetShowHelp(GroupBox10, True)
        GroupBox10.Size = New System.Drawing.Size(220, 46)
        GroupBox10.TabIndex = 21
        GroupBox10.TabStop = False
        vStereo.AutoSize = True
        vStereo.Enabled = False
        HelpProvider1.SetHelpKeyword(vStereo, "channelconv")
        vStereo.Location = New System.Drawing.Point(72, 21)
        vStereo.Name = "vStereo"
        HelpProvider1.SetShowHelp(vStereo, True)
        vStereo.Size = New System.Drawing.Size(61, 17)
        vStereo.TabIndex = 2
        vStereo.TabStop = True
        vStereo.Text = "Стерео"
        vStereo.UseVisualStyleBackColor = True
        vMono.AutoSize = True
        vMono.Enabled = False
        HelpProvider1.SetHelpKeyword(vMono, "channelconv")
        vMono.Location = New System.Drawing.Point(8, 21)
        vMono.Name = "vMono"
        HelpProvider1.SetShowHelp(vMono, True)
        vMono.Size = New System.Drawing.Size(52, 17)
        vMono.TabIndex = 1
        vMono.TabStop = True
        vMono.Text = "Моно"
        vMono.UseVisualStyleBackColor = True
        cChannels.AutoSize = True
        HelpProvider1.SetHelpKeyword(cChannels, "channelconv")
        cChannels.Location = New System.Drawing.Point(8, 0)
        cChannels.Name = "cChannels"
        HelpProvider1.SetShowHelp(cChannels, True)
        cChannels.Size = New System.Drawing.Size(125, 17)
        cChannels.TabIndex = 0
        cChannels.Text = "Конвертер каналов"
        cChannels.UseVisualStyleBackColor = True
        GroupBox5.Controls.Add(tSoxParam)
        GroupBox5.Controls.Add(tSoxScript)
        HelpProvider1.SetHelpKeyword(GroupBox5, "soxscript")
        GroupBox5.Location = New System.Drawing.Point(0, 203)
        GroupBox5.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        GroupBox5.Name = "GroupBox5"
        HelpProvider1.SetShowHelp(GroupBox5, True)
        GroupBox5.Size = New System.Drawing.Size(447, 141)
        GroupBox5.TabIndex = 17
        GroupBox5.TabStop = False
        GroupBox5.Text = "Скрипт"
        tSoxParam.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        HelpProvider1.SetHelpKeyword(tSoxParam, "soxscriptresult")
        tSoxParam.Location = New System.Drawing.Point(6, 97)
        tSoxParam.Multiline = True
        tSoxParam.Name = "tSoxParam"
        tSoxParam.ReadOnly = True
        tSoxParam.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        HelpProvider1.SetShowHelp(tSoxParam, True)
        tSoxParam.Size = New System.Drawing.Size(434, 41)
        tSoxParam.TabIndex = 2
        tSoxParam.Text = "%resample%" & vbCrLf & "%channels%" & vbCrLf & "%inputgain%" & vbCrLf & "%equalizer%" & vbCrLf & "%reverb%" & vbCrLf & "%outputgain%"
        tSoxScript.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        HelpProvider1.SetHelpKeyword(tSoxScript, "soxscript")
        tSoxScript.Location = New System.Drawing.Point(6, 19)
        tSoxScript.Multiline = True
        tSoxScript.Name = "tSoxScript"
        tSoxScript.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        HelpProvider1.SetShowHelp(tSoxScript, True)
        tSoxScript.Size = New System.Drawing.Size(435, 71)
        tSoxScript.TabIndex = 1
        tSoxScript.Text = "%resample% %channels% %inputgain% %equalizer% %reverb% %outputgain%"
        cEnableDSP.AutoSize = True
        cEnableDSP.Checked = True
        cEnableDSP.CheckState = System.Windows.Forms.CheckState.Checked
        HelpProvider1.SetHelpKeyword(cEnableDSP, "enabledsp")
        cEnableDSP.Location = New System.Drawing.Point(8, 37)
        cEnableDSP.Name = "cEnableDSP"
        HelpProvider1.SetShowHelp(cEnableDSP, True)
        cEnableDSP.Size = New System.Drawing.Size(203, 17)
        cEnableDSP.TabIndex = 0
        cEnableDSP.Text = "Включить обработку аудиосигнала"
        cEnableDSP.UseVisualStyleBackColor = True
        optpanel4.Controls.Add(fxListen)
        optpanel4.Controls.Add(SoxEQcontrol1)
        optpanel4.Controls.Add(Label35)
        optpanel4.Location = New System.Drawing.Point(0, 0)
        optpanel4.Name = "optpanel4"
        optpanel4.Size = New System.Drawing.Size(447, 344)
        optpanel4.TabIndex = 13
        optpanel4.Tag = "4"
        fxListen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        fxListen.AutoSize = True
        fxListen.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        fxListen.Controls.Add(cSoxAutoUpdate)
        fxListen.Controls.Add(btnUpdSox)
        fxListen.Controls.Add(cLoopSpeechTest)
        fxListen.Controls.Add(btnListenEQ)
        fxListen.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        fxListen.Location = New System.Drawing.Point(261, 1)
        fxListen.Name = "fxListen"
        fxListen.Size = New System.Drawing.Size(183, 28)
        fxListen.TabIndex = 16
        cSoxAutoUpdate.AutoSize = True
        HelpProvider1.SetHelpKeyword(cSoxAutoUpdate, "updsoxauto")
        cSoxAutoUpdate.Location = New System.Drawing.Point(165, 3)
        cSoxAutoUpdate.Name = "cSoxAutoUpdate"
        HelpProvider1.SetShowHelp(cSoxAutoUpdate, True)
        cSoxAutoUpdate.Size = New System.Drawing.Size(15, 14)
        cSoxAutoUpdate.TabIndex = 24
        cSoxAutoUpdate.UseVisualStyleBackColor = True
        cSoxAutoUpdate.Visible = False
        HelpProvider1.SetHelpKeyword(btnUpdSox, "updsox")
        btnUpdSox.Image = CType(resources.GetObject("btnUpdSox.Image"), System.Drawing.Image)
        btnUpdSox.Location = New System.Drawing.Point(132, 3)
        btnUpdSox.Name = "btnUpdSox"
        HelpProvider1.SetShowHelp(btnUpdSox, True)
        btnUpdSox.Size = New System.Drawing.Size(27, 20)
        btnUpdSox.TabIndex = 23
        btnUpdSox.UseVisualStyleBackColor = True
        btnUpdSox.Visible = False
        optpanel5.Controls.Add(SoxReverbControl1)
        optpanel5.Controls.Add(Label36)
        optpanel5.Location = New System.Drawing.Point(0, 0)
        optpanel5.Name = "optpanel5"
        optpanel5.Size = New System.Drawing.Size(447, 344)
        optpanel5.TabIndex = 14
        optpanel5.Tag = "5"
        optpanel6.Controls.Add(GroupBox13)
        optpanel6.Controls.Add(GroupBox12)
        optpanel6.Controls.Add(GroupBox11)
        optpanel6.Controls.Add(Label39)
        optpanel6.Location = New System.Drawing.Point(0, 0)
        optpanel6.Name = "optpanel6"
        optpanel6.Size = New System.Drawing.Size(447, 344)
        optpanel6.TabIndex = 15
        optpanel6.Tag = "6"
        GroupBox13.Controls.Add(cPriority)
        GroupBox13.Controls.Add(Label47)
        GroupBox13.Location = New System.Drawing.Point(0, 35)
        GroupBox13.Name = "GroupBox13"
        GroupBox13.Size = New System.Drawing.Size(447, 49)
        GroupBox13.TabIndex = 19
        GroupBox13.TabStop = False
        GroupBox13.Text = "Общее"
        Label47.AutoSize = True
        HelpProvider1.SetHelpKeyword(Label47, "processprior")
        Label47.Location = New System.Drawing.Point(6, 22)
        Label47.Name = "Label47"
        HelpProvider1.SetShowHelp(Label47, True)
        Label47.Size = New System.Drawing.Size(115, 13)
        Label47.TabIndex = 33
        Label47.Text = "Приоритет процесса:"
        GroupBox12.Controls.Add(LinkLabel10)
        GroupBox12.Controls.Add(cOptimizePost)
        GroupBox12.Controls.Add(cTextOptim)
        GroupBox12.Controls.Add(LinkLabel1)
        GroupBox12.Controls.Add(CheckDicBench)
        GroupBox12.Controls.Add(LinkLabel3)
        GroupBox12.Controls.Add(Label46)
        GroupBox12.Controls.Add(cTextBuffer)
        GroupBox12.Controls.Add(LinkLabel2)
        GroupBox12.Controls.Add(cTextCache)
        GroupBox12.Controls.Add(cTextPrior)
        GroupBox12.Controls.Add(Label43)
        GroupBox12.Controls.Add(cTextThreads)
        GroupBox12.Controls.Add(Label42)
        GroupBox12.Location = New System.Drawing.Point(0, 194)
        GroupBox12.Name = "GroupBox12"
        GroupBox12.Size = New System.Drawing.Size(447, 150)
        GroupBox12.TabIndex = 18
        GroupBox12.TabStop = False
        GroupBox12.Text = "Обработка текста"
        LinkLabel10.AutoSize = True
        HelpProvider1.SetHelpKeyword(LinkLabel10, "optimizepost")
        LinkLabel10.Location = New System.Drawing.Point(197, 120)
        LinkLabel10.Name = "LinkLabel10"
        HelpProvider1.SetShowHelp(LinkLabel10, True)
        LinkLabel10.Size = New System.Drawing.Size(19, 13)
        LinkLabel10.TabIndex = 45
        LinkLabel10.TabStop = True
        LinkLabel10.Text = "[?]"
        LinkLabel1.AutoSize = True
        LinkLabel1.Location = New System.Drawing.Point(197, 76)
        LinkLabel1.Name = "LinkLabel1"
        LinkLabel1.Size = New System.Drawing.Size(19, 13)
        LinkLabel1.TabIndex = 35
        LinkLabel1.TabStop = True
        LinkLabel1.Text = "[?]"
        LinkLabel3.AutoSize = True
        LinkLabel3.Location = New System.Drawing.Point(19, 76)
        LinkLabel3.Name = "LinkLabel3"
        LinkLabel3.Size = New System.Drawing.Size(19, 13)
        LinkLabel3.TabIndex = 40
        LinkLabel3.TabStop = True
        LinkLabel3.Text = "[?]"
        LinkLabel3.Visible = False
        Label46.AutoSize = True
        HelpProvider1.SetHelpKeyword(Label46, "textbuff")
        Label46.Location = New System.Drawing.Point(6, 76)
        Label46.Name = "Label46"
        HelpProvider1.SetShowHelp(Label46, True)
        Label46.Size = New System.Drawing.Size(145, 13)
        Label46.TabIndex = 39
        Label46.Text = "Размер буфера обработки:"
        Label46.Visible = False
        LinkLabel2.AutoSize = True
        LinkLabel2.Location = New System.Drawing.Point(197, 98)
        LinkLabel2.Name = "LinkLabel2"
        LinkLabel2.Size = New System.Drawing.Size(19, 13)
        LinkLabel2.TabIndex = 37
        LinkLabel2.TabStop = True
        LinkLabel2.Text = "[?]"
        Label43.AutoSize = True
        HelpProvider1.SetHelpKeyword(Label43, "textpriority")
        Label43.Location = New System.Drawing.Point(6, 49)
        Label43.Name = "Label43"
        HelpProvider1.SetShowHelp(Label43, True)
        Label43.Size = New System.Drawing.Size(64, 13)
        Label43.TabIndex = 31
        Label43.Text = "Приоритет:"
        Label42.AutoSize = True
        HelpProvider1.SetHelpKeyword(Label42, "textthreads")
        Label42.Location = New System.Drawing.Point(6, 22)
        Label42.Name = "Label42"
        HelpProvider1.SetShowHelp(Label42, True)
        Label42.Size = New System.Drawing.Size(99, 13)
        Label42.TabIndex = 29
        Label42.Text = "Многопоточность:"
        GroupBox11.Controls.Add(Label41)
        GroupBox11.Controls.Add(cSoxPrior)
        GroupBox11.Controls.Add(cCompressPrior)
        GroupBox11.Controls.Add(Label40)
        GroupBox11.Controls.Add(cWriteThreads)
        GroupBox11.Controls.Add(Label49)
        GroupBox11.Location = New System.Drawing.Point(0, 85)
        GroupBox11.Name = "GroupBox11"
        GroupBox11.Size = New System.Drawing.Size(447, 103)
        GroupBox11.TabIndex = 17
        GroupBox11.TabStop = False
        GroupBox11.Text = "Запись аудиофайлов"
        Label41.AutoSize = True
        HelpProvider1.SetHelpKeyword(Label41, "soxprior")
        Label41.Location = New System.Drawing.Point(6, 76)
        Label41.Name = "Label41"
        HelpProvider1.SetShowHelp(Label41, True)
        Label41.Size = New System.Drawing.Size(152, 13)
        Label41.TabIndex = 32
        Label41.Text = "Приоритет аудио обработки:"
        Label40.AutoSize = True
        HelpProvider1.SetHelpKeyword(Label40, "audioprior")
        Label40.Location = New System.Drawing.Point(6, 49)
        Label40.Name = "Label40"
        HelpProvider1.SetShowHelp(Label40, True)
        Label40.Size = New System.Drawing.Size(161, 13)
        Label40.TabIndex = 29
        Label40.Text = "Приоритет аудио компрессии:"
        Label49.AutoSize = True
        HelpProvider1.SetHelpKeyword(Label49, "audiothreads")
        Label49.Location = New System.Drawing.Point(6, 22)
        Label49.Name = "Label49"
        HelpProvider1.SetShowHelp(Label49, True)
        Label49.Size = New System.Drawing.Size(99, 13)
        Label49.TabIndex = 28
        Label49.Text = "Многопоточность:"
        optpanel7.Controls.Add(GroupBox17)
        optpanel7.Controls.Add(GroupBox16)
        optpanel7.Controls.Add(GroupBox15)
        optpanel7.Controls.Add(Label45)
        optpanel7.Location = New System.Drawing.Point(0, 0)
        optpanel7.Name = "optpanel7"
        optpanel7.Size = New System.Drawing.Size(447, 344)
        optpanel7.TabIndex = 16
        optpanel7.Tag = "7"
        GroupBox17.Controls.Add(LinkLabel14)
        GroupBox17.Controls.Add(numWaveOutBufferC)
        GroupBox17.Controls.Add(Label72)
        GroupBox17.Controls.Add(nwaveoutbuffer)
        HelpProvider1.SetHelpKeyword(GroupBox17, "waveoutbuffer")
        GroupBox17.Location = New System.Drawing.Point(3, 197)
        GroupBox17.Name = "GroupBox17"
        HelpProvider1.SetShowHelp(GroupBox17, True)
        GroupBox17.Size = New System.Drawing.Size(446, 46)
        GroupBox17.TabIndex = 21
        GroupBox17.TabStop = False
        GroupBox17.Text = "Буферизация Waveout"
        LinkLabel14.AutoSize = True
        HelpProvider1.SetHelpKeyword(LinkLabel14, "waveoutbuffer")
        LinkLabel14.Location = New System.Drawing.Point(233, 21)
        LinkLabel14.Name = "LinkLabel14"
        HelpProvider1.SetShowHelp(LinkLabel14, True)
        LinkLabel14.Size = New System.Drawing.Size(19, 13)
        LinkLabel14.TabIndex = 45
        LinkLabel14.TabStop = True
        LinkLabel14.Text = "[?]"
        Label72.AutoSize = True
        HelpProvider1.SetHelpKeyword(Label72, "waveoutbuffer")
        Label72.Location = New System.Drawing.Point(135, 20)
        Label72.Name = "Label72"
        HelpProvider1.SetShowHelp(Label72, True)
        Label72.Size = New System.Drawing.Size(27, 13)
        Label72.TabIndex = 43
        Label72.Text = "ms *"
        GroupBox16.Controls.Add(Label1)
        GroupBox16.Controls.Add(cDicHash)
        GroupBox16.Controls.Add(cCompress)
        GroupBox16.Location = New System.Drawing.Point(0, 118)
        GroupBox16.Name = "GroupBox16"
        GroupBox16.Size = New System.Drawing.Size(446, 73)
        GroupBox16.TabIndex = 20
        GroupBox16.TabStop = False
        GroupBox16.Text = "Библиотека"
        Label1.AutoSize = True
        HelpProvider1.SetHelpKeyword(Label1, "writetimeout")
        Label1.Location = New System.Drawing.Point(9, 21)
        Label1.Name = "Label1"
        HelpProvider1.SetShowHelp(Label1, True)
        Label1.Size = New System.Drawing.Size(88, 13)
        Label1.TabIndex = 6
        Label1.Text = "Обновлять кэш:"
        GroupBox15.Controls.Add(LinkLabel8)
        GroupBox15.Controls.Add(Label61)
        GroupBox15.Controls.Add(cSoxBuffer)
        GroupBox15.Controls.Add(cSoxSingleThreaded)
        GroupBox15.Location = New System.Drawing.Point(1, 32)
        GroupBox15.Name = "GroupBox15"
        GroupBox15.Size = New System.Drawing.Size(446, 80)
        GroupBox15.TabIndex = 19
        GroupBox15.TabStop = False
        GroupBox15.Text = "SoX - продвинутые настройки"
        LinkLabel8.AutoSize = True
        HelpProvider1.SetHelpKeyword(LinkLabel8, "soxbuff")
        LinkLabel8.Location = New System.Drawing.Point(235, 54)
        LinkLabel8.Name = "LinkLabel8"
        HelpProvider1.SetShowHelp(LinkLabel8, True)
        LinkLabel8.Size = New System.Drawing.Size(19, 13)
        LinkLabel8.TabIndex = 41
        LinkLabel8.TabStop = True
        LinkLabel8.Text = "[?]"
        Label61.AutoSize = True
        Label61.Location = New System.Drawing.Point(9, 54)
        Label61.Name = "Label61"
        Label61.Size = New System.Drawing.Size(75, 13)
        Label61.TabIndex = 40
        Label61.Text = "Буферизация"
        cSoxSingleThreaded.AutoSize = True
        cSoxSingleThreaded.Location = New System.Drawing.Point(12, 25)
        cSoxSingleThreaded.Name = "cSoxSingleThreaded"
        cSoxSingleThreaded.Size = New System.Drawing.Size(137, 17)
        cSoxSingleThreaded.TabIndex = 0
        cSoxSingleThreaded.Text = "Однопоточный режим"
        cSoxSingleThreaded.UseVisualStyleBackColor = True
        TableLayoutPanel1.AutoScroll = True
        TableLayoutPanel1.AutoScrollMinSize = New System.Drawing.Size(0, 300)
        TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        TableLayoutPanel1.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Inset
        TableLayoutPanel1.ColumnCount = 2
        TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        TableLayoutPanel1.Location = New System.Drawing.Point(730, 171)
        TableLayoutPanel1.MaximumSize = New System.Drawing.Size(0, 138)
        TableLayoutPanel1.Name = "TableLayoutPanel1"
        TableLayoutPanel1.RowCount = 11
        TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        TableLayoutPanel1.Size = New System.Drawing.Size(0, 138)
        TableLayoutPanel1.TabIndex = 24
        SoxUpdTimer.Interval = 500
        gbmixer.Controls.Add(djFadeOUT)
        gbmixer.Controls.Add(LinkLabel5)
        gbmixer.Controls.Add(djsetoutro)
        gbmixer.Controls.Add(djsetintro)
        gbmixer.Controls.Add(djOutro)
        gbmixer.Controls.Add(Label68)
        gbmixer.Controls.Add(djIntro)
        gbmixer.Controls.Add(Label67)
        gbmixer.Controls.Add(Label66)
        gbmixer.Controls.Add(djFadeIN)
        gbmixer.Controls.Add(Label64)
        gbmixer.Controls.Add(djPlaylist)
        gbmixer.Controls.Add(Label65)
        gbmixer.Controls.Add(djFX)
        gbmixer.Controls.Add(Label63)
        gbmixer.Controls.Add(djTab)
        gbmixer.Controls.Add(djEnable)
        gbmixer.Controls.Add(djGain)
        HelpProvider1.SetHelpKeyword(gbmixer, "mixer")
        gbmixer.Location = New System.Drawing.Point(1, 37)
        gbmixer.Name = "gbmixer"
        HelpProvider1.SetShowHelp(gbmixer, True)
        gbmixer.Size = New System.Drawing.Size(445, 307)
        gbmixer.TabIndex = 20
        gbmixer.TabStop = False
        LinkLabel5.AutoSize = True
        LinkLabel5.BackColor = System.Drawing.SystemColors.Control
        HelpProvider1.SetHelpKeyword(LinkLabel5, "mixer")
        LinkLabel5.Location = New System.Drawing.Point(419, 1)
        LinkLabel5.Name = "LinkLabel5"
        HelpProvider1.SetShowHelp(LinkLabel5, True)
        LinkLabel5.Size = New System.Drawing.Size(19, 13)
        LinkLabel5.TabIndex = 37
        LinkLabel5.TabStop = True
        LinkLabel5.Text = "[?]"
        Label65.AutoSize = True
        Label65.Location = New System.Drawing.Point(6, 79)
        Label65.Name = "Label65"
        Label65.Size = New System.Drawing.Size(87, 13)
        Label65.TabIndex = 25
        Label65.Text = "Эффекты (SoX):"
        Label65.TextAlign = System.Drawing.ContentAlignment.TopRight
        djTab.Controls.Add(djtabfx)
        djTab.Controls.Add(djtabpls)
        djTab.Location = New System.Drawing.Point(449, 160)
        djTab.Name = "djTab"
        djTab.SelectedIndex = 0
        djTab.Size = New System.Drawing.Size(474, 284)
        djTab.TabIndex = 27
        djTab.Visible = False
        djtabfx.Location = New System.Drawing.Point(4, 22)
        djtabfx.Name = "djtabfx"
        djtabfx.Padding = New System.Windows.Forms.Padding(3)
        djtabfx.Size = New System.Drawing.Size(466, 258)
        djtabfx.TabIndex = 0
        djtabfx.Text = "Параметры"
        djtabfx.UseVisualStyleBackColor = True
        djtabpls.Location = New System.Drawing.Point(4, 22)
        djtabpls.Name = "djtabpls"
        djtabpls.Padding = New System.Windows.Forms.Padding(3)
        djtabpls.Size = New System.Drawing.Size(466, 258)
        djtabpls.TabIndex = 1
        djtabpls.Text = "Плейлист"
        djtabpls.UseVisualStyleBackColor = True
        djEnable.AutoSize = True
        djEnable.BackColor = System.Drawing.SystemColors.Control
        HelpProvider1.SetHelpKeyword(djEnable, "mixer")
        djEnable.Location = New System.Drawing.Point(11, 0)
        djEnable.Name = "djEnable"
        HelpProvider1.SetShowHelp(djEnable, True)
        djEnable.Size = New System.Drawing.Size(118, 17)
        djEnable.TabIndex = 20
        djEnable.Text = "Включить микшер"
        djEnable.UseVisualStyleBackColor = False
        LinkLabel7.AutoSize = True
        LinkLabel7.BackColor = System.Drawing.SystemColors.Control
        HelpProvider1.SetHelpKeyword(LinkLabel7, "VST")
        HelpProvider1.SetHelpString(LinkLabel7, "")
        LinkLabel7.Location = New System.Drawing.Point(422, 45)
        LinkLabel7.Name = "LinkLabel7"
        HelpProvider1.SetShowHelp(LinkLabel7, True)
        LinkLabel7.Size = New System.Drawing.Size(19, 13)
        LinkLabel7.TabIndex = 38
        LinkLabel7.TabStop = True
        LinkLabel7.Text = "[?]"
        LinkLabel12.AutoSize = True
        HelpProvider1.SetHelpKeyword(LinkLabel12, "disabledotnedsapi")
        LinkLabel12.Location = New System.Drawing.Point(421, 19)
        LinkLabel12.Name = "LinkLabel12"
        HelpProvider1.SetShowHelp(LinkLabel12, True)
        LinkLabel12.Size = New System.Drawing.Size(19, 13)
        LinkLabel12.TabIndex = 40
        LinkLabel12.TabStop = True
        LinkLabel12.Text = "[?]"
        LinkLabel13.AutoSize = True
        HelpProvider1.SetHelpKeyword(LinkLabel13, "disablespeechlib")
        LinkLabel13.Location = New System.Drawing.Point(421, 19)
        LinkLabel13.Name = "LinkLabel13"
        HelpProvider1.SetShowHelp(LinkLabel13, True)
        LinkLabel13.Size = New System.Drawing.Size(19, 13)
        LinkLabel13.TabIndex = 40
        LinkLabel13.TabStop = True
        LinkLabel13.Text = "[?]"
        Panel8.AutoSize = True
        Panel8.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Panel8.Controls.Add(btnOK)
        Panel8.Controls.Add(btnCancel)
        Panel8.Controls.Add(btnApply)
        Panel8.Location = New System.Drawing.Point(361, 388)
        Panel8.Name = "Panel8"
        Panel8.Size = New System.Drawing.Size(264, 25)
        Panel8.TabIndex = 0
        btnSaveHelp.Location = New System.Drawing.Point(48, 255)
        btnSaveHelp.Name = "btnSaveHelp"
        btnSaveHelp.Size = New System.Drawing.Size(75, 23)
        btnSaveHelp.TabIndex = 26
        btnSaveHelp.Text = "Save hlp"
        btnSaveHelp.UseVisualStyleBackColor = True
        btnSaveHelp.Visible = False
        TabControl1.Controls.Add(opttab0)
        TabControl1.Controls.Add(opttab1)
        TabControl1.Controls.Add(opttab2)
        TabControl1.Controls.Add(opttab3)
        TabControl1.Controls.Add(opttab4)
        TabControl1.Controls.Add(opttab5)
        TabControl1.Controls.Add(opttab6)
        TabControl1.Controls.Add(opttab7)
        TabControl1.Controls.Add(opttab8)
        TabControl1.Controls.Add(opttab9)
        TabControl1.Controls.Add(TabBug)
        TabControl1.Location = New System.Drawing.Point(174, 2)
        TabControl1.Multiline = True
        TabControl1.Name = "TabControl1"
        TabControl1.SelectedIndex = 0
        TabControl1.Size = New System.Drawing.Size(455, 380)
        TabControl1.TabIndex = 27
        opttab0.Controls.Add(optpanel0)
        opttab0.Location = New System.Drawing.Point(4, 40)
        opttab0.Name = "opttab0"
        opttab0.Size = New System.Drawing.Size(447, 336)
        opttab0.TabIndex = 0
        opttab0.Text = "0 общ"
        opttab0.UseVisualStyleBackColor = True
        opttab1.Controls.Add(optpanel1)
        opttab1.Location = New System.Drawing.Point(4, 40)
        opttab1.Name = "opttab1"
        opttab1.Size = New System.Drawing.Size(447, 336)
        opttab1.TabIndex = 1
        opttab1.Text = "1 TTS"
        opttab1.UseVisualStyleBackColor = True
        opttab2.Controls.Add(optpanel2)
        opttab2.Location = New System.Drawing.Point(4, 40)
        opttab2.Name = "opttab2"
        opttab2.Size = New System.Drawing.Size(447, 336)
        opttab2.TabIndex = 2
        opttab2.Text = "2 mp3"
        opttab2.UseVisualStyleBackColor = True
        opttab3.Controls.Add(optpanel3)
        opttab3.Location = New System.Drawing.Point(4, 40)
        opttab3.Name = "opttab3"
        opttab3.Size = New System.Drawing.Size(447, 336)
        opttab3.TabIndex = 3
        opttab3.Text = "3 SOX"
        opttab3.UseVisualStyleBackColor = True
        opttab4.Controls.Add(optpanel4)
        opttab4.Location = New System.Drawing.Point(4, 40)
        opttab4.Name = "opttab4"
        opttab4.Size = New System.Drawing.Size(447, 336)
        opttab4.TabIndex = 4
        opttab4.Text = "4 EQ"
        opttab4.UseVisualStyleBackColor = True
        opttab5.Controls.Add(optpanel5)
        opttab5.Location = New System.Drawing.Point(4, 40)
        opttab5.Name = "opttab5"
        opttab5.Size = New System.Drawing.Size(447, 336)
        opttab5.TabIndex = 5
        opttab5.Text = "5 Rev"
        opttab5.UseVisualStyleBackColor = True
        opttab6.Controls.Add(optpanel6)
        opttab6.Location = New System.Drawing.Point(4, 40)
        opttab6.Name = "opttab6"
        opttab6.Size = New System.Drawing.Size(447, 336)
        opttab6.TabIndex = 6
        opttab6.Text = "6 произв."
        opttab6.UseVisualStyleBackColor = True
        opttab7.Controls.Add(optpanel7)
        opttab7.Location = New System.Drawing.Point(4, 40)
        opttab7.Name = "opttab7"
        opttab7.Size = New System.Drawing.Size(447, 336)
        opttab7.TabIndex = 7
        opttab7.Text = "7 разн"
        opttab7.UseVisualStyleBackColor = True
        opttab8.Controls.Add(optpanel8)
        opttab8.Location = New System.Drawing.Point(4, 40)
        opttab8.Name = "opttab8"
        opttab8.Padding = New System.Windows.Forms.Padding(3)
        opttab8.Size = New System.Drawing.Size(447, 336)
        opttab8.TabIndex = 8
        opttab8.Text = "8mix"
        opttab8.UseVisualStyleBackColor = True
        optpanel8.BackColor = System.Drawing.SystemColors.Control
        optpanel8.Controls.Add(gbmixer)
        optpanel8.Controls.Add(Label62)
        optpanel8.Location = New System.Drawing.Point(0, 0)
        optpanel8.Name = "optpanel8"
        optpanel8.Size = New System.Drawing.Size(447, 344)
        optpanel8.TabIndex = 0
        optpanel8.Tag = "8"
        opttab9.Controls.Add(optpanel9)
        opttab9.Location = New System.Drawing.Point(4, 40)
        opttab9.Name = "opttab9"
        opttab9.Padding = New System.Windows.Forms.Padding(3)
        opttab9.Size = New System.Drawing.Size(447, 336)
        opttab9.TabIndex = 9
        opttab9.Text = "v"
        opttab9.UseVisualStyleBackColor = True
        optpanel9.Controls.Add(LinkLabel7)
        optpanel9.Controls.Add(Label69)
        optpanel9.Controls.Add(vstTabs)
        optpanel9.Controls.Add(panelVst16bit)
        optpanel9.Controls.Add(PictureBox1)
        optpanel9.Location = New System.Drawing.Point(0, 0)
        optpanel9.Name = "optpanel9"
        optpanel9.Size = New System.Drawing.Size(447, 344)
        optpanel9.TabIndex = 0
        optpanel9.Tag = "9"
        vstTabs.Controls.Add(vstTabA)
        vstTabs.Controls.Add(vstTabB)
        vstTabs.Controls.Add(vstTabC)
        vstTabs.Enabled = False
        vstTabs.Location = New System.Drawing.Point(6, 139)
        vstTabs.Name = "vstTabs"
        vstTabs.SelectedIndex = 0
        vstTabs.Size = New System.Drawing.Size(435, 202)
        vstTabs.TabIndex = 1
        vstTabA.Controls.Add(VSTlistA)
        vstTabA.Location = New System.Drawing.Point(4, 22)
        vstTabA.Name = "vstTabA"
        vstTabA.Padding = New System.Windows.Forms.Padding(3)
        vstTabA.Size = New System.Drawing.Size(427, 176)
        vstTabA.TabIndex = 0
        vstTabA.Text = "VST-A (голос)"
        vstTabA.UseVisualStyleBackColor = True
        vstTabB.Controls.Add(cSidechain)
        vstTabB.Controls.Add(VSTlistB)
        vstTabB.Location = New System.Drawing.Point(4, 22)
        vstTabB.Name = "vstTabB"
        vstTabB.Padding = New System.Windows.Forms.Padding(3)
        vstTabB.Size = New System.Drawing.Size(427, 176)
        vstTabB.TabIndex = 1
        vstTabB.Text = "VST-B (плеер)"
        vstTabB.UseVisualStyleBackColor = True
        vstTabC.Controls.Add(VSTlistC)
        vstTabC.Location = New System.Drawing.Point(4, 22)
        vstTabC.Name = "vstTabC"
        vstTabC.Padding = New System.Windows.Forms.Padding(3)
        vstTabC.Size = New System.Drawing.Size(427, 176)
        vstTabC.TabIndex = 2
        vstTabC.Text = "VST-C (общий)"
        vstTabC.UseVisualStyleBackColor = True
        panelVst16bit.Controls.Add(Label70)
        panelVst16bit.Controls.Add(PictureBox2)
        panelVst16bit.Controls.Add(Button3)
        panelVst16bit.Location = New System.Drawing.Point(6, 39)
        panelVst16bit.Name = "panelVst16bit"
        panelVst16bit.Size = New System.Drawing.Size(435, 94)
        panelVst16bit.TabIndex = 20
        Label70.Location = New System.Drawing.Point(61, 35)
        Label70.Name = "Label70"
        Label70.Size = New System.Drawing.Size(367, 23)
        Label70.TabIndex = 2
        Label70.Text = "Обработка VST плагинами не поддерживается в 16-битном режиме!"
        Label70.TextAlign = System.Drawing.ContentAlignment.TopCenter
        PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        PictureBox2.Location = New System.Drawing.Point(7, 23)
        PictureBox2.Name = "PictureBox2"
        PictureBox2.Size = New System.Drawing.Size(48, 48)
        PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        PictureBox2.TabIndex = 1
        PictureBox2.TabStop = False
        Button3.Location = New System.Drawing.Point(137, 64)
        Button3.Name = "Button3"
        Button3.Size = New System.Drawing.Size(214, 23)
        Button3.TabIndex = 0
        Button3.Text = "Включить 32-битную обработку"
        Button3.UseVisualStyleBackColor = True
        TabBug.Controls.Add(optpanel10)
        TabBug.Location = New System.Drawing.Point(4, 40)
        TabBug.Name = "TabBug"
        TabBug.Padding = New System.Windows.Forms.Padding(3)
        TabBug.Size = New System.Drawing.Size(447, 336)
        TabBug.TabIndex = 10
        TabBug.Text = "bug"
        TabBug.UseVisualStyleBackColor = True
        optpanel10.Controls.Add(GroupBox19)
        optpanel10.Controls.Add(GroupBox14)
        optpanel10.Controls.Add(GroupBox18)
        optpanel10.Controls.Add(Label2)
        optpanel10.Location = New System.Drawing.Point(0, 0)
        optpanel10.Name = "optpanel10"
        optpanel10.Size = New System.Drawing.Size(447, 331)
        optpanel10.TabIndex = 39
        optpanel10.Tag = "10"
        GroupBox19.Controls.Add(tbBlackListSpeechlib)
        GroupBox19.Controls.Add(LinkLabel13)
        GroupBox19.Controls.Add(cTroubleShootDisableSpeechlib)
        GroupBox19.Location = New System.Drawing.Point(0, 121)
        GroupBox19.Name = "GroupBox19"
        GroupBox19.Size = New System.Drawing.Size(447, 87)
        GroupBox19.TabIndex = 42
        GroupBox19.TabStop = False
        GroupBox19.Text = "Черный список SAPI5 (SpeechLib)"
        GroupBox18.Controls.Add(tbBlackListNet)
        GroupBox18.Controls.Add(cTroubleShootDisableNet)
        GroupBox18.Controls.Add(LinkLabel12)
        GroupBox18.Location = New System.Drawing.Point(0, 34)
        GroupBox18.Name = "GroupBox18"
        GroupBox18.Size = New System.Drawing.Size(447, 85)
        GroupBox18.TabIndex = 41
        GroupBox18.TabStop = False
        GroupBox18.Text = "Черный список .NET (Managed SAPI)"
        Panel1.Location = New System.Drawing.Point(1258, 39)
        Panel1.Name = "Panel1"
        Panel1.Size = New System.Drawing.Size(447, 334)
        Panel1.TabIndex = 28
        optPanel11.Location = New System.Drawing.Point(774, 431)
        optPanel11.Name = "optPanel11"
        optPanel11.Size = New System.Drawing.Size(447, 334)
        optPanel11.TabIndex = 40
        optPanel11.Tag = "10"
        GlobalPresets.Confirm = True
        GlobalPresets.DefaultPresetName = "По умолчанию"
        GlobalPresets.DisplayStyle = PresetListControl.DisplayStyles.TwoLines
        GlobalPresets.Location = New System.Drawing.Point(8, 305)
        GlobalPresets.Margin = New System.Windows.Forms.Padding(0)
        GlobalPresets.Name = "GlobalPresets"
        GlobalPresets.Size = New System.Drawing.Size(163, 50)
        GlobalPresets.TabIndex = 38
        GlobalPresets.UseDefault = False
        btnStats.AccessibleRole = System.Windows.Forms.AccessibleRole.SplitButton
        btnStats.ContextMenuStrip = statsMenu
        btnStats.Image = CType(resources.GetObject("btnStats.Image"), System.Drawing.Image)
        btnStats.Location = New System.Drawing.Point(376, 80)
        btnStats.Name = "btnStats"
        btnStats.Size = New System.Drawing.Size(64, 28)
        btnStats.SplitMenuStrip = statsMenu
        btnStats.TabIndex = 31
        ToolTip1.SetToolTip(btnStats, "Статистика")
        btnStats.UseVisualStyleBackColor = True
        btnListen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        btnListen.AutoSize = True
        HelpProvider1.SetHelpKeyword(btnListen, "listentts")
        btnListen.ImageIndex = 0
        btnListen.ImageList = ImageList1
        btnListen.Location = New System.Drawing.Point(364, 4)
        btnListen.MinimumSize = New System.Drawing.Size(77, 23)
        btnListen.Name = "btnListen"
        HelpProvider1.SetShowHelp(btnListen, True)
        btnListen.Size = New System.Drawing.Size(77, 23)
        btnListen.TabIndex = 20
        ToolTip1.SetToolTip(btnListen, "Прослушать тестовый фрагмент")
        btnListen.UseVisualStyleBackColor = True
        SpeechStyle.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        SpeechStyle.Location = New System.Drawing.Point(3, 42)
        SpeechStyle.Margin = New System.Windows.Forms.Padding(4)
        SpeechStyle.Name = "SpeechStyle"
        SpeechStyle.Size = New System.Drawing.Size(439, 163)
        SpeechStyle.TabIndex = 0
        SXMLPresets.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        SXMLPresets.Confirm = True
        SXMLPresets.DefaultPresetName = "По умолчанию"
        SXMLPresets.DisplayStyle = PresetListControl.DisplayStyles.SingleLine
        SXMLPresets.Location = New System.Drawing.Point(233, 16)
        SXMLPresets.Margin = New System.Windows.Forms.Padding(0)
        SXMLPresets.Name = "SXMLPresets"
        SXMLPresets.Size = New System.Drawing.Size(209, 27)
        SXMLPresets.TabIndex = 25
        SXMLPresets.UseDefault = True
        SXMLPresets.Visible = False
        ElanPresets.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        ElanPresets.Confirm = True
        ElanPresets.DefaultPresetName = "По умолчанию"
        ElanPresets.DisplayStyle = PresetListControl.DisplayStyles.SingleLine
        ElanPresets.Location = New System.Drawing.Point(233, 16)
        ElanPresets.Margin = New System.Windows.Forms.Padding(0)
        ElanPresets.Name = "ElanPresets"
        ElanPresets.Size = New System.Drawing.Size(209, 23)
        ElanPresets.TabIndex = 24
        ElanPresets.UseDefault = True
        ElanPresets.Visible = False
        SSMLPresets.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        SSMLPresets.Confirm = True
        SSMLPresets.DefaultPresetName = "По умолчанию"
        SSMLPresets.DisplayStyle = PresetListControl.DisplayStyles.SingleLine
        SSMLPresets.Location = New System.Drawing.Point(233, 16)
        SSMLPresets.Margin = New System.Windows.Forms.Padding(0)
        SSMLPresets.Name = "SSMLPresets"
        SSMLPresets.Size = New System.Drawing.Size(209, 23)
        SSMLPresets.TabIndex = 2
        SSMLPresets.UseDefault = True
        SSMLPresets.Visible = False
        LamePearamControl1.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        LamePearamControl1.LAMEArguments = "-b 64"
        LamePearamControl1.Location = New System.Drawing.Point(-3, 37)
        LamePearamControl1.Margin = New System.Windows.Forms.Padding(2)
        LamePearamControl1.Name = "LamePearamControl1"
        LamePearamControl1.Size = New System.Drawing.Size(450, 306)
        LamePearamControl1.TabIndex = 7
        LamePearamControl1.TagString = ""
        Customparam_control1.arguments = ""
        Customparam_control1.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Customparam_control1.exefile = "c:\soft\flac\bin\flac.exe"
        Customparam_control1.FileExtension = ""
        Customparam_control1.Location = New System.Drawing.Point(-3, 37)
        Customparam_control1.Name = "Customparam_control1"
        Customparam_control1.OutStreamFormat = 0
        Customparam_control1.posttask = ""
        Customparam_control1.Size = New System.Drawing.Size(450, 306)
        Customparam_control1.StreamFormat = 0
        Customparam_control1.TabIndex = 0
        Aacparam_control1.AACarguments = "-q 0.50"
        Aacparam_control1.aactags = "|||||"
        Aacparam_control1.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Aacparam_control1.Location = New System.Drawing.Point(-3, 37)
        Aacparam_control1.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Aacparam_control1.Name = "Aacparam_control1"
        Aacparam_control1.Size = New System.Drawing.Size(450, 306)
        Aacparam_control1.TabIndex = 0
        SoXPresets.Confirm = True
        SoXPresets.DefaultPresetName = "По умолчанию"
        SoXPresets.DisplayStyle = PresetListControl2.DisplayStyles.SingleLine
        SoXPresets.Location = New System.Drawing.Point(225, 34)
        SoXPresets.Margin = New System.Windows.Forms.Padding(0)
        SoXPresets.Name = "SoXPresets"
        PresetManager1.Confirm = True
        PresetManager1.DefaultPresetName = "По умолчанию"
        PresetManager1.UseDefault = False
        SoXPresets.PresetManager = PresetManager1
        SoXPresets.Size = New System.Drawing.Size(221, 24)
        SoXPresets.TabIndex = 37
        SoXPresets.UseDefault = False
        btnListenEQ.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        HelpProvider1.SetHelpKeyword(btnListenEQ, "listentts")
        btnListenEQ.ImageIndex = 0
        btnListenEQ.ImageList = ImageList1
        btnListenEQ.Location = New System.Drawing.Point(3, 3)
        btnListenEQ.MinimumSize = New System.Drawing.Size(81, 22)
        btnListenEQ.Name = "btnListenEQ"
        HelpProvider1.SetShowHelp(btnListenEQ, True)
        btnListenEQ.Size = New System.Drawing.Size(81, 22)
        btnListenEQ.TabIndex = 21
        ToolTip1.SetToolTip(btnListenEQ, "Прослушать тестовый фрагмент")
        btnListenEQ.UseVisualStyleBackColor = True
        HelpProvider1.SetHelpKeyword(SoxEQcontrol1, "soxeq")
        SoxEQcontrol1.Location = New System.Drawing.Point(0, 37)
        SoxEQcontrol1.Margin = New System.Windows.Forms.Padding(0)
        SoxEQcontrol1.Name = "SoxEQcontrol1"
        SoxEQcontrol1.Parameters = " "
        SoxEQcontrol1.pEnabled = False
        SoxEQcontrol1.Presets = ""
        SoxEQcontrol1.Samplerate = 48000
        HelpProvider1.SetShowHelp(SoxEQcontrol1, True)
        SoxEQcontrol1.Size = New System.Drawing.Size(447, 307)
        SoxEQcontrol1.TabIndex = 1
        HelpProvider1.SetHelpKeyword(SoxReverbControl1, "soxreverb")
        SoxReverbControl1.Location = New System.Drawing.Point(0, 37)
        SoxReverbControl1.Name = "SoxReverbControl1"
        SoxReverbControl1.Parameters = " "
        SoxReverbControl1.pEnabled = False
        HelpProvider1.SetShowHelp(SoxReverbControl1, True)
        SoxReverbControl1.Size = New System.Drawing.Size(447, 307)
        SoxReverbControl1.TabIndex = 17
        djPlaylist.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        djPlaylist.Location = New System.Drawing.Point(2, 117)
        djPlaylist.Margin = New System.Windows.Forms.Padding(0)
        djPlaylist.Name = "djPlaylist"
        djPlaylist.PlayList = ""
        djPlaylist.Shuffle = False
        djPlaylist.Size = New System.Drawing.Size(440, 156)
        djPlaylist.TabIndex = 19
        djPlaylist.Xfade = 3.0!
        VSTlistA.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        VSTlistA.Cursor = System.Windows.Forms.Cursors.Default
        VSTlistA.Dock = System.Windows.Forms.DockStyle.Fill
        VSTlistA.idPrefix = "voice"
        VSTlistA.Location = New System.Drawing.Point(3, 3)
        VSTlistA.Margin = New System.Windows.Forms.Padding(4)
        VSTlistA.Name = "VSTlistA"
        VSTlistA.PluginString = Nothing
        VSTlistA.Size = New System.Drawing.Size(421, 170)
        VSTlistA.TabIndex = 0
        VSTlistB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        VSTlistB.Cursor = System.Windows.Forms.Cursors.Default
        VSTlistB.Dock = System.Windows.Forms.DockStyle.Fill
        VSTlistB.idPrefix = "player"
        VSTlistB.Location = New System.Drawing.Point(3, 3)
        VSTlistB.Margin = New System.Windows.Forms.Padding(4)
        VSTlistB.Name = "VSTlistB"
        VSTlistB.PluginString = Nothing
        VSTlistB.Size = New System.Drawing.Size(421, 170)
        VSTlistB.TabIndex = 1
        VSTlistC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        VSTlistC.Cursor = System.Windows.Forms.Cursors.Default
        VSTlistC.Dock = System.Windows.Forms.DockStyle.Fill
        VSTlistC.idPrefix = "master"
        VSTlistC.Location = New System.Drawing.Point(3, 3)
        VSTlistC.Margin = New System.Windows.Forms.Padding(4)
        VSTlistC.Name = "VSTlistC"
        VSTlistC.PluginString = Nothing
        VSTlistC.Size = New System.Drawing.Size(421, 170)
        VSTlistC.TabIndex = 1
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1372, 522)
        Me.Controls.Add(optPanel11)
        Me.Controls.Add(GlobalPresets)
        Me.Controls.Add(labHelper)
        Me.Controls.Add(Panel1)
        Me.Controls.Add(btnSaveHelp)
        Me.Controls.Add(TableLayoutPanel1)
        Me.Controls.Add(TabControl1)
        Me.Controls.Add(TreeView1)
        Me.Controls.Add(Panel8)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "638x448"
        Me.Text = "BelviNia - Настройки"
        GroupBox7.ResumeLayout(False)
        GroupBox7.PerformLayout()
        FlowLayoutPanel1.ResumeLayout(False)
        FlowLayoutPanel1.PerformLayout()
        menutags.ResumeLayout(False)
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        GroupBox6.ResumeLayout(False)
        CType(nTimeout, System.ComponentModel.ISupportInitialize).EndInit()
        GroupBox14.ResumeLayout(False)
        GroupBox14.PerformLayout()
        CType(djGain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(djFadeIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(djFadeOUT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(nwaveoutbuffer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(numWaveOutBufferC, System.ComponentModel.ISupportInitialize).EndInit()
        statsMenu.ResumeLayout(False)
        cmgp.ResumeLayout(False)
        cmPicture.ResumeLayout(False)
        optpanel0.ResumeLayout(False)
        GroupBox4.ResumeLayout(False)
        GroupBox4.PerformLayout()
        optpanel1.ResumeLayout(False)
        optpanel1.PerformLayout()
        GroupBox2.ResumeLayout(False)
        GroupBox2.PerformLayout()
        optpanel2.ResumeLayout(False)
        panelPicture.ResumeLayout(False)
        optpanel3.ResumeLayout(False)
        optpanel3.PerformLayout()
        GroupBox8.ResumeLayout(False)
        GroupBox8.PerformLayout()
        CType(vOutGain, System.ComponentModel.ISupportInitialize).EndInit()
        GroupBox3.ResumeLayout(False)
        GroupBox3.PerformLayout()
        CType(vInGain, System.ComponentModel.ISupportInitialize).EndInit()
        GroupBox9.ResumeLayout(False)
        GroupBox9.PerformLayout()
        GroupBox10.ResumeLayout(False)
        GroupBox10.PerformLayout()
        GroupBox5.ResumeLayout(False)
        GroupBox5.PerformLayout()
        optpanel4.ResumeLayout(False)
        optpanel4.PerformLayout()
        fxListen.ResumeLayout(False)
        fxListen.PerformLayout()
        optpanel5.ResumeLayout(False)
        optpanel6.ResumeLayout(False)
        GroupBox13.ResumeLayout(False)
        GroupBox13.PerformLayout()
        GroupBox12.ResumeLayout(False)
        GroupBox12.PerformLayout()
        GroupBox11.ResumeLayout(False)
        GroupBox11.PerformLayout()
        optpanel7.ResumeLayout(False)
        GroupBox17.ResumeLayout(False)
        GroupBox17.PerformLayout()
        GroupBox16.ResumeLayout(False)
        GroupBox16.PerformLayout()
        GroupBox15.ResumeLayout(False)
        GroupBox15.PerformLayout()
        gbmixer.ResumeLayout(False)
        gbmixer.PerformLayout()
        djTab.ResumeLayout(False)
        Panel8.ResumeLayout(False)
        TabControl1.ResumeLayout(False)
        opttab0.ResumeLayout(False)
        opttab1.ResumeLayout(False)
        opttab2.ResumeLayout(False)
        opttab3.ResumeLayout(False)
        opttab4.ResumeLayout(False)
        opttab5.ResumeLayout(False)
        opttab6.ResumeLayout(False)
        opttab7.ResumeLayout(False)
        opttab8.ResumeLayout(False)
        optpanel8.ResumeLayout(False)
        opttab9.ResumeLayout(False)
        optpanel9.ResumeLayout(False)
        optpanel9.PerformLayout()
        vstTabs.ResumeLayout(False)
        vstTabA.ResumeLayout(False)
        vstTabB.ResumeLayout(False)
        vstTabB.PerformLayout()
        vstTabC.ResumeLayout(False)
        panelVst16bit.ResumeLayout(False)
        panelVst16bit.PerformLayout()
        CType(PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        TabBug.ResumeLayout(False)
        optpanel10.ResumeLayout(False)
        GroupBox19.ResumeLayout(False)
        GroupBox19.PerformLayout()
        GroupBox18.ResumeLayout(False)
        GroupBox18.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
