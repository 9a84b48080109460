Namespace belvinia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LamePearamControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LamePearamControl))
        Me.lCBR = New System.Windows.Forms.Label()
        Me.lABR = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.nCBR = New System.Windows.Forms.DomainUpDown()
        Me.nABR = New System.Windows.Forms.NumericUpDown()
        Me.nVBR = New System.Windows.Forms.NumericUpDown()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.optCBR = New System.Windows.Forms.RadioButton()
        Me.optABR = New System.Windows.Forms.RadioButton()
        Me.optVBR = New System.Windows.Forms.RadioButton()
        Me.tagT = New System.Windows.Forms.TextBox()
        Me.mTags = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.menublocktitle = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuauthor = New System.Windows.Forms.ToolStripMenuItem()
        Me.menubooktitle = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSeq = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSeqN = New System.Windows.Forms.ToolStripMenuItem()
        Me.menublockn = New System.Windows.Forms.ToolStripMenuItem()
        Me.menublocknn = New System.Windows.Forms.ToolStripMenuItem()
        Me.menublockc = New System.Windows.Forms.ToolStripMenuItem()
        Me.tagL = New System.Windows.Forms.TextBox()
        Me.tagA = New System.Windows.Forms.TextBox()
        Me.ctagC = New System.Windows.Forms.CheckBox()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.ctagN = New System.Windows.Forms.CheckBox()
        Me.ctagL = New System.Windows.Forms.CheckBox()
        Me.ctagA = New System.Windows.Forms.CheckBox()
        Me.ctagT = New System.Windows.Forms.CheckBox()
        Me.cTagV1 = New System.Windows.Forms.CheckBox()
        Me.cTagV2 = New System.Windows.Forms.CheckBox()
        Me.cTag2v = New System.Windows.Forms.ComboBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.pMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.qMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.qDef = New System.Windows.Forms.ToolStripMenuItem()
        Me.q0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.q1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.q2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.q3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.q4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.q5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.q6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.q7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.q8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.q9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.lInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.lDefault = New System.Windows.Forms.ToolStripMenuItem()
        Me.lFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.lBrowse = New System.Windows.Forms.ToolStripMenuItem()
        Me.v2vmenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem17 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.PresetListControl1 = New PresetListControl()
        Me.tagN = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.tabBitrate = New System.Windows.Forms.TableLayoutPanel()
        Me.cmbBR = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.tabTags = New System.Windows.Forms.TableLayoutPanel()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Button4 = New System.Windows.Forms.Button()
        CType(Me.nABR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nVBR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mTags.SuspendLayout()
        Me.pMenu.SuspendLayout()
        Me.v2vmenu.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tabBitrate.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.tabTags.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'lCBR
        '
        Me.lCBR.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lCBR.AutoSize = True
        Me.lCBR.Location = New System.Drawing.Point(130, 10)
        Me.lCBR.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lCBR.Name = "lCBR"
        Me.lCBR.Size = New System.Drawing.Size(31, 13)
        Me.lCBR.TabIndex = 1
        Me.lCBR.Text = "Kbps"
        '
        'lABR
        '
        Me.lABR.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lABR.AutoSize = True
        Me.lABR.Location = New System.Drawing.Point(215, 10)
        Me.lABR.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lABR.Name = "lABR"
        Me.lABR.Size = New System.Drawing.Size(31, 13)
        Me.lABR.TabIndex = 2
        Me.lABR.Text = "Kbps"
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.Location = New System.Drawing.Point(300, 6)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(2)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(104, 20)
        Me.TextBox1.TabIndex = 0
        '
        'nCBR
        '
        Me.nCBR.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nCBR.Items.Add("320")
        Me.nCBR.Items.Add("256")
        Me.nCBR.Items.Add("224")
        Me.nCBR.Items.Add("192")
        Me.nCBR.Items.Add("160")
        Me.nCBR.Items.Add("128")
        Me.nCBR.Items.Add("112")
        Me.nCBR.Items.Add("96")
        Me.nCBR.Items.Add("80")
        Me.nCBR.Items.Add("64")
        Me.nCBR.Items.Add("56")
        Me.nCBR.Items.Add("48")
        Me.nCBR.Items.Add("40")
        Me.nCBR.Items.Add("32")
        Me.nCBR.Items.Add("24")
        Me.nCBR.Items.Add("16")
        Me.nCBR.Items.Add("8")
        Me.nCBR.Location = New System.Drawing.Point(80, 6)
        Me.nCBR.Margin = New System.Windows.Forms.Padding(2)
        Me.nCBR.Name = "nCBR"
        Me.nCBR.ReadOnly = True
        Me.nCBR.Size = New System.Drawing.Size(46, 20)
        Me.nCBR.TabIndex = 0
        Me.nCBR.Text = "64"
        '
        'nABR
        '
        Me.nABR.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nABR.Location = New System.Drawing.Point(165, 6)
        Me.nABR.Margin = New System.Windows.Forms.Padding(2)
        Me.nABR.Maximum = New Decimal(New Integer() {320, 0, 0, 0})
        Me.nABR.Minimum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.nABR.Name = "nABR"
        Me.nABR.Size = New System.Drawing.Size(46, 20)
        Me.nABR.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.nABR, "Средний битрейт")
        Me.nABR.Value = New Decimal(New Integer() {64, 0, 0, 0})
        '
        'nVBR
        '
        Me.nVBR.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nVBR.Location = New System.Drawing.Point(250, 6)
        Me.nVBR.Margin = New System.Windows.Forms.Padding(2)
        Me.nVBR.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.nVBR.Name = "nVBR"
        Me.nVBR.Size = New System.Drawing.Size(46, 20)
        Me.nVBR.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.nVBR, "0 - максимальное качество звука, большой размер аудиофайлов" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "9 - низкое качество звука, маленький " & _
        "размер аудиофайлов")
        Me.nVBR.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'optCBR
        '
        Me.optCBR.AutoSize = True
        Me.optCBR.Location = New System.Drawing.Point(264, 105)
        Me.optCBR.Margin = New System.Windows.Forms.Padding(2)
        Me.optCBR.Name = "optCBR"
        Me.optCBR.Size = New System.Drawing.Size(47, 17)
        Me.optCBR.TabIndex = 8
        Me.optCBR.TabStop = True
        Me.optCBR.Text = "CBR"
        Me.ToolTip1.SetToolTip(Me.optCBR, "Использовать постоянный битрейт")
        Me.optCBR.UseVisualStyleBackColor = True
        Me.optCBR.Visible = False
        '
        'optABR
        '
        Me.optABR.AutoSize = True
        Me.optABR.Location = New System.Drawing.Point(307, 105)
        Me.optABR.Margin = New System.Windows.Forms.Padding(2)
        Me.optABR.Name = "optABR"
        Me.optABR.Size = New System.Drawing.Size(47, 17)
        Me.optABR.TabIndex = 9
        Me.optABR.TabStop = True
        Me.optABR.Text = "ABR"
        Me.ToolTip1.SetToolTip(Me.optABR, "Использовать усредненный битрейт")
        Me.optABR.UseVisualStyleBackColor = True
        Me.optABR.Visible = False
        '
        'optVBR
        '
        Me.optVBR.AutoSize = True
        Me.optVBR.Location = New System.Drawing.Point(350, 105)
        Me.optVBR.Margin = New System.Windows.Forms.Padding(2)
        Me.optVBR.Name = "optVBR"
        Me.optVBR.Size = New System.Drawing.Size(47, 17)
        Me.optVBR.TabIndex = 10
        Me.optVBR.TabStop = True
        Me.optVBR.Text = "VBR"
        Me.ToolTip1.SetToolTip(Me.optVBR, "Использовать переменный битрейт")
        Me.optVBR.UseVisualStyleBackColor = True
        Me.optVBR.Visible = False
        '
        'tagT
        '
        Me.tagT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tagT.ContextMenuStrip = Me.mTags
        Me.tagT.Location = New System.Drawing.Point(132, 3)
        Me.tagT.Margin = New System.Windows.Forms.Padding(2)
        Me.tagT.Name = "tagT"
        Me.tagT.Size = New System.Drawing.Size(299, 20)
        Me.tagT.TabIndex = 16
        Me.tagT.Text = "%t%"
        Me.ToolTip1.SetToolTip(Me.tagT, "%t% - название блока (главы)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "%T% - название книги" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "%a% - имя " & _
        "/ фамилия автора" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "%n% - номер блока" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "%nn% - номер бока (с нулями в нача" & _
        "ле строки)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "%N% - количество блоков в проекте")
        '
        'mTags
        '
        Me.mTags.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mTags.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menublocktitle, Me.menuauthor, Me.menubooktitle, Me.menuSeq, Me.menuSeqN, Me.menublockn, Me.menublocknn, Me.menublockc})
        Me.mTags.Name = "ContextMenuStrip1"
        Me.mTags.ShowImageMargin = False
        Me.mTags.Size = New System.Drawing.Size(313, 180)
        '
        'menublocktitle
        '
        Me.menublocktitle.Name = "menublocktitle"
        Me.menublocktitle.Size = New System.Drawing.Size(312, 22)
        Me.menublocktitle.Tag = "%t%"
        Me.menublocktitle.Text = "%t% - название блока (главы)"
        '
        'menuauthor
        '
        Me.menuauthor.Name = "menuauthor"
        Me.menuauthor.Size = New System.Drawing.Size(312, 22)
        Me.menuauthor.Tag = "%a%"
        Me.menuauthor.Text = "%a% - имя/фамилия автора"
        '
        'menubooktitle
        '
        Me.menubooktitle.Name = "menubooktitle"
        Me.menubooktitle.Size = New System.Drawing.Size(312, 22)
        Me.menubooktitle.Tag = "%T%"
        Me.menubooktitle.Text = "%T% - название книги"
        '
        'menuSeq
        '
        Me.menuSeq.Name = "menuSeq"
        Me.menuSeq.Size = New System.Drawing.Size(312, 22)
        Me.menuSeq.Tag = "%s%"
        Me.menuSeq.Text = "%s% - серия / цикл произведений"
        '
        'menuSeqN
        '
        Me.menuSeqN.Name = "menuSeqN"
        Me.menuSeqN.Size = New System.Drawing.Size(312, 22)
        Me.menuSeqN.Tag = "%sn%"
        Me.menuSeqN.Text = "%sn% - номер произведения в серии/цикле "
        '
        'menublockn
        '
        Me.menublockn.Name = "menublockn"
        Me.menublockn.Size = New System.Drawing.Size(312, 22)
        Me.menublockn.Tag = "%n%"
        Me.menublockn.Text = "%n% - номер блока"
        '
        'menublocknn
        '
        Me.menublocknn.Name = "menublocknn"
        Me.menublocknn.Size = New System.Drawing.Size(312, 22)
        Me.menublocknn.Tag = "%nn%"
        Me.menublocknn.Text = "%nn% - номер блока с нулями в начале строки"
        '
        'menublockc
        '
        Me.menublockc.Name = "menublockc"
        Me.menublockc.Size = New System.Drawing.Size(312, 22)
        Me.menublockc.Tag = "%N%"
        Me.menublockc.Text = "%N% - кол-во блоков в проекте"
        '
        'tagL
        '
        Me.tagL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tagL.ContextMenuStrip = Me.mTags
        Me.tagL.Location = New System.Drawing.Point(132, 51)
        Me.tagL.Margin = New System.Windows.Forms.Padding(2)
        Me.tagL.Name = "tagL"
        Me.tagL.Size = New System.Drawing.Size(299, 20)
        Me.tagL.TabIndex = 18
        Me.tagL.Text = "%T%"
        Me.ToolTip1.SetToolTip(Me.tagL, "%t% - название блока (главы)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "%T% - название книги" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "%a% - имя " & _
        "/ фамилия автора" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "%n% - номер блока" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "%nn% - номер бока (с нулями в нача" & _
        "ле строки)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "%N% - количество блоков в проекте")
        '
        'tagA
        '
        Me.tagA.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tagA.ContextMenuStrip = Me.mTags
        Me.tagA.Location = New System.Drawing.Point(132, 27)
        Me.tagA.Margin = New System.Windows.Forms.Padding(2)
        Me.tagA.Name = "tagA"
        Me.tagA.Size = New System.Drawing.Size(299, 20)
        Me.tagA.TabIndex = 17
        Me.tagA.Text = "%a%"
        Me.ToolTip1.SetToolTip(Me.tagA, "%t% - название блока (главы)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "%T% - название книги" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "%a% - имя " & _
        "/ фамилия автора" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "%n% - номер блока" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "%nn% - номер бока (с нулями в нача" & _
        "ле строки)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "%N% - количество блоков в проекте")
        '
        'ctagC
        '
        Me.ctagC.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.ctagC.AutoSize = True
        Me.ctagC.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ctagC.Location = New System.Drawing.Point(57, 99)
        Me.ctagC.Margin = New System.Windows.Forms.Padding(1)
        Me.ctagC.Name = "ctagC"
        Me.ctagC.Size = New System.Drawing.Size(72, 17)
        Me.ctagC.TabIndex = 23
        Me.ctagC.Text = "Обложка"
        Me.ctagC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.ctagC, "Прикрепить изображение к mp3 файлам")
        Me.ctagC.UseVisualStyleBackColor = True
        '
        'ComboBox3
        '
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Items.AddRange(New Object() {"По умолчанию", "-q 0", "-q 1", "-q 2 (-h ""качество"")", "-q 3 (стандартн.)", "-q 4", "-q 5", "-q 6", "-q 7 (-f ""скорость"")", "-q 8", "-q 9"})
        Me.ComboBox3.Location = New System.Drawing.Point(5, 19)
        Me.ComboBox3.Margin = New System.Windows.Forms.Padding(2)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(111, 21)
        Me.ComboBox3.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.ComboBox3, "Оптимизация психоакустических алгоритмов / noise shaping" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "0...9" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "0 - максимальное качество / м" & _
        "едленная скорость" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "9 - быстрое сжатие / низкое качество")
        '
        'ctagN
        '
        Me.ctagN.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.ctagN.AutoSize = True
        Me.ctagN.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ctagN.Location = New System.Drawing.Point(37, 77)
        Me.ctagN.Margin = New System.Windows.Forms.Padding(1)
        Me.ctagN.Name = "ctagN"
        Me.ctagN.Size = New System.Drawing.Size(92, 17)
        Me.ctagN.TabIndex = 21
        Me.ctagN.Text = "Номер трека"
        Me.ctagN.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.ctagN, "Номер трека / общее количество треков в альбоме")
        Me.ctagN.UseVisualStyleBackColor = True
        '
        'ctagL
        '
        Me.ctagL.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctagL.AutoSize = True
        Me.ctagL.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ctagL.Location = New System.Drawing.Point(2, 52)
        Me.ctagL.Margin = New System.Windows.Forms.Padding(1)
        Me.ctagL.Name = "ctagL"
        Me.ctagL.Size = New System.Drawing.Size(127, 17)
        Me.ctagL.TabIndex = 20
        Me.ctagL.Text = "Альбом / Album"
        Me.ctagL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.ctagL, "Альбом")
        Me.ctagL.UseVisualStyleBackColor = True
        '
        'ctagA
        '
        Me.ctagA.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctagA.AutoSize = True
        Me.ctagA.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ctagA.Location = New System.Drawing.Point(2, 28)
        Me.ctagA.Margin = New System.Windows.Forms.Padding(1)
        Me.ctagA.Name = "ctagA"
        Me.ctagA.Size = New System.Drawing.Size(127, 17)
        Me.ctagA.TabIndex = 19
        Me.ctagA.Text = "Исполнитель / Artist"
        Me.ctagA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.ctagA, "Исполнитель")
        Me.ctagA.UseVisualStyleBackColor = True
        '
        'ctagT
        '
        Me.ctagT.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctagT.AutoSize = True
        Me.ctagT.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ctagT.Location = New System.Drawing.Point(2, 4)
        Me.ctagT.Margin = New System.Windows.Forms.Padding(1)
        Me.ctagT.Name = "ctagT"
        Me.ctagT.Size = New System.Drawing.Size(127, 17)
        Me.ctagT.TabIndex = 16
        Me.ctagT.Text = "Название / Title"
        Me.ctagT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.ctagT, "Название трека")
        Me.ctagT.UseVisualStyleBackColor = True
        '
        'cTagV1
        '
        Me.cTagV1.AutoSize = True
        Me.cTagV1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cTagV1.Checked = True
        Me.cTagV1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cTagV1.Location = New System.Drawing.Point(10, 20)
        Me.cTagV1.Margin = New System.Windows.Forms.Padding(1)
        Me.cTagV1.Name = "cTagV1"
        Me.cTagV1.Size = New System.Drawing.Size(55, 17)
        Me.cTagV1.TabIndex = 24
        Me.cTagV1.Text = "ID3v1"
        Me.cTagV1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.cTagV1, "Добавить ID3v1.1 тэг")
        Me.cTagV1.UseVisualStyleBackColor = True
        '
        'cTagV2
        '
        Me.cTagV2.AutoSize = True
        Me.cTagV2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cTagV2.Checked = True
        Me.cTagV2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cTagV2.Location = New System.Drawing.Point(77, 20)
        Me.cTagV2.Margin = New System.Windows.Forms.Padding(1)
        Me.cTagV2.Name = "cTagV2"
        Me.cTagV2.Size = New System.Drawing.Size(58, 17)
        Me.cTagV2.TabIndex = 25
        Me.cTagV2.Text = " ID3v2"
        Me.cTagV2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.cTagV2, "Добавить ID3v2 тэг")
        Me.cTagV2.UseVisualStyleBackColor = True
        '
        'cTag2v
        '
        Me.cTag2v.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cTag2v.FormattingEnabled = True
        Me.cTag2v.Items.AddRange(New Object() {"v2.3 ISO", "v2.3 UTF-16", "v2.4 ISO", "v2.4 UTF-16", "v2.4 UTF-16 BE", "v2.4 UTF-8"})
        Me.cTag2v.Location = New System.Drawing.Point(138, 17)
        Me.cTag2v.Margin = New System.Windows.Forms.Padding(2)
        Me.cTag2v.Name = "cTag2v"
        Me.cTag2v.Size = New System.Drawing.Size(114, 21)
        Me.cTag2v.TabIndex = 26
        Me.ToolTip1.SetToolTip(Me.cTag2v, "Подверсия ID3v2 тэга и кодировка текста" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(рекомендуется v2.3 ISO или v2.3 UTF-16)")
        '
        'Button1
        '
        Me.Button1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Button1.ContextMenuStrip = Me.pMenu
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(408, 4)
        Me.Button1.Margin = New System.Windows.Forms.Padding(2)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(24, 25)
        Me.Button1.TabIndex = 16
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.Button1, "Дополнительные параметры")
        Me.Button1.UseVisualStyleBackColor = True
        '
        'pMenu
        '
        Me.pMenu.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.pMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.qMenu, Me.ToolStripSeparator1, Me.lInfo, Me.lDefault, Me.lFile, Me.lBrowse})
        Me.pMenu.Name = "qmenu"
        Me.pMenu.Size = New System.Drawing.Size(230, 120)
        '
        'qMenu
        '
        Me.qMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.qDef, Me.q0, Me.q1, Me.q2, Me.q3, Me.q4, Me.q5, Me.q6, Me.q7, Me.q8, Me.q9})
        Me.qMenu.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.qMenu.Name = "qMenu"
        Me.qMenu.Size = New System.Drawing.Size(229, 22)
        Me.qMenu.Text = "-q"
        Me.qMenu.ToolTipText = "Оптимизация психоакустических алгоритмов / noise shaping" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "0...9" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "0 - максимальное качеств" & _
        "о / медленная скорость" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "9 - быстрое сжатие / низкое качество"
        '
        'qDef
        '
        Me.qDef.Name = "qDef"
        Me.qDef.Size = New System.Drawing.Size(159, 22)
        Me.qDef.Tag = "-1"
        Me.qDef.Text = "По умолчанию"
        '
        'q0
        '
        Me.q0.Name = "q0"
        Me.q0.Size = New System.Drawing.Size(159, 22)
        Me.q0.Tag = "0"
        Me.q0.Text = "0"
        '
        'q1
        '
        Me.q1.Name = "q1"
        Me.q1.Size = New System.Drawing.Size(159, 22)
        Me.q1.Tag = "1"
        Me.q1.Text = "1"
        '
        'q2
        '
        Me.q2.Name = "q2"
        Me.q2.Size = New System.Drawing.Size(159, 22)
        Me.q2.Tag = "2"
        Me.q2.Text = "2   (-h)"
        '
        'q3
        '
        Me.q3.Name = "q3"
        Me.q3.Size = New System.Drawing.Size(159, 22)
        Me.q3.Tag = "3"
        Me.q3.Text = "3"
        '
        'q4
        '
        Me.q4.Name = "q4"
        Me.q4.Size = New System.Drawing.Size(159, 22)
        Me.q4.Tag = "4"
        Me.q4.Text = "4"
        '
        'q5
        '
        Me.q5.Name = "q5"
        Me.q5.Size = New System.Drawing.Size(159, 22)
        Me.q5.Tag = "5"
        Me.q5.Text = "5"
        '
        'q6
        '
        Me.q6.Name = "q6"
        Me.q6.Size = New System.Drawing.Size(159, 22)
        Me.q6.Tag = "6"
        Me.q6.Text = "6"
        '
        'q7
        '
        Me.q7.Name = "q7"
        Me.q7.Size = New System.Drawing.Size(159, 22)
        Me.q7.Tag = "7"
        Me.q7.Text = "7  (-f)"
        '
        'q8
        '
        Me.q8.Name = "q8"
        Me.q8.Size = New System.Drawing.Size(159, 22)
        Me.q8.Tag = "8"
        Me.q8.Text = "8"
        '
        'q9
        '
        Me.q9.Name = "q9"
        Me.q9.Size = New System.Drawing.Size(159, 22)
        Me.q9.Tag = "9"
        Me.q9.Text = "9"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(226, 6)
        '
        'lInfo
        '
        Me.lInfo.Image = CType(resources.GetObject("lInfo.Image"), System.Drawing.Image)
        Me.lInfo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.lInfo.Name = "lInfo"
        Me.lInfo.Size = New System.Drawing.Size(229, 22)
        Me.lInfo.Text = "Информация о версии lame"
        '
        'lDefault
        '
        Me.lDefault.Checked = True
        Me.lDefault.CheckState = System.Windows.Forms.CheckState.Checked
        Me.lDefault.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.lDefault.Name = "lDefault"
        Me.lDefault.Size = New System.Drawing.Size(229, 22)
        Me.lDefault.Text = "Lame 3.92 (по умолчанию)"
        Me.lDefault.ToolTipText = "Использовать встроенную версию lame (3.92)"
        '
        'lFile
        '
        Me.lFile.Enabled = False
        Me.lFile.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.lFile.Name = "lFile"
        Me.lFile.Size = New System.Drawing.Size(229, 22)
        Me.lFile.Text = "lame.exe"
        '
        'lBrowse
        '
        Me.lBrowse.Image = CType(resources.GetObject("lBrowse.Image"), System.Drawing.Image)
        Me.lBrowse.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.lBrowse.Name = "lBrowse"
        Me.lBrowse.Size = New System.Drawing.Size(229, 22)
        Me.lBrowse.Text = "Обзор..."
        Me.lBrowse.ToolTipText = "Указать путь к пользователькой версии lame"
        '
        'v2vmenu
        '
        Me.v2vmenu.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.v2vmenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem12, Me.ToolStripMenuItem13, Me.ToolStripMenuItem14, Me.ToolStripMenuItem15, Me.ToolStripMenuItem16, Me.ToolStripMenuItem17})
        Me.v2vmenu.Name = "v2vmenu"
        Me.v2vmenu.ShowCheckMargin = True
        Me.v2vmenu.ShowImageMargin = False
        Me.v2vmenu.Size = New System.Drawing.Size(178, 136)
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(177, 22)
        Me.ToolStripMenuItem12.Text = "ID3v2.3 (ISO)"
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(177, 22)
        Me.ToolStripMenuItem13.Text = "ID3v2.3 (UTF-16)"
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.Size = New System.Drawing.Size(177, 22)
        Me.ToolStripMenuItem14.Text = "ID3v2.4 (ISO)"
        '
        'ToolStripMenuItem15
        '
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        Me.ToolStripMenuItem15.Size = New System.Drawing.Size(177, 22)
        Me.ToolStripMenuItem15.Text = "ID3v2.4 (UTF-16)"
        '
        'ToolStripMenuItem16
        '
        Me.ToolStripMenuItem16.Name = "ToolStripMenuItem16"
        Me.ToolStripMenuItem16.Size = New System.Drawing.Size(177, 22)
        Me.ToolStripMenuItem16.Text = "ID3v2.4 (UTF-16 BE)"
        '
        'ToolStripMenuItem17
        '
        Me.ToolStripMenuItem17.Name = "ToolStripMenuItem17"
        Me.ToolStripMenuItem17.Size = New System.Drawing.Size(177, 22)
        Me.ToolStripMenuItem17.Text = "ID3v2.4 (UTF-8)"
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.PresetListControl1)
        Me.GroupBox2.Location = New System.Drawing.Point(160, -2)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox2.Size = New System.Drawing.Size(289, 49)
        Me.GroupBox2.TabIndex = 13
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Профиль"
        '
        'PresetListControl1
        '
        Me.PresetListControl1.Confirm = False
        Me.PresetListControl1.DefaultPresetName = "По умолчанию"
        Me.PresetListControl1.DisplayStyle = PresetListControl.DisplayStyles.SingleLine
        Me.PresetListControl1.Location = New System.Drawing.Point(8, 17)
        Me.PresetListControl1.Margin = New System.Windows.Forms.Padding(0)
        Me.PresetListControl1.Name = "PresetListControl1"
        Me.PresetListControl1.Size = New System.Drawing.Size(277, 29)
        Me.PresetListControl1.TabIndex = 0
        Me.PresetListControl1.UseDefault = False
        '
        'tagN
        '
        Me.tagN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tagN.FormattingEnabled = True
        Me.tagN.Items.AddRange(New Object() {"%n%", "%n%/%N%"})
        Me.tagN.Location = New System.Drawing.Point(132, 75)
        Me.tagN.Margin = New System.Windows.Forms.Padding(2)
        Me.tagN.Name = "tagN"
        Me.tagN.Size = New System.Drawing.Size(113, 21)
        Me.tagN.TabIndex = 22
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(5, 105)
        Me.Label8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(79, 13)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "Оптимизация:"
        Me.Label8.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.tabBitrate)
        Me.GroupBox1.Controls.Add(Me.optVBR)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.optCBR)
        Me.GroupBox1.Controls.Add(Me.optABR)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 53)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox1.Size = New System.Drawing.Size(446, 60)
        Me.GroupBox1.TabIndex = 17
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Битрейт / параметры сжатия"
        '
        'tabBitrate
        '
        Me.tabBitrate.ColumnCount = 8
        Me.tabBitrate.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tabBitrate.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tabBitrate.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tabBitrate.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tabBitrate.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tabBitrate.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tabBitrate.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabBitrate.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tabBitrate.Controls.Add(Me.nVBR, 5, 0)
        Me.tabBitrate.Controls.Add(Me.Button1, 7, 0)
        Me.tabBitrate.Controls.Add(Me.lABR, 4, 0)
        Me.tabBitrate.Controls.Add(Me.nABR, 3, 0)
        Me.tabBitrate.Controls.Add(Me.TextBox1, 6, 0)
        Me.tabBitrate.Controls.Add(Me.lCBR, 2, 0)
        Me.tabBitrate.Controls.Add(Me.nCBR, 1, 0)
        Me.tabBitrate.Controls.Add(Me.cmbBR, 0, 0)
        Me.tabBitrate.Location = New System.Drawing.Point(7, 16)
        Me.tabBitrate.Name = "tabBitrate"
        Me.tabBitrate.RowCount = 1
        Me.tabBitrate.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabBitrate.Size = New System.Drawing.Size(434, 33)
        Me.tabBitrate.TabIndex = 18
        '
        'cmbBR
        '
        Me.cmbBR.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cmbBR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBR.FormattingEnabled = True
        Me.cmbBR.Items.AddRange(New Object() {"CBR", "ABR", "VBR", "Настроить..."})
        Me.cmbBR.Location = New System.Drawing.Point(2, 6)
        Me.cmbBR.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbBR.Name = "cmbBR"
        Me.cmbBR.Size = New System.Drawing.Size(74, 21)
        Me.cmbBR.TabIndex = 14
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(5, 126)
        Me.Label6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(163, 13)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Аргументы командной строки:"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cTag2v)
        Me.GroupBox3.Controls.Add(Me.cTagV1)
        Me.GroupBox3.Controls.Add(Me.tabTags)
        Me.GroupBox3.Controls.Add(Me.cTagV2)
        Me.GroupBox3.Controls.Add(Me.LinkLabel1)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 119)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox3.Size = New System.Drawing.Size(446, 181)
        Me.GroupBox3.TabIndex = 17
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Тэги"
        '
        'tabTags
        '
        Me.tabTags.ColumnCount = 2
        Me.tabTags.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tabTags.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabTags.Controls.Add(Me.ctagC, 0, 4)
        Me.tabTags.Controls.Add(Me.tagN, 1, 3)
        Me.tabTags.Controls.Add(Me.ctagT, 0, 0)
        Me.tabTags.Controls.Add(Me.ctagN, 0, 3)
        Me.tabTags.Controls.Add(Me.tagL, 1, 2)
        Me.tabTags.Controls.Add(Me.ctagA, 0, 1)
        Me.tabTags.Controls.Add(Me.ctagL, 0, 2)
        Me.tabTags.Controls.Add(Me.tagA, 1, 1)
        Me.tabTags.Controls.Add(Me.tagT, 1, 0)
        Me.tabTags.Location = New System.Drawing.Point(6, 45)
        Me.tabTags.Margin = New System.Windows.Forms.Padding(2)
        Me.tabTags.Name = "tabTags"
        Me.tabTags.Padding = New System.Windows.Forms.Padding(1)
        Me.tabTags.RowCount = 6
        Me.tabTags.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabTags.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabTags.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabTags.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabTags.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabTags.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabTags.Size = New System.Drawing.Size(434, 135)
        Me.tabTags.TabIndex = 18
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LinkLabel1.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.LinkLabel1.Location = New System.Drawing.Point(195, 14)
        Me.LinkLabel1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(19, 13)
        Me.LinkLabel1.TabIndex = 28
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "[+]"
        Me.LinkLabel1.UseMnemonic = False
        Me.LinkLabel1.Visible = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.ComboBox3)
        Me.GroupBox4.Location = New System.Drawing.Point(397, 196)
        Me.GroupBox4.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox4.Size = New System.Drawing.Size(120, 46)
        Me.GroupBox4.TabIndex = 18
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Оптимизация"
        Me.GroupBox4.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 15)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 13)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Label3"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Button4)
        Me.GroupBox5.Controls.Add(Me.Label3)
        Me.GroupBox5.Location = New System.Drawing.Point(370, 276)
        Me.GroupBox5.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox5.Size = New System.Drawing.Size(120, 59)
        Me.GroupBox5.TabIndex = 19
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Visible = False
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(7, 28)
        Me.Button4.Margin = New System.Windows.Forms.Padding(2)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(108, 18)
        Me.Button4.TabIndex = 14
        Me.Button4.Text = "Информация"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'LamePearamControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "LamePearamControl"
        Me.Size = New System.Drawing.Size(450, 306)
        CType(Me.nABR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nVBR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mTags.ResumeLayout(False)
        Me.pMenu.ResumeLayout(False)
        Me.v2vmenu.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tabBitrate.ResumeLayout(False)
        Me.tabBitrate.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.tabTags.ResumeLayout(False)
        Me.tabTags.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents nCBR As System.Windows.Forms.DomainUpDown
    Friend WithEvents nABR As System.Windows.Forms.NumericUpDown
    Friend WithEvents nVBR As System.Windows.Forms.NumericUpDown
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents optCBR As System.Windows.Forms.RadioButton
    Friend WithEvents optABR As System.Windows.Forms.RadioButton
    Friend WithEvents optVBR As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ctagN As System.Windows.Forms.CheckBox
    Friend WithEvents ctagL As System.Windows.Forms.CheckBox
    Friend WithEvents ctagA As System.Windows.Forms.CheckBox
    Friend WithEvents ctagT As System.Windows.Forms.CheckBox
    Friend WithEvents tagL As System.Windows.Forms.TextBox
    Friend WithEvents tagA As System.Windows.Forms.TextBox
    Friend WithEvents tagT As System.Windows.Forms.TextBox
    Friend WithEvents tagN As System.Windows.Forms.ComboBox
    Friend WithEvents mTags As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents menublocktitle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menubooktitle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuauthor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menublockn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menublockc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctagC As System.Windows.Forms.CheckBox
    Friend WithEvents menublocknn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents menuSeq As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSeqN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cTagV1 As System.Windows.Forms.CheckBox
    Friend WithEvents cTagV2 As System.Windows.Forms.CheckBox
    Friend WithEvents cTag2v As System.Windows.Forms.ComboBox
    Friend WithEvents tabTags As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lCBR As System.Windows.Forms.Label
    Friend WithEvents lABR As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbBR As System.Windows.Forms.ComboBox
    Friend WithEvents pMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents v2vmenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem14 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem15 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem16 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem17 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents qMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents qDef As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents q0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents q1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents q2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents q3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents q4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents q5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents q6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents q7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents q8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents q9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PresetListControl1 As PresetListControl
    Friend WithEvents lInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tabBitrate As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lDefault As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lBrowse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lFile As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
