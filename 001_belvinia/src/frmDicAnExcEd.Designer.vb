Namespace belvinia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDicAnExcEd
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDicAnExcEd))
        Me.FastColoredTextBox1 = New FastColoredTextBoxNS.FastColoredTextBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SearchTextBox1 = New belvinia.userinterface.SearchTextBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.СохранитьToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ВырезатьToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.КопироватьToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ВставкаToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.tVoice = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tSpeak = New System.Windows.Forms.ToolStripButton()
        Me.tMute = New System.Windows.Forms.ToolStripButton()
        CType(Me.FastColoredTextBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'FastColoredTextBox1
        '
        Me.FastColoredTextBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FastColoredTextBox1.AutoCompleteBracketsList = New Char() {Global.Microsoft.VisualBasic.ChrW(40), Global.Microsoft.VisualBasic.ChrW(41), Global.Microsoft.VisualBasic.ChrW(123), Global.Microsoft.VisualBasic.ChrW(125), Global.Microsoft.VisualBasic.ChrW(91), Global.Microsoft.VisualBasic.ChrW(93), Global.Microsoft.VisualBasic.ChrW(34), Global.Microsoft.VisualBasic.ChrW(34), Global.Microsoft.VisualBasic.ChrW(39), Global.Microsoft.VisualBasic.ChrW(39)}
        Me.FastColoredTextBox1.AutoScrollMinSize = New System.Drawing.Size(27, 14)
        Me.FastColoredTextBox1.BackBrush = Nothing
        Me.FastColoredTextBox1.CharHeight = 14
        Me.FastColoredTextBox1.CharWidth = 8
        Me.FastColoredTextBox1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.FastColoredTextBox1.DisabledColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(180, Byte), Integer))
        Me.FastColoredTextBox1.Font = New System.Drawing.Font("Courier New", 9.75!)
        Me.FastColoredTextBox1.IsReplaceMode = False
        Me.FastColoredTextBox1.Location = New System.Drawing.Point(3, 72)
        Me.FastColoredTextBox1.Name = "FastColoredTextBox1"
        Me.FastColoredTextBox1.Paddings = New System.Windows.Forms.Padding(0)
        Me.FastColoredTextBox1.SelectionColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FastColoredTextBox1.ServiceColors = CType(resources.GetObject("FastColoredTextBox1.ServiceColors"), FastColoredTextBoxNS.ServiceColors)
        Me.FastColoredTextBox1.Size = New System.Drawing.Size(457, 369)
        Me.FastColoredTextBox1.TabIndex = 1
        Me.FastColoredTextBox1.Zoom = 100
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.SearchTextBox1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.ToolStrip1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.FastColoredTextBox1, 0, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(463, 429)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.Location = New System.Drawing.Point(3, 55)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(457, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Label1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label1.Visible = False
        '
        'SearchTextBox1
        '
        Me.SearchTextBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SearchTextBox1.BackColor = System.Drawing.SystemColors.Window
        Me.SearchTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SearchTextBox1.Delay = 500
        Me.SearchTextBox1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SearchTextBox1.Location = New System.Drawing.Point(3, 28)
        Me.SearchTextBox1.Name = "SearchTextBox1"
        Me.SearchTextBox1.Size = New System.Drawing.Size(457, 23)
        Me.SearchTextBox1.TabIndex = 0
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.СохранитьToolStripButton, Me.toolStripSeparator, Me.ВырезатьToolStripButton, Me.КопироватьToolStripButton, Me.ВставкаToolStripButton, Me.tVoice, Me.tSpeak, Me.tMute})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(463, 25)
        Me.ToolStrip1.TabIndex = 2
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'СохранитьToolStripButton
        '
        Me.СохранитьToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.СохранитьToolStripButton.Image = CType(resources.GetObject("СохранитьToolStripButton.Image"), System.Drawing.Image)
        Me.СохранитьToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.СохранитьToolStripButton.Name = "СохранитьToolStripButton"
        Me.СохранитьToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.СохранитьToolStripButton.Text = "&Сохранить"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'ВырезатьToolStripButton
        '
        Me.ВырезатьToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ВырезатьToolStripButton.Image = CType(resources.GetObject("ВырезатьToolStripButton.Image"), System.Drawing.Image)
        Me.ВырезатьToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ВырезатьToolStripButton.Name = "ВырезатьToolStripButton"
        Me.ВырезатьToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.ВырезатьToolStripButton.Text = "В&ырезать"
        '
        'КопироватьToolStripButton
        '
        Me.КопироватьToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.КопироватьToolStripButton.Image = CType(resources.GetObject("КопироватьToolStripButton.Image"), System.Drawing.Image)
        Me.КопироватьToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.КопироватьToolStripButton.Name = "КопироватьToolStripButton"
        Me.КопироватьToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.КопироватьToolStripButton.Text = "&Копировать"
        '
        'ВставкаToolStripButton
        '
        Me.ВставкаToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ВставкаToolStripButton.Image = CType(resources.GetObject("ВставкаToolStripButton.Image"), System.Drawing.Image)
        Me.ВставкаToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ВставкаToolStripButton.Name = "ВставкаToolStripButton"
        Me.ВставкаToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.ВставкаToolStripButton.Text = "Вст&авка"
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
        'tSpeak
        '
        Me.tSpeak.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tSpeak.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tSpeak.Image = CType(resources.GetObject("tSpeak.Image"), System.Drawing.Image)
        Me.tSpeak.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tSpeak.Name = "tSpeak"
        Me.tSpeak.Size = New System.Drawing.Size(23, 22)
        Me.tSpeak.Text = "ToolStripButton1"
        '
        'tMute
        '
        Me.tMute.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tMute.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tMute.Image = CType(resources.GetObject("tMute.Image"), System.Drawing.Image)
        Me.tMute.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tMute.Name = "tMute"
        Me.tMute.Size = New System.Drawing.Size(23, 22)
        Me.tMute.Text = "ToolStripButton3"
        Me.tMute.Visible = False
        '
        'frmDicAnExcEd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(463, 429)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDicAnExcEd"
        Me.Text = "BelviNia - список слов исключений"
        CType(Me.FastColoredTextBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SearchTextBox1 As belvinia.userinterface.SearchTextBox
    Friend WithEvents FastColoredTextBox1 As FastColoredTextBoxNS.FastColoredTextBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents СохранитьToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ВырезатьToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents КопироватьToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ВставкаToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents tVoice As ToolStripDropDownButton
    Friend WithEvents tSpeak As ToolStripButton
    Friend WithEvents tMute As ToolStripButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
End Namespace
