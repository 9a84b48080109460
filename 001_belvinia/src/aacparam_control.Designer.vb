Namespace belvinia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class aacparam_control
    Inherits System.Windows.Forms.UserControl

    'Форма (UserControl) переопределяет метод dispose для очистки списка компонентов.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(aacparam_control))
        Me.NumericBR = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.NumericQ = New System.Windows.Forms.NumericUpDown()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.optBR = New System.Windows.Forms.RadioButton()
        Me.optQ = New System.Windows.Forms.RadioButton()
        Me.menublockc = New System.Windows.Forms.ToolStripMenuItem()
        Me.Checktn = New System.Windows.Forms.CheckBox()
        Me.Checktl = New System.Windows.Forms.CheckBox()
        Me.Checkta = New System.Windows.Forms.CheckBox()
        Me.Checktt = New System.Windows.Forms.CheckBox()
        Me.Texttl = New System.Windows.Forms.TextBox()
        Me.mTags = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.menublocktitle = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuauthor = New System.Windows.Forms.ToolStripMenuItem()
        Me.menubooktitle = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menublockn = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenublocknnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Textta = New System.Windows.Forms.TextBox()
        Me.Texttt = New System.Windows.Forms.TextBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button1 = New System.Windows.Forms.Button()
        Me.CheckCover = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmbBR = New System.Windows.Forms.ComboBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.PresetListControl1 = New PresetListControl()
        Me.pMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.pAuto = New System.Windows.Forms.ToolStripMenuItem()
        Me.pLE = New System.Windows.Forms.ToolStripMenuItem()
        Me.pHE = New System.Windows.Forms.ToolStripMenuItem()
        Me.pHEv2 = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.NumericBR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericQ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mTags.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.pMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'NumericBR
        '
        Me.NumericBR.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.NumericBR.Increment = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NumericBR.Location = New System.Drawing.Point(80, 6)
        Me.NumericBR.Margin = New System.Windows.Forms.Padding(2)
        Me.NumericBR.Maximum = New Decimal(New Integer() {425000, 0, 0, 0})
        Me.NumericBR.Minimum = New Decimal(New Integer() {6000, 0, 0, 0})
        Me.NumericBR.Name = "NumericBR"
        Me.NumericBR.Size = New System.Drawing.Size(58, 20)
        Me.NumericBR.TabIndex = 6
        Me.NumericBR.Value = New Decimal(New Integer() {64000, 0, 0, 0})
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(204, 10)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(0, 13)
        Me.Label7.TabIndex = 0
        '
        'NumericQ
        '
        Me.NumericQ.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.NumericQ.DecimalPlaces = 2
        Me.NumericQ.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.NumericQ.Location = New System.Drawing.Point(142, 6)
        Me.NumericQ.Margin = New System.Windows.Forms.Padding(2)
        Me.NumericQ.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericQ.Name = "NumericQ"
        Me.NumericQ.Size = New System.Drawing.Size(58, 20)
        Me.NumericQ.TabIndex = 0
        Me.NumericQ.Value = New Decimal(New Integer() {50, 0, 0, 131072})
        Me.NumericQ.Visible = False
        '
        'ComboBox3
        '
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Items.AddRange(New Object() {"Auto", "LC AAC", "HE AAC", "HEv2 AAC"})
        Me.ComboBox3.Location = New System.Drawing.Point(8, 24)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(136, 21)
        Me.ComboBox3.TabIndex = 0
        '
        'optBR
        '
        Me.optBR.AutoSize = True
        Me.optBR.Location = New System.Drawing.Point(289, 107)
        Me.optBR.Name = "optBR"
        Me.optBR.Size = New System.Drawing.Size(55, 17)
        Me.optBR.TabIndex = 3
        Me.optBR.Text = "Bitrate"
        Me.ToolTip1.SetToolTip(Me.optBR, "Использовать постоянный битрейт")
        Me.optBR.UseVisualStyleBackColor = True
        Me.optBR.Visible = False
        '
        'optQ
        '
        Me.optQ.AutoSize = True
        Me.optQ.Location = New System.Drawing.Point(350, 107)
        Me.optQ.Name = "optQ"
        Me.optQ.Size = New System.Drawing.Size(57, 17)
        Me.optQ.TabIndex = 4
        Me.optQ.Text = "Quality"
        Me.ToolTip1.SetToolTip(Me.optQ, "Использовать переменный битрейт")
        Me.optQ.UseVisualStyleBackColor = True
        Me.optQ.Visible = False
        '
        'menublockc
        '
        Me.menublockc.Name = "menublockc"
        Me.menublockc.Size = New System.Drawing.Size(312, 22)
        Me.menublockc.Tag = "%N%"
        Me.menublockc.Text = "%N% - общее кол-во блоков в книге"
        '
        'Checktn
        '
        Me.Checktn.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Checktn.AutoSize = True
        Me.Checktn.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Checktn.Location = New System.Drawing.Point(2, 77)
        Me.Checktn.Margin = New System.Windows.Forms.Padding(1)
        Me.Checktn.Name = "Checktn"
        Me.Checktn.Size = New System.Drawing.Size(127, 17)
        Me.Checktn.TabIndex = 6
        Me.Checktn.Text = "Номер трека"
        Me.Checktn.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Checktn.UseVisualStyleBackColor = True
        '
        'Checktl
        '
        Me.Checktl.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Checktl.AutoSize = True
        Me.Checktl.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Checktl.Location = New System.Drawing.Point(2, 52)
        Me.Checktl.Margin = New System.Windows.Forms.Padding(1)
        Me.Checktl.Name = "Checktl"
        Me.Checktl.Size = New System.Drawing.Size(127, 17)
        Me.Checktl.TabIndex = 4
        Me.Checktl.Text = "Альбом / Album"
        Me.Checktl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Checktl.UseVisualStyleBackColor = True
        '
        'Checkta
        '
        Me.Checkta.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Checkta.AutoSize = True
        Me.Checkta.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Checkta.Location = New System.Drawing.Point(2, 28)
        Me.Checkta.Margin = New System.Windows.Forms.Padding(1)
        Me.Checkta.Name = "Checkta"
        Me.Checkta.Size = New System.Drawing.Size(127, 17)
        Me.Checkta.TabIndex = 2
        Me.Checkta.Text = "Исполнитель / Artist"
        Me.Checkta.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Checkta.UseVisualStyleBackColor = True
        '
        'Checktt
        '
        Me.Checktt.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Checktt.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Checktt.Location = New System.Drawing.Point(2, 3)
        Me.Checktt.Margin = New System.Windows.Forms.Padding(1)
        Me.Checktt.Name = "Checktt"
        Me.Checktt.Size = New System.Drawing.Size(127, 20)
        Me.Checktt.TabIndex = 0
        Me.Checktt.Text = "Название / Title"
        Me.Checktt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Checktt.UseVisualStyleBackColor = True
        '
        'Texttl
        '
        Me.Texttl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Texttl.ContextMenuStrip = Me.mTags
        Me.Texttl.Location = New System.Drawing.Point(132, 51)
        Me.Texttl.Margin = New System.Windows.Forms.Padding(2)
        Me.Texttl.Name = "Texttl"
        Me.Texttl.Size = New System.Drawing.Size(299, 20)
        Me.Texttl.TabIndex = 5
        Me.Texttl.Text = "%T%"
        '
        'mTags
        '
        Me.mTags.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menublocktitle, Me.menuauthor, Me.menubooktitle, Me.ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.menublockn, Me.MenublocknnToolStripMenuItem, Me.menublockc})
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
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(312, 22)
        Me.ToolStripMenuItem1.Tag = "%s%"
        Me.ToolStripMenuItem1.Text = "%s% - Серия / цикл произведений"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(312, 22)
        Me.ToolStripMenuItem2.Tag = "%sn%"
        Me.ToolStripMenuItem2.Text = "%sn% - порядковый номер в серии / цикле"
        '
        'menublockn
        '
        Me.menublockn.Name = "menublockn"
        Me.menublockn.Size = New System.Drawing.Size(312, 22)
        Me.menublockn.Tag = "%n%"
        Me.menublockn.Text = "%n% - номер блока"
        '
        'MenublocknnToolStripMenuItem
        '
        Me.MenublocknnToolStripMenuItem.Name = "MenublocknnToolStripMenuItem"
        Me.MenublocknnToolStripMenuItem.Size = New System.Drawing.Size(312, 22)
        Me.MenublocknnToolStripMenuItem.Tag = "%nn%"
        Me.MenublocknnToolStripMenuItem.Text = "%nn% - номер блока с нулями в начале строки"
        '
        'Textta
        '
        Me.Textta.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Textta.ContextMenuStrip = Me.mTags
        Me.Textta.Location = New System.Drawing.Point(132, 27)
        Me.Textta.Margin = New System.Windows.Forms.Padding(2)
        Me.Textta.Name = "Textta"
        Me.Textta.Size = New System.Drawing.Size(299, 20)
        Me.Textta.TabIndex = 3
        Me.Textta.Text = "%a%"
        '
        'Texttt
        '
        Me.Texttt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Texttt.ContextMenuStrip = Me.mTags
        Me.Texttt.Location = New System.Drawing.Point(132, 3)
        Me.Texttt.Margin = New System.Windows.Forms.Padding(2)
        Me.Texttt.Name = "Texttt"
        Me.Texttt.Size = New System.Drawing.Size(299, 20)
        Me.Texttt.TabIndex = 1
        Me.Texttt.Text = "%t%"
        Me.ToolTip1.SetToolTip(Me.Texttt, "%t% - название блока (главы)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "%T% - название книги" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "%a% - " & _
                "имя / фамилия автора" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "%n% - номер блока" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "%N% - общее исло блоко" & _
                "в в книге")
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.Location = New System.Drawing.Point(208, 6)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(2)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(196, 20)
        Me.TextBox1.TabIndex = 2
        '
        'Button1
        '
        Me.Button1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(408, 4)
        Me.Button1.Margin = New System.Windows.Forms.Padding(2)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(24, 25)
        Me.Button1.TabIndex = 17
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.Button1, "Дополнительные параметры")
        Me.Button1.UseVisualStyleBackColor = True
        '
        'CheckCover
        '
        Me.CheckCover.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckCover.AutoSize = True
        Me.CheckCover.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckCover.Location = New System.Drawing.Point(2, 100)
        Me.CheckCover.Margin = New System.Windows.Forms.Padding(1)
        Me.CheckCover.Name = "CheckCover"
        Me.CheckCover.Size = New System.Drawing.Size(127, 17)
        Me.CheckCover.TabIndex = 7
        Me.CheckCover.Text = "Обложка"
        Me.CheckCover.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckCover.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TableLayoutPanel2)
        Me.GroupBox1.Controls.Add(Me.optBR)
        Me.GroupBox1.Controls.Add(Me.optQ)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 53)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(446, 60)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Битрейт / параметры сжатия"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 6
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.Controls.Add(Me.NumericQ, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.TextBox1, 4, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Button1, 5, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label7, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.NumericBR, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cmbBR, 0, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(7, 16)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(434, 33)
        Me.TableLayoutPanel2.TabIndex = 18
        '
        'cmbBR
        '
        Me.cmbBR.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cmbBR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBR.FormattingEnabled = True
        Me.cmbBR.Items.AddRange(New Object() {"CBR", "VBR"})
        Me.cmbBR.Location = New System.Drawing.Point(2, 6)
        Me.cmbBR.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbBR.Name = "cmbBR"
        Me.cmbBR.Size = New System.Drawing.Size(74, 21)
        Me.cmbBR.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TableLayoutPanel1)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 119)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(446, 181)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "MP4 тэги"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Texttt, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Texttl, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Textta, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.CheckCover, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Checktn, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Checktt, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Checktl, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Checkta, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBox2, 1, 3)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(6, 17)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.Padding = New System.Windows.Forms.Padding(1)
        Me.TableLayoutPanel1.RowCount = 6
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(434, 137)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(133, 76)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(113, 20)
        Me.TextBox2.TabIndex = 8
        Me.TextBox2.Text = "%n%"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.ComboBox3)
        Me.GroupBox4.Location = New System.Drawing.Point(299, 119)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(150, 58)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "AAC профиль"
        Me.GroupBox4.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.PresetListControl1)
        Me.GroupBox2.Location = New System.Drawing.Point(160, -2)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(289, 49)
        Me.GroupBox2.TabIndex = 0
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
        Me.PresetListControl1.Size = New System.Drawing.Size(277, 26)
        Me.PresetListControl1.TabIndex = 1
        Me.PresetListControl1.UseDefault = False
        '
        'pMenu
        '
        Me.pMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem3, Me.pAuto, Me.pLE, Me.pHE, Me.pHEv2})
        Me.pMenu.Name = "pMenu"
        Me.pMenu.Size = New System.Drawing.Size(155, 114)
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Enabled = False
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(154, 22)
        Me.ToolStripMenuItem3.Text = "AAC профиль:"
        Me.ToolStripMenuItem3.ToolTipText = "Профиль кодека AAC" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "рекомендуемое значение:  ""Auto"" " & _
            "или ""LC AAC"""
        '
        'pAuto
        '
        Me.pAuto.Name = "pAuto"
        Me.pAuto.Size = New System.Drawing.Size(154, 22)
        Me.pAuto.Text = "Auto"
        Me.pAuto.ToolTipText = "Автоматический выбор профиля (рекомендуется)"
        '
        'pLE
        '
        Me.pLE.Name = "pLE"
        Me.pLE.Size = New System.Drawing.Size(154, 22)
        Me.pLE.Text = "LC AAC"
        '
        'pHE
        '
        Me.pHE.Name = "pHE"
        Me.pHE.Size = New System.Drawing.Size(154, 22)
        Me.pHE.Text = "HE AAC"
        '
        'pHEv2
        '
        Me.pHEv2.Name = "pHEv2"
        Me.pHEv2.Size = New System.Drawing.Size(154, 22)
        Me.pHEv2.Text = "HEv2 AAC"
        '
        'aacparam_control
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox4)
        Me.Name = "aacparam_control"
        Me.Size = New System.Drawing.Size(450, 306)
        CType(Me.NumericBR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericQ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mTags.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.pMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbBR As System.Windows.Forms.ComboBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents NumericQ As System.Windows.Forms.NumericUpDown
    Friend WithEvents optBR As System.Windows.Forms.RadioButton
    Friend WithEvents optQ As System.Windows.Forms.RadioButton
    Friend WithEvents menublockc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Checktn As System.Windows.Forms.CheckBox
    Friend WithEvents Checktl As System.Windows.Forms.CheckBox
    Friend WithEvents Checkta As System.Windows.Forms.CheckBox
    Friend WithEvents Checktt As System.Windows.Forms.CheckBox
    Friend WithEvents Texttl As System.Windows.Forms.TextBox
    Friend WithEvents mTags As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents menublocktitle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menubooktitle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuauthor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menublockn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Textta As System.Windows.Forms.TextBox
    Friend WithEvents Texttt As System.Windows.Forms.TextBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents NumericBR As System.Windows.Forms.NumericUpDown
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents CheckCover As System.Windows.Forms.CheckBox
    Friend WithEvents MenublocknnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents pMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pAuto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pLE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pHE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pHEv2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PresetListControl1 As PresetListControl
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox

End Class
End Namespace
