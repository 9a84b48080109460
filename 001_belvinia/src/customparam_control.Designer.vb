Namespace belvinia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class customparam_control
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(customparam_control))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.PresetListControl1 = New PresetListControl()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ComboFmt = New System.Windows.Forms.ComboBox()
        Me.TextPost = New System.Windows.Forms.TextBox()
        Me.menutags = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.menuBrowse = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.Menufilename = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menublocktitle = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuauthor = New System.Windows.Forms.ToolStripMenuItem()
        Me.menubooktitle = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSeq = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSeqN = New System.Windows.Forms.ToolStripMenuItem()
        Me.menublockn = New System.Windows.Forms.ToolStripMenuItem()
        Me.menublocknn = New System.Windows.Forms.ToolStripMenuItem()
        Me.menublockc = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSubIndex = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSubCount = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextExt = New System.Windows.Forms.TextBox()
        Me.TextExe = New System.Windows.Forms.TextBox()
        Me.ComboOutFMT = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.advMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mStdErr = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextArg = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2.SuspendLayout()
        Me.menutags.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.advMenu.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.PresetListControl1)
        Me.GroupBox2.Location = New System.Drawing.Point(160, -2)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(289, 49)
        Me.GroupBox2.TabIndex = 17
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
        Me.PresetListControl1.TabIndex = 2
        Me.PresetListControl1.UseDefault = False
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'ComboFmt
        '
        Me.ComboFmt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboFmt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboFmt.Items.AddRange(New Object() {"RAW PCM", "RIFF WAVE [0] + PCM", "RIFF WAVE [MAX] + PCM"})
        Me.ComboFmt.Location = New System.Drawing.Point(6, 19)
        Me.ComboFmt.Name = "ComboFmt"
        Me.ComboFmt.Size = New System.Drawing.Size(151, 21)
        Me.ComboFmt.TabIndex = 28
        Me.ToolTip1.SetToolTip(Me.ComboFmt, resources.GetString("ComboFmt.ToolTip"))
        '
        'TextPost
        '
        Me.TextPost.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextPost.ContextMenuStrip = Me.menutags
        Me.TextPost.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.TextPost.Location = New System.Drawing.Point(6, 19)
        Me.TextPost.Multiline = True
        Me.TextPost.Name = "TextPost"
        Me.TextPost.Size = New System.Drawing.Size(433, 67)
        Me.TextPost.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.TextPost, "Дополнительная команда, выполняемая после завершения записи аудиофайла" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Добавление т" & _
                "эгов, обложки ит.д.")
        '
        'menutags
        '
        Me.menutags.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuBrowse, Me.ToolStripSeparator3, Me.Menufilename, Me.ToolStripSeparator1, Me.ToolStripMenuItem1, Me.menublocktitle, Me.menuauthor, Me.menubooktitle, Me.menuSeq, Me.menuSeqN, Me.menublockn, Me.menublocknn, Me.menublockc, Me.menuSubIndex, Me.menuSubCount, Me.ToolStripMenuItem6, Me.ToolStripSeparator2, Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.ToolStripMenuItem5})
        Me.menutags.Name = "ContextMenuStrip1"
        Me.menutags.ShowImageMargin = False
        Me.menutags.Size = New System.Drawing.Size(313, 418)
        '
        'menuBrowse
        '
        Me.menuBrowse.Name = "menuBrowse"
        Me.menuBrowse.Size = New System.Drawing.Size(312, 22)
        Me.menuBrowse.Text = "Обзор файлов..."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(309, 6)
        '
        'Menufilename
        '
        Me.Menufilename.Name = "Menufilename"
        Me.Menufilename.Size = New System.Drawing.Size(312, 22)
        Me.Menufilename.Tag = "%f%"
        Me.Menufilename.Text = "%f% - имя выходного аудиофайла"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(309, 6)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Enabled = False
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(312, 22)
        Me.ToolStripMenuItem1.Text = "Тэги:"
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
        'menuSubIndex
        '
        Me.menuSubIndex.Name = "menuSubIndex"
        Me.menuSubIndex.Size = New System.Drawing.Size(312, 22)
        Me.menuSubIndex.Tag = "%p%"
        Me.menuSubIndex.Text = "%p% - номер части (разделение по размеру)"
        '
        'menuSubCount
        '
        Me.menuSubCount.Name = "menuSubCount"
        Me.menuSubCount.Size = New System.Drawing.Size(312, 22)
        Me.menuSubCount.Tag = "%P%"
        Me.menuSubCount.Text = "%P% - кол-во частей (разделение по размеру)"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(312, 22)
        Me.ToolStripMenuItem6.Tag = "%img%"
        Me.ToolStripMenuItem6.Text = "%img% - путь к файлу обложки"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(309, 6)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Enabled = False
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(312, 22)
        Me.ToolStripMenuItem2.Text = "Формат аудиоданных:"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(312, 22)
        Me.ToolStripMenuItem3.Tag = "%xr%"
        Me.ToolStripMenuItem3.Text = "%xr% - частота дискретизации (Hz)"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(312, 22)
        Me.ToolStripMenuItem4.Tag = "%xc%"
        Me.ToolStripMenuItem4.Text = "%xc% - количество каналов"
        Me.ToolStripMenuItem4.ToolTipText = "1=моно, 2=стерео"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(312, 22)
        Me.ToolStripMenuItem5.Tag = "%xb%"
        Me.ToolStripMenuItem5.Text = "%xb% - разрядность (кол-во бит)"
        Me.ToolStripMenuItem5.ToolTipText = "Значение всегдав равно 16 бит"
        '
        'TextExt
        '
        Me.TextExt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextExt.Location = New System.Drawing.Point(6, 20)
        Me.TextExt.Name = "TextExt"
        Me.TextExt.Size = New System.Drawing.Size(96, 20)
        Me.TextExt.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.TextExt, "Расширение аудиофайлов")
        '
        'TextExe
        '
        Me.TextExe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextExe.Location = New System.Drawing.Point(6, 20)
        Me.TextExe.Name = "TextExe"
        Me.TextExe.Size = New System.Drawing.Size(365, 20)
        Me.TextExe.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.TextExe, "Внешняя программа для сжатия аудиоданных")
        '
        'ComboOutFMT
        '
        Me.ComboOutFMT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboOutFMT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboOutFMT.Items.AddRange(New Object() {"Файл", "STDOUT"})
        Me.ComboOutFMT.Location = New System.Drawing.Point(6, 19)
        Me.ComboOutFMT.Name = "ComboOutFMT"
        Me.ComboOutFMT.Size = New System.Drawing.Size(151, 21)
        Me.ComboOutFMT.TabIndex = 29
        Me.ToolTip1.SetToolTip(Me.ComboOutFMT, "Тип вывода кодека")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.TextArg)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Button5)
        Me.GroupBox1.Controls.Add(Me.TextExe)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 47)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(446, 111)
        Me.GroupBox1.TabIndex = 18
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "EXE"
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.ContextMenuStrip = Me.advMenu
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gainsboro
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(411, 19)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(28, 24)
        Me.Button1.TabIndex = 28
        Me.Button1.UseVisualStyleBackColor = True
        '
        'advMenu
        '
        Me.advMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mStdErr})
        Me.advMenu.Name = "advMenu"
        Me.advMenu.Size = New System.Drawing.Size(160, 26)
        '
        'mStdErr
        '
        Me.mStdErr.CheckOnClick = True
        Me.mStdErr.Name = "mStdErr"
        Me.mStdErr.Size = New System.Drawing.Size(159, 22)
        Me.mStdErr.Text = "Режим отладки"
        Me.mStdErr.ToolTipText = "Будет считываться поток STDERROR, при ошибках записи будет показано содержимое к" & _
            "онсоли кодека. Замедляет запись."
        '
        'TextArg
        '
        Me.TextArg.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextArg.ContextMenuStrip = Me.menutags
        Me.TextArg.Location = New System.Drawing.Point(6, 59)
        Me.TextArg.Multiline = True
        Me.TextArg.Name = "TextArg"
        Me.TextArg.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.TextArg.Size = New System.Drawing.Size(433, 44)
        Me.TextArg.TabIndex = 27
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(7, 43)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(163, 13)
        Me.Label12.TabIndex = 26
        Me.Label12.Text = "Аргументы командной строки:"
        '
        'Button5
        '
        Me.Button5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button5.FlatAppearance.BorderSize = 0
        Me.Button5.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gainsboro
        Me.Button5.Image = CType(resources.GetObject("Button5.Image"), System.Drawing.Image)
        Me.Button5.Location = New System.Drawing.Point(377, 19)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(28, 24)
        Me.Button5.TabIndex = 20
        Me.Button5.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ComboFmt)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 159)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(163, 48)
        Me.GroupBox3.TabIndex = 19
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Ввод (SDTIN)"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.TextPost)
        Me.GroupBox4.Location = New System.Drawing.Point(3, 208)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(446, 92)
        Me.GroupBox4.TabIndex = 20
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Отложенная запись тэгов"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.TextExt)
        Me.GroupBox5.Location = New System.Drawing.Point(341, 159)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(108, 48)
        Me.GroupBox5.TabIndex = 21
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Расширение"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.ComboOutFMT)
        Me.GroupBox6.Location = New System.Drawing.Point(172, 159)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(163, 48)
        Me.GroupBox6.TabIndex = 22
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Вывод"
        '
        'customparam_control
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Name = "customparam_control"
        Me.Size = New System.Drawing.Size(451, 306)
        Me.GroupBox2.ResumeLayout(False)
        Me.menutags.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.advMenu.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TextExe As System.Windows.Forms.TextBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextArg As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboFmt As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TextPost As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents TextExt As System.Windows.Forms.TextBox
    Friend WithEvents menutags As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Menufilename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menublocktitle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menubooktitle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuauthor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menublockn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menublocknn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menublockc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSeq As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSeqN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboOutFMT As System.Windows.Forms.ComboBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents advMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mStdErr As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PresetListControl1 As belvinia.PresetListControl
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSubIndex As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSubCount As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuBrowse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
End Class
End Namespace
