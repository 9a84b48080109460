Namespace belvinia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SpeechStyleControl2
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SpeechStyleControl2))
    Me.tabStyles = New System.Windows.Forms.TableLayoutPanel()
    Me.p7 = New System.Windows.Forms.PictureBox()
    Me.Placeholder = New System.Windows.Forms.Label()
    Me.p1 = New System.Windows.Forms.PictureBox()
    Me.p2 = New System.Windows.Forms.PictureBox()
    Me.p3 = New System.Windows.Forms.PictureBox()
    Me.p6 = New System.Windows.Forms.PictureBox()
    Me.p4 = New System.Windows.Forms.PictureBox()
    Me.p5 = New System.Windows.Forms.PictureBox()
    Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
    Me.Placeholder2 = New System.Windows.Forms.Label()
    Me.tabPauses = New System.Windows.Forms.TableLayoutPanel()
    Me.pp10 = New belvinia.userinterface.NumericUpDownCustomFormat()
    Me.Label16 = New System.Windows.Forms.Label()
    Me.pp9 = New belvinia.userinterface.NumericUpDownCustomFormat()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.pp6 = New belvinia.userinterface.NumericUpDownCustomFormat()
    Me.Label12 = New System.Windows.Forms.Label()
    Me.pp5 = New belvinia.userinterface.NumericUpDownCustomFormat()
    Me.Label13 = New System.Windows.Forms.Label()
    Me.pp1 = New belvinia.userinterface.NumericUpDownCustomFormat()
    Me.Label11 = New System.Windows.Forms.Label()
    Me.pp2 = New belvinia.userinterface.NumericUpDownCustomFormat()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.Label10 = New System.Windows.Forms.Label()
    Me.pp3 = New belvinia.userinterface.NumericUpDownCustomFormat()
    Me.pp4 = New belvinia.userinterface.NumericUpDownCustomFormat()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.tabStyles.SuspendLayout()
    CType(Me.p7, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.p1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.p2, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.p3, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.p6, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.p4, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.p5, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.tabPauses.SuspendLayout()
    CType(Me.pp10, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pp9, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pp6, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pp5, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pp1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pp2, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pp3, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pp4, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'tabStyles
    '
    Me.tabStyles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
    Me.tabStyles.AutoSize = True
    Me.tabStyles.ColumnCount = 8
    Me.tabStyles.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.tabStyles.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.tabStyles.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.tabStyles.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.tabStyles.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.tabStyles.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
    Me.tabStyles.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
    Me.tabStyles.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.tabStyles.Controls.Add(Me.p7, 7, 0)
    Me.tabStyles.Controls.Add(Me.Placeholder, 0, 0)
    Me.tabStyles.Controls.Add(Me.p1, 1, 0)
    Me.tabStyles.Controls.Add(Me.p2, 2, 0)
    Me.tabStyles.Controls.Add(Me.p3, 3, 0)
    Me.tabStyles.Controls.Add(Me.p6, 6, 0)
    Me.tabStyles.Controls.Add(Me.p4, 4, 0)
    Me.tabStyles.Controls.Add(Me.p5, 5, 0)
    Me.tabStyles.Location = New System.Drawing.Point(0, 0)
    Me.tabStyles.Margin = New System.Windows.Forms.Padding(0)
    Me.tabStyles.Name = "tabStyles"
    Me.tabStyles.RowCount = 1
    Me.tabStyles.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.tabStyles.Size = New System.Drawing.Size(833, 528)
    Me.tabStyles.TabIndex = 0
    '
    'p7
    '
    Me.p7.Anchor = System.Windows.Forms.AnchorStyles.Top
    Me.p7.Image = CType(resources.GetObject("p7.Image"), System.Drawing.Image)
    Me.p7.Location = New System.Drawing.Point(808, 3)
    Me.p7.Name = "p7"
    Me.p7.Size = New System.Drawing.Size(22, 16)
    Me.p7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
    Me.p7.TabIndex = 12
    Me.p7.TabStop = False
    Me.ToolTip1.SetToolTip(Me.p7, "Пауза в конце стиля")
    '
    'Placeholder
    '
    Me.Placeholder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Placeholder.AutoSize = True
    Me.Placeholder.Location = New System.Drawing.Point(0, 0)
    Me.Placeholder.Margin = New System.Windows.Forms.Padding(0)
    Me.Placeholder.Name = "Placeholder"
    Me.Placeholder.Size = New System.Drawing.Size(37, 13)
    Me.Placeholder.TabIndex = 0
    Me.Placeholder.Text = "Стили"
    Me.Placeholder.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'p1
    '
    Me.p1.Anchor = System.Windows.Forms.AnchorStyles.Top
    Me.p1.Image = CType(resources.GetObject("p1.Image"), System.Drawing.Image)
    Me.p1.Location = New System.Drawing.Point(40, 3)
    Me.p1.Name = "p1"
    Me.p1.Size = New System.Drawing.Size(16, 16)
    Me.p1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
    Me.p1.TabIndex = 2
    Me.p1.TabStop = False
    Me.ToolTip1.SetToolTip(Me.p1, "Относительный стиль" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Значения скорости и тембра будут складываться с другими активными стил" & _
            "ями")
    '
    'p2
    '
    Me.p2.Anchor = System.Windows.Forms.AnchorStyles.Top
    Me.p2.Image = CType(resources.GetObject("p2.Image"), System.Drawing.Image)
    Me.p2.Location = New System.Drawing.Point(62, 3)
    Me.p2.Name = "p2"
    Me.p2.Size = New System.Drawing.Size(16, 16)
    Me.p2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
    Me.p2.TabIndex = 2
    Me.p2.TabStop = False
    Me.ToolTip1.SetToolTip(Me.p2, "Скорость чтения")
    '
    'p3
    '
    Me.p3.Anchor = System.Windows.Forms.AnchorStyles.Top
    Me.p3.Image = CType(resources.GetObject("p3.Image"), System.Drawing.Image)
    Me.p3.Location = New System.Drawing.Point(84, 3)
    Me.p3.Name = "p3"
    Me.p3.Size = New System.Drawing.Size(16, 16)
    Me.p3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
    Me.p3.TabIndex = 7
    Me.p3.TabStop = False
    Me.ToolTip1.SetToolTip(Me.p3, "Тембр голоса")
    '
    'p6
    '
    Me.p6.Anchor = System.Windows.Forms.AnchorStyles.Top
    Me.p6.Image = CType(resources.GetObject("p6.Image"), System.Drawing.Image)
    Me.p6.Location = New System.Drawing.Point(625, 3)
    Me.p6.Name = "p6"
    Me.p6.Size = New System.Drawing.Size(22, 16)
    Me.p6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
    Me.p6.TabIndex = 10
    Me.p6.TabStop = False
    Me.ToolTip1.SetToolTip(Me.p6, "Объявление в конце стиля")
    '
    'p4
    '
    Me.p4.Anchor = System.Windows.Forms.AnchorStyles.Top
    Me.p4.Image = CType(resources.GetObject("p4.Image"), System.Drawing.Image)
    Me.p4.Location = New System.Drawing.Point(106, 3)
    Me.p4.Name = "p4"
    Me.p4.Size = New System.Drawing.Size(22, 16)
    Me.p4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
    Me.p4.TabIndex = 8
    Me.p4.TabStop = False
    Me.ToolTip1.SetToolTip(Me.p4, "Пауза в начале стиля")
    '
    'p5
    '
    Me.p5.Anchor = System.Windows.Forms.AnchorStyles.Top
    Me.p5.Image = CType(resources.GetObject("p5.Image"), System.Drawing.Image)
    Me.p5.Location = New System.Drawing.Point(288, 3)
    Me.p5.Name = "p5"
    Me.p5.Size = New System.Drawing.Size(22, 16)
    Me.p5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
    Me.p5.TabIndex = 10
    Me.p5.TabStop = False
    Me.ToolTip1.SetToolTip(Me.p5, "Объявление в начале стиля")
    '
    'Placeholder2
    '
    Me.Placeholder2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Placeholder2.AutoSize = True
    Me.Placeholder2.Location = New System.Drawing.Point(808, 504)
    Me.Placeholder2.Margin = New System.Windows.Forms.Padding(0, 12, 0, 0)
    Me.Placeholder2.Name = "Placeholder2"
    Me.Placeholder2.Size = New System.Drawing.Size(25, 13)
    Me.Placeholder2.TabIndex = 0
    Me.Placeholder2.Text = "ph2"
    Me.Placeholder2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'tabPauses
    '
    Me.tabPauses.AutoSize = True
    Me.tabPauses.BackColor = System.Drawing.SystemColors.Control
    Me.tabPauses.ColumnCount = 6
    Me.tabPauses.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.tabPauses.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.tabPauses.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.tabPauses.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.tabPauses.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.tabPauses.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.tabPauses.Controls.Add(Me.pp10, 5, 1)
    Me.tabPauses.Controls.Add(Me.Label16, 4, 1)
    Me.tabPauses.Controls.Add(Me.pp9, 5, 0)
    Me.tabPauses.Controls.Add(Me.Label3, 4, 0)
    Me.tabPauses.Controls.Add(Me.pp6, 3, 2)
    Me.tabPauses.Controls.Add(Me.Label12, 2, 2)
    Me.tabPauses.Controls.Add(Me.pp5, 3, 1)
    Me.tabPauses.Controls.Add(Me.Label13, 2, 1)
    Me.tabPauses.Controls.Add(Me.pp1, 3, 0)
    Me.tabPauses.Controls.Add(Me.Label11, 2, 0)
    Me.tabPauses.Controls.Add(Me.pp2, 1, 0)
    Me.tabPauses.Controls.Add(Me.Label5, 0, 0)
    Me.tabPauses.Controls.Add(Me.Label10, 0, 1)
    Me.tabPauses.Controls.Add(Me.pp3, 1, 1)
    Me.tabPauses.Controls.Add(Me.pp4, 1, 2)
    Me.tabPauses.Controls.Add(Me.Label2, 0, 2)
    Me.tabPauses.Location = New System.Drawing.Point(48, 306)
    Me.tabPauses.Margin = New System.Windows.Forms.Padding(3, 12, 3, 3)
    Me.tabPauses.Name = "tabPauses"
    Me.tabPauses.RowCount = 5
    Me.tabPauses.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.tabPauses.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.tabPauses.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.tabPauses.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.tabPauses.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.tabPauses.Size = New System.Drawing.Size(350, 72)
    Me.tabPauses.TabIndex = 12
    '
    'pp10
    '
    Me.pp10.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
    Me.pp10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
    Me.pp10.FormatString = "000 ms"
    Me.pp10.Increment = New Decimal(New Integer() {50, 0, 0, 0})
    Me.pp10.Location = New System.Drawing.Point(277, 27)
    Me.pp10.Maximum = New Decimal(New Integer() {15000, 0, 0, 0})
    Me.pp10.Name = "pp10"
    Me.pp10.Size = New System.Drawing.Size(70, 18)
    Me.pp10.TabIndex = 19
    Me.pp10.Tag = "emptyline"
    Me.pp10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label16
    '
    Me.Label16.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Label16.AutoSize = True
    Me.Label16.Location = New System.Drawing.Point(190, 29)
    Me.Label16.Margin = New System.Windows.Forms.Padding(3)
    Me.Label16.Name = "Label16"
    Me.Label16.Size = New System.Drawing.Size(81, 13)
    Me.Label16.TabIndex = 0
    Me.Label16.Text = "Пустая строка"
    Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'pp9
    '
    Me.pp9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.pp9.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
    Me.pp9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
    Me.pp9.FormatString = "000 ms"
    Me.pp9.Increment = New Decimal(New Integer() {50, 0, 0, 0})
    Me.pp9.Location = New System.Drawing.Point(277, 3)
    Me.pp9.Maximum = New Decimal(New Integer() {15000, 0, 0, 0})
    Me.pp9.Name = "pp9"
    Me.pp9.Size = New System.Drawing.Size(70, 18)
    Me.pp9.TabIndex = 16
    Me.pp9.Tag = "..."
    Me.pp9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label3
    '
    Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Label3.AutoSize = True
    Me.Label3.Location = New System.Drawing.Point(190, 5)
    Me.Label3.Margin = New System.Windows.Forms.Padding(3)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(81, 13)
    Me.Label3.TabIndex = 0
    Me.Label3.Text = "..."
    Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'pp6
    '
    Me.pp6.Anchor = System.Windows.Forms.AnchorStyles.Top
    Me.pp6.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
    Me.pp6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
    Me.pp6.FormatString = "000 ms"
    Me.pp6.Increment = New Decimal(New Integer() {50, 0, 0, 0})
    Me.pp6.Location = New System.Drawing.Point(114, 51)
    Me.pp6.Maximum = New Decimal(New Integer() {15000, 0, 0, 0})
    Me.pp6.Name = "pp6"
    Me.pp6.Size = New System.Drawing.Size(70, 18)
    Me.pp6.TabIndex = 16
    Me.pp6.Tag = ";"
    Me.pp6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label12
    '
    Me.Label12.Anchor = System.Windows.Forms.AnchorStyles.Right
    Me.Label12.AutoSize = True
    Me.Label12.Location = New System.Drawing.Point(98, 53)
    Me.Label12.Margin = New System.Windows.Forms.Padding(3)
    Me.Label12.Name = "Label12"
    Me.Label12.Size = New System.Drawing.Size(10, 13)
    Me.Label12.TabIndex = 0
    Me.Label12.Text = ";"
    Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'pp5
    '
    Me.pp5.Anchor = System.Windows.Forms.AnchorStyles.Top
    Me.pp5.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
    Me.pp5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
    Me.pp5.FormatString = "000 ms"
    Me.pp5.Increment = New Decimal(New Integer() {50, 0, 0, 0})
    Me.pp5.Location = New System.Drawing.Point(114, 27)
    Me.pp5.Maximum = New Decimal(New Integer() {15000, 0, 0, 0})
    Me.pp5.Name = "pp5"
    Me.pp5.Size = New System.Drawing.Size(70, 18)
    Me.pp5.TabIndex = 16
    Me.pp5.Tag = ":"
    Me.pp5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label13
    '
    Me.Label13.Anchor = System.Windows.Forms.AnchorStyles.Right
    Me.Label13.AutoSize = True
    Me.Label13.Location = New System.Drawing.Point(98, 29)
    Me.Label13.Margin = New System.Windows.Forms.Padding(3)
    Me.Label13.Name = "Label13"
    Me.Label13.Size = New System.Drawing.Size(10, 13)
    Me.Label13.TabIndex = 0
    Me.Label13.Text = ":"
    Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'pp1
    '
    Me.pp1.Anchor = System.Windows.Forms.AnchorStyles.Top
    Me.pp1.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
    Me.pp1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
    Me.pp1.FormatString = "000 ms"
    Me.pp1.Increment = New Decimal(New Integer() {50, 0, 0, 0})
    Me.pp1.Location = New System.Drawing.Point(114, 3)
    Me.pp1.Maximum = New Decimal(New Integer() {15000, 0, 0, 0})
    Me.pp1.Name = "pp1"
    Me.pp1.Size = New System.Drawing.Size(70, 18)
    Me.pp1.TabIndex = 16
    Me.pp1.Tag = ","
    Me.pp1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label11
    '
    Me.Label11.Anchor = System.Windows.Forms.AnchorStyles.Right
    Me.Label11.AutoSize = True
    Me.Label11.Location = New System.Drawing.Point(98, 5)
    Me.Label11.Margin = New System.Windows.Forms.Padding(3)
    Me.Label11.Name = "Label11"
    Me.Label11.Size = New System.Drawing.Size(10, 13)
    Me.Label11.TabIndex = 0
    Me.Label11.Text = ","
    Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'pp2
    '
    Me.pp2.Anchor = System.Windows.Forms.AnchorStyles.Top
    Me.pp2.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
    Me.pp2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
    Me.pp2.FormatString = "000 ms"
    Me.pp2.Increment = New Decimal(New Integer() {50, 0, 0, 0})
    Me.pp2.Location = New System.Drawing.Point(22, 3)
    Me.pp2.Maximum = New Decimal(New Integer() {15000, 0, 0, 0})
    Me.pp2.Name = "pp2"
    Me.pp2.Size = New System.Drawing.Size(70, 18)
    Me.pp2.TabIndex = 20
    Me.pp2.Tag = "."
    Me.pp2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label5
    '
    Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Right
    Me.Label5.AutoSize = True
    Me.Label5.Location = New System.Drawing.Point(6, 5)
    Me.Label5.Margin = New System.Windows.Forms.Padding(3)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(10, 13)
    Me.Label5.TabIndex = 0
    Me.Label5.Text = "."
    Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'Label10
    '
    Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.Right
    Me.Label10.AutoSize = True
    Me.Label10.Location = New System.Drawing.Point(6, 29)
    Me.Label10.Margin = New System.Windows.Forms.Padding(3)
    Me.Label10.Name = "Label10"
    Me.Label10.Size = New System.Drawing.Size(10, 13)
    Me.Label10.TabIndex = 0
    Me.Label10.Text = "!"
    Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'pp3
    '
    Me.pp3.Anchor = System.Windows.Forms.AnchorStyles.Top
    Me.pp3.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
    Me.pp3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
    Me.pp3.FormatString = "000 ms"
    Me.pp3.Increment = New Decimal(New Integer() {50, 0, 0, 0})
    Me.pp3.Location = New System.Drawing.Point(22, 27)
    Me.pp3.Maximum = New Decimal(New Integer() {15000, 0, 0, 0})
    Me.pp3.Name = "pp3"
    Me.pp3.Size = New System.Drawing.Size(70, 18)
    Me.pp3.TabIndex = 24
    Me.pp3.Tag = "!"
    Me.pp3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'pp4
    '
    Me.pp4.Anchor = System.Windows.Forms.AnchorStyles.Top
    Me.pp4.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
    Me.pp4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
    Me.pp4.FormatString = "000 ms"
    Me.pp4.Increment = New Decimal(New Integer() {50, 0, 0, 0})
    Me.pp4.Location = New System.Drawing.Point(22, 51)
    Me.pp4.Maximum = New Decimal(New Integer() {15000, 0, 0, 0})
    Me.pp4.Name = "pp4"
    Me.pp4.Size = New System.Drawing.Size(70, 18)
    Me.pp4.TabIndex = 28
    Me.pp4.Tag = "?"
    Me.pp4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label2
    '
    Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Right
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(3, 53)
    Me.Label2.Margin = New System.Windows.Forms.Padding(3)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(13, 13)
    Me.Label2.TabIndex = 0
    Me.Label2.Text = "?"
    Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'SpeechStyleControl2
    '
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
    Me.AutoScroll = True
    Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.Controls.Add(Me.tabPauses)
    Me.Controls.Add(Me.tabStyles)
    Me.Controls.Add(Me.Placeholder2)
    Me.Name = "SpeechStyleControl2"
    Me.Size = New System.Drawing.Size(833, 528)
    Me.tabStyles.ResumeLayout(False)
    Me.tabStyles.PerformLayout()
    CType(Me.p7, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.p1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.p2, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.p3, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.p6, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.p4, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.p5, System.ComponentModel.ISupportInitialize).EndInit()
    Me.tabPauses.ResumeLayout(False)
    Me.tabPauses.PerformLayout()
    CType(Me.pp10, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pp9, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pp6, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pp5, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pp1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pp2, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pp3, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pp4, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents tabStyles As System.Windows.Forms.TableLayoutPanel
  Friend WithEvents p1 As System.Windows.Forms.PictureBox
  Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
  Friend WithEvents p5 As System.Windows.Forms.PictureBox
  Friend WithEvents p4 As System.Windows.Forms.PictureBox
  Friend WithEvents p3 As System.Windows.Forms.PictureBox
  Friend WithEvents Placeholder As System.Windows.Forms.Label
  Friend WithEvents p6 As System.Windows.Forms.PictureBox
  Friend WithEvents p2 As System.Windows.Forms.PictureBox
  Friend WithEvents Placeholder2 As System.Windows.Forms.Label
  Friend WithEvents tabPauses As System.Windows.Forms.TableLayoutPanel
  Friend WithEvents Label12 As System.Windows.Forms.Label
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents Label10 As System.Windows.Forms.Label
  Friend WithEvents pp6 As belvinia.userinterface.NumericUpDownCustomFormat
  Friend WithEvents pp5 As belvinia.userinterface.NumericUpDownCustomFormat
  Friend WithEvents Label5 As System.Windows.Forms.Label
  Friend WithEvents Label11 As System.Windows.Forms.Label
  Friend WithEvents pp1 As belvinia.userinterface.NumericUpDownCustomFormat
  Friend WithEvents pp2 As belvinia.userinterface.NumericUpDownCustomFormat
  Friend WithEvents pp3 As belvinia.userinterface.NumericUpDownCustomFormat
  Friend WithEvents pp4 As belvinia.userinterface.NumericUpDownCustomFormat
  Friend WithEvents Label13 As System.Windows.Forms.Label
  Friend WithEvents pp10 As belvinia.userinterface.NumericUpDownCustomFormat
  Friend WithEvents Label16 As System.Windows.Forms.Label
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents pp9 As belvinia.userinterface.NumericUpDownCustomFormat
  Friend WithEvents p7 As System.Windows.Forms.PictureBox

End Class
End Namespace
