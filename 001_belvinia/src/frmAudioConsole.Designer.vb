Namespace belvinia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAudioConsole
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

    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAudioConsole))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.bSoxEQ = New System.Windows.Forms.Button()
        Me.bSoxRever = New System.Windows.Forms.Button()
        Me.cChannels = New System.Windows.Forms.CheckBox()
        Me.cResample = New System.Windows.Forms.CheckBox()
        Me.qResample = New System.Windows.Forms.ComboBox()
        Me.vResample = New System.Windows.Forms.ComboBox()
        Me.tSoxScript = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.vstvoice = New System.Windows.Forms.CheckedListBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.NumericUpDown3 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.KbPlayListEditor1 = New belvinia.kbPlayListEditor()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.vstMaster = New System.Windows.Forms.CheckedListBox()
        Me.tGain2 = New System.Windows.Forms.TrackBar()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.vstPlayer = New System.Windows.Forms.CheckedListBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        CType(Me.tGain2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.bSoxEQ)
        Me.GroupBox1.Controls.Add(Me.bSoxRever)
        Me.GroupBox1.Controls.Add(Me.cChannels)
        Me.GroupBox1.Controls.Add(Me.cResample)
        Me.GroupBox1.Controls.Add(Me.qResample)
        Me.GroupBox1.Controls.Add(Me.vResample)
        Me.GroupBox1.Controls.Add(Me.tSoxScript)
        Me.GroupBox1.Location = New System.Drawing.Point(118, 61)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(308, 104)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "SoX (Processor)"
        '
        'bSoxEQ
        '
        Me.bSoxEQ.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bSoxEQ.Image = CType(resources.GetObject("bSoxEQ.Image"), System.Drawing.Image)
        Me.bSoxEQ.Location = New System.Drawing.Point(234, 44)
        Me.bSoxEQ.Name = "bSoxEQ"
        Me.bSoxEQ.Size = New System.Drawing.Size(31, 23)
        Me.bSoxEQ.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.bSoxEQ, "Эквалайзер (SoX)")
        Me.bSoxEQ.UseVisualStyleBackColor = True
        '
        'bSoxRever
        '
        Me.bSoxRever.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bSoxRever.Image = CType(resources.GetObject("bSoxRever.Image"), System.Drawing.Image)
        Me.bSoxRever.Location = New System.Drawing.Point(271, 44)
        Me.bSoxRever.Name = "bSoxRever"
        Me.bSoxRever.Size = New System.Drawing.Size(31, 23)
        Me.bSoxRever.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.bSoxRever, "Ревербератор (SoX)")
        Me.bSoxRever.UseVisualStyleBackColor = True
        '
        'cChannels
        '
        Me.cChannels.AutoSize = True
        Me.cChannels.Location = New System.Drawing.Point(6, 42)
        Me.cChannels.Name = "cChannels"
        Me.cChannels.Size = New System.Drawing.Size(98, 17)
        Me.cChannels.TabIndex = 6
        Me.cChannels.Text = "Моно->Стерео"
        Me.cChannels.UseVisualStyleBackColor = True
        '
        'cResample
        '
        Me.cResample.AutoSize = True
        Me.cResample.Location = New System.Drawing.Point(6, 19)
        Me.cResample.Name = "cResample"
        Me.cResample.Size = New System.Drawing.Size(88, 17)
        Me.cResample.TabIndex = 5
        Me.cResample.Text = "Ресэмплинг"
        Me.cResample.UseVisualStyleBackColor = True
        '
        'qResample
        '
        Me.qResample.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.qResample.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.qResample.Enabled = False
        Me.qResample.FormattingEnabled = True
        Me.qResample.Items.AddRange(New Object() {"quick", "low", "medium", "high", "very high"})
        Me.qResample.Location = New System.Drawing.Point(218, 17)
        Me.qResample.Name = "qResample"
        Me.qResample.Size = New System.Drawing.Size(84, 21)
        Me.qResample.TabIndex = 4
        '
        'vResample
        '
        Me.vResample.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.vResample.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.vResample.Enabled = False
        Me.vResample.FormattingEnabled = True
        Me.vResample.Items.AddRange(New Object() {"8000 Hz", "11025 Hz", "16000 Hz", "22050 Hz", "24000 Hz", "32000 Hz", "44100 Hz", "48000 Hz"})
        Me.vResample.Location = New System.Drawing.Point(99, 17)
        Me.vResample.Name = "vResample"
        Me.vResample.Size = New System.Drawing.Size(113, 21)
        Me.vResample.TabIndex = 3
        '
        'tSoxScript
        '
        Me.tSoxScript.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tSoxScript.Location = New System.Drawing.Point(6, 73)
        Me.tSoxScript.Name = "tSoxScript"
        Me.tSoxScript.Size = New System.Drawing.Size(296, 20)
        Me.tSoxScript.TabIndex = 0
        Me.tSoxScript.Text = "%channels% %resample%"
        '
        'Button1
        '
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(6, 19)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(31, 25)
        Me.Button1.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.Button1, "Ревербератор (SoX)")
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(43, 19)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(31, 25)
        Me.Button2.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.Button2, "Ревербератор (SoX)")
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(80, 19)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(31, 25)
        Me.Button3.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.Button3, "Ревербератор (SoX)")
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.Location = New System.Drawing.Point(317, 19)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(31, 23)
        Me.Button4.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.Button4, "Эквалайзер (SoX)")
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button5.Image = CType(resources.GetObject("Button5.Image"), System.Drawing.Image)
        Me.Button5.Location = New System.Drawing.Point(354, 19)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(31, 23)
        Me.Button5.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.Button5, "Ревербератор (SoX)")
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Image = CType(resources.GetObject("Button9.Image"), System.Drawing.Image)
        Me.Button9.Location = New System.Drawing.Point(80, 19)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(31, 25)
        Me.Button9.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.Button9, "Ревербератор (SoX)")
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Image = CType(resources.GetObject("Button10.Image"), System.Drawing.Image)
        Me.Button10.Location = New System.Drawing.Point(43, 19)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(31, 25)
        Me.Button10.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.Button10, "Ревербератор (SoX)")
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Image = CType(resources.GetObject("Button11.Image"), System.Drawing.Image)
        Me.Button11.Location = New System.Drawing.Point(6, 19)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(31, 25)
        Me.Button11.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.Button11, "Ревербератор (SoX)")
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Image = CType(resources.GetObject("Button6.Image"), System.Drawing.Image)
        Me.Button6.Location = New System.Drawing.Point(80, 19)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(31, 25)
        Me.Button6.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.Button6, "Ревербератор (SoX)")
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Image = CType(resources.GetObject("Button7.Image"), System.Drawing.Image)
        Me.Button7.Location = New System.Drawing.Point(43, 19)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(31, 25)
        Me.Button7.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.Button7, "Ревербератор (SoX)")
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Image = CType(resources.GetObject("Button8.Image"), System.Drawing.Image)
        Me.Button8.Location = New System.Drawing.Point(6, 19)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(31, 25)
        Me.Button8.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.Button8, "Ревербератор (SoX)")
        Me.Button8.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.GroupBox2.Controls.Add(Me.Button3)
        Me.GroupBox2.Controls.Add(Me.Button2)
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Controls.Add(Me.vstvoice)
        Me.GroupBox2.Location = New System.Drawing.Point(440, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(261, 210)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "VST"
        '
        'vstvoice
        '
        Me.vstvoice.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.vstvoice.FormattingEnabled = True
        Me.vstvoice.Location = New System.Drawing.Point(6, 50)
        Me.vstvoice.Name = "vstvoice"
        Me.vstvoice.Size = New System.Drawing.Size(249, 154)
        Me.vstvoice.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.NumericUpDown3)
        Me.GroupBox3.Controls.Add(Me.NumericUpDown2)
        Me.GroupBox3.Controls.Add(Me.NumericUpDown1)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.KbPlayListEditor1)
        Me.GroupBox3.Controls.Add(Me.Button4)
        Me.GroupBox3.Controls.Add(Me.Button5)
        Me.GroupBox3.Controls.Add(Me.TextBox1)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 224)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(391, 275)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "SoX (Player)"
        '
        'NumericUpDown3
        '
        Me.NumericUpDown3.DecimalPlaces = 1
        Me.NumericUpDown3.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.NumericUpDown3.Location = New System.Drawing.Point(337, 45)
        Me.NumericUpDown3.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.NumericUpDown3.Name = "NumericUpDown3"
        Me.NumericUpDown3.Size = New System.Drawing.Size(47, 20)
        Me.NumericUpDown3.TabIndex = 14
        '
        'NumericUpDown2
        '
        Me.NumericUpDown2.DecimalPlaces = 1
        Me.NumericUpDown2.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.NumericUpDown2.Location = New System.Drawing.Point(214, 46)
        Me.NumericUpDown2.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.NumericUpDown2.Size = New System.Drawing.Size(47, 20)
        Me.NumericUpDown2.TabIndex = 12
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.DecimalPlaces = 1
        Me.NumericUpDown1.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.NumericUpDown1.Location = New System.Drawing.Point(76, 44)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(47, 20)
        Me.NumericUpDown1.TabIndex = 10
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Image = CType(resources.GetObject("Label4.Image"), System.Drawing.Image)
        Me.Label4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label4.Location = New System.Drawing.Point(272, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 13)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "      X-Fade:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Image = CType(resources.GetObject("Label3.Image"), System.Drawing.Image)
        Me.Label3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label3.Location = New System.Drawing.Point(133, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 13)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "      Fade OUT:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.Location = New System.Drawing.Point(7, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 13)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "      Fade IN:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'KbPlayListEditor1
        '
        Me.KbPlayListEditor1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KbPlayListEditor1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.KbPlayListEditor1.Location = New System.Drawing.Point(6, 69)
        Me.KbPlayListEditor1.Margin = New System.Windows.Forms.Padding(0)
        Me.KbPlayListEditor1.Name = "KbPlayListEditor1"
        Me.KbPlayListEditor1.PlayList = ""
        Me.KbPlayListEditor1.Shuffle = False
        Me.KbPlayListEditor1.Size = New System.Drawing.Size(379, 199)
        Me.KbPlayListEditor1.TabIndex = 9
        Me.KbPlayListEditor1.Xfade = 3.0!
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.Location = New System.Drawing.Point(6, 21)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(305, 20)
        Me.TextBox1.TabIndex = 0
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Button9)
        Me.GroupBox6.Controls.Add(Me.Button10)
        Me.GroupBox6.Controls.Add(Me.Button11)
        Me.GroupBox6.Controls.Add(Me.vstMaster)
        Me.GroupBox6.Location = New System.Drawing.Point(784, 120)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(278, 210)
        Me.GroupBox6.TabIndex = 8
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "VST"
        '
        'vstMaster
        '
        Me.vstMaster.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.vstMaster.FormattingEnabled = True
        Me.vstMaster.Location = New System.Drawing.Point(6, 50)
        Me.vstMaster.Name = "vstMaster"
        Me.vstMaster.Size = New System.Drawing.Size(266, 154)
        Me.vstMaster.TabIndex = 0
        '
        'tGain2
        '
        Me.tGain2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tGain2.Location = New System.Drawing.Point(6, 19)
        Me.tGain2.Maximum = 511
        Me.tGain2.Name = "tGain2"
        Me.tGain2.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.tGain2.Size = New System.Drawing.Size(45, 185)
        Me.tGain2.TabIndex = 11
        Me.tGain2.TickFrequency = 16
        Me.tGain2.TickStyle = System.Windows.Forms.TickStyle.Both
        Me.tGain2.Value = 511
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Button6)
        Me.GroupBox4.Controls.Add(Me.Button7)
        Me.GroupBox4.Controls.Add(Me.Button8)
        Me.GroupBox4.Controls.Add(Me.vstPlayer)
        Me.GroupBox4.Location = New System.Drawing.Point(440, 256)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(261, 210)
        Me.GroupBox4.TabIndex = 10
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "VST"
        '
        'vstPlayer
        '
        Me.vstPlayer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.vstPlayer.FormattingEnabled = True
        Me.vstPlayer.Location = New System.Drawing.Point(6, 50)
        Me.vstPlayer.Name = "vstPlayer"
        Me.vstPlayer.Size = New System.Drawing.Size(249, 154)
        Me.vstPlayer.TabIndex = 0
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.tGain2)
        Me.GroupBox5.Location = New System.Drawing.Point(713, 256)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(58, 210)
        Me.GroupBox5.TabIndex = 13
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "0dB"
        '
        'GroupBox7
        '
        Me.GroupBox7.BackgroundImage = CType(resources.GetObject("GroupBox7.BackgroundImage"), System.Drawing.Image)
        Me.GroupBox7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.GroupBox7.Location = New System.Drawing.Point(7, 61)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(101, 104)
        Me.GroupBox7.TabIndex = 15
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Text-to-speech"
        '
        'frmAudioConsole
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1070, 506)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAudioConsole"
        Me.Text = "Аудио консоль"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        CType(Me.tGain2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents tSoxScript As System.Windows.Forms.TextBox
    Friend WithEvents cResample As System.Windows.Forms.CheckBox
    Friend WithEvents qResample As System.Windows.Forms.ComboBox
    Friend WithEvents vResample As System.Windows.Forms.ComboBox
    Friend WithEvents cChannels As System.Windows.Forms.CheckBox
    Friend WithEvents bSoxEQ As System.Windows.Forms.Button
    Friend WithEvents bSoxRever As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents vstvoice As System.Windows.Forms.CheckedListBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents vstMaster As System.Windows.Forms.CheckedListBox
    Friend WithEvents tGain2 As System.Windows.Forms.TrackBar
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents vstPlayer As System.Windows.Forms.CheckedListBox
    Friend WithEvents KbPlayListEditor1 As belvinia.kbPlayListEditor
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents NumericUpDown3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
End Class
End Namespace
