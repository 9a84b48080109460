Namespace belvinia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStats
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
        Dim Label1 As System.Windows.Forms.Label
        Dim Label3 As System.Windows.Forms.Label
        Dim Label5 As System.Windows.Forms.Label
        Dim Label7 As System.Windows.Forms.Label
        Dim Label9 As System.Windows.Forms.Label
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStats))
        Dim Label2 As System.Windows.Forms.Label
        Me.lChars = New System.Windows.Forms.Label()
        Me.lTime = New System.Windows.Forms.Label()
        Me.lFiles = New System.Windows.Forms.Label()
        Me.lProj = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lMiB = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ilHeaders = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lPages = New System.Windows.Forms.Label()
        Label1 = New System.Windows.Forms.Label()
        Label3 = New System.Windows.Forms.Label()
        Label5 = New System.Windows.Forms.Label()
        Label7 = New System.Windows.Forms.Label()
        Label9 = New System.Windows.Forms.Label()
        Label2 = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Label1.AutoSize = True
        Label1.Location = New System.Drawing.Point(3, 0)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(109, 13)
        Label1.TabIndex = 0
        Label1.Text = "Записано проектов:"
        Me.ToolTip1.SetToolTip(Label1, "Количество записанных проектов")
        '
        'Label3
        '
        Label3.AutoSize = True
        Label3.Location = New System.Drawing.Point(150, 0)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(132, 13)
        Label3.TabIndex = 2
        Label3.Text = "Записано аудио файлов:"
        Me.ToolTip1.SetToolTip(Label3, "Количество записанных аудио файлов")
        '
        'Label5
        '
        Label5.AutoSize = True
        Label5.Location = New System.Drawing.Point(3, 24)
        Label5.Name = "Label5"
        Label5.Size = New System.Drawing.Size(83, 13)
        Label5.TabIndex = 6
        Label5.Text = "Длительность:"
        Me.ToolTip1.SetToolTip(Label5, "Общая длительность записанных аудио файлов" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "[дни.часы:минуты:секунды]")
        '
        'Label7
        '
        Label7.AutoSize = True
        Label7.Location = New System.Drawing.Point(150, 24)
        Label7.Name = "Label7"
        Label7.Size = New System.Drawing.Size(45, 13)
        Label7.TabIndex = 8
        Label7.Text = "Объём:"
        Me.ToolTip1.SetToolTip(Label7, "Суммарный объём записанных аудио файлов")
        '
        'Label9
        '
        Label9.AutoSize = True
        Label9.Location = New System.Drawing.Point(3, 48)
        Label9.Name = "Label9"
        Label9.Size = New System.Drawing.Size(61, 13)
        Label9.TabIndex = 10
        Label9.Text = "Символов:"
        Me.ToolTip1.SetToolTip(Label9, "Количество символов в исходном тексте записанных аудиокниг")
        '
        'lChars
        '
        Me.lChars.AutoSize = True
        Me.lChars.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lChars.Location = New System.Drawing.Point(118, 48)
        Me.lChars.Margin = New System.Windows.Forms.Padding(3, 0, 18, 0)
        Me.lChars.Name = "lChars"
        Me.lChars.Size = New System.Drawing.Size(11, 13)
        Me.lChars.TabIndex = 11
        Me.lChars.Text = "-"
        Me.ToolTip1.SetToolTip(Me.lChars, "Количество символов в исходном тексте записанных аудиокниг")
        '
        'lTime
        '
        Me.lTime.AutoSize = True
        Me.lTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lTime.Location = New System.Drawing.Point(118, 24)
        Me.lTime.Margin = New System.Windows.Forms.Padding(3, 0, 18, 0)
        Me.lTime.Name = "lTime"
        Me.lTime.Size = New System.Drawing.Size(11, 13)
        Me.lTime.TabIndex = 7
        Me.lTime.Text = "-"
        Me.ToolTip1.SetToolTip(Me.lTime, "Общая длительность записанных аудио файлов" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "[дни.часы:минуты:секунды]")
        '
        'lFiles
        '
        Me.lFiles.AutoSize = True
        Me.lFiles.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lFiles.Location = New System.Drawing.Point(288, 0)
        Me.lFiles.Name = "lFiles"
        Me.lFiles.Size = New System.Drawing.Size(11, 13)
        Me.lFiles.TabIndex = 3
        Me.lFiles.Text = "-"
        Me.ToolTip1.SetToolTip(Me.lFiles, "Количество записанных аудио файлов")
        '
        'lProj
        '
        Me.lProj.AutoSize = True
        Me.lProj.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lProj.Location = New System.Drawing.Point(118, 0)
        Me.lProj.Margin = New System.Windows.Forms.Padding(3, 0, 18, 0)
        Me.lProj.Name = "lProj"
        Me.lProj.Size = New System.Drawing.Size(11, 13)
        Me.lProj.TabIndex = 1
        Me.lProj.Text = "-"
        Me.ToolTip1.SetToolTip(Me.lProj, "Количество записанных проектов")
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(605, 17)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(95, 23)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "Обновить"
        Me.Button1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.Button1, "Обновить значения данных")
        Me.Button1.UseVisualStyleBackColor = True
        '
        'lMiB
        '
        Me.lMiB.AutoSize = True
        Me.lMiB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lMiB.Location = New System.Drawing.Point(288, 24)
        Me.lMiB.Name = "lMiB"
        Me.lMiB.Size = New System.Drawing.Size(11, 13)
        Me.lMiB.TabIndex = 9
        Me.lMiB.Text = "-"
        Me.ToolTip1.SetToolTip(Me.lMiB, "Суммарный объём записанных аудио файлов")
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(706, 17)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(95, 23)
        Me.Button2.TabIndex = 5
        Me.Button2.Text = "Сброс"
        Me.Button2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.Button2, "Обнулить статистику")
        Me.Button2.UseVisualStyleBackColor = True
        '
        'ListView1
        '
        Me.ListView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6})
        Me.ListView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.ListView1.FullRowSelect = True
        Me.ListView1.Location = New System.Drawing.Point(6, 49)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(795, 192)
        Me.ListView1.SmallImageList = Me.ilHeaders
        Me.ListView1.TabIndex = 12
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Название"
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Автор"
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Серия / цикл"
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Добавлен"
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Изменен"
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Записан"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tDel})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(119, 26)
        '
        'tDel
        '
        Me.tDel.Image = CType(resources.GetObject("tDel.Image"), System.Drawing.Image)
        Me.tDel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tDel.Name = "tDel"
        Me.tDel.Size = New System.Drawing.Size(118, 22)
        Me.tDel.Text = "Удалить"
        Me.tDel.ToolTipText = "Удалить запись из истории"
        '
        'ilHeaders
        '
        Me.ilHeaders.ImageStream = CType(resources.GetObject("ilHeaders.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilHeaders.TransparentColor = System.Drawing.Color.Transparent
        Me.ilHeaders.Images.SetKeyName(0, "sort_up.png")
        Me.ilHeaders.Images.SetKeyName(1, "sort_down.png")
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.CheckBox1)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.TableLayoutPanel2)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 13)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(807, 136)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Статистика"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(6, 23)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(138, 17)
        Me.CheckBox1.TabIndex = 6
        Me.CheckBox1.Text = "Сохранять статистику"
        Me.ToolTip1.SetToolTip(Me.CheckBox1, "Разрешить сбор данных во время записи проектов")
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 4
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.lChars, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Label1, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Label9, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.lTime, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lMiB, 3, 1)
        Me.TableLayoutPanel2.Controls.Add(Label7, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lProj, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Label5, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Label3, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lFiles, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lPages, 3, 2)
        Me.TableLayoutPanel2.Controls.Add(Label2, 2, 2)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(6, 61)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 3
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(795, 69)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(6, 24)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(125, 17)
        Me.CheckBox2.TabIndex = 15
        Me.CheckBox2.Text = "Сохранять историю"
        Me.ToolTip1.SetToolTip(Me.CheckBox2, "Разрешить сохранять данные о записанных проектах")
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(706, 20)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(95, 23)
        Me.Button3.TabIndex = 14
        Me.Button3.Text = "Сброс"
        Me.Button3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.Button3, "Очистить историю")
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.Location = New System.Drawing.Point(605, 20)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(95, 23)
        Me.Button4.TabIndex = 13
        Me.Button4.Text = "Обновить"
        Me.Button4.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.Button4, "Обновить значения данных")
        Me.Button4.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.CheckBox2)
        Me.GroupBox2.Controls.Add(Me.Button3)
        Me.GroupBox2.Controls.Add(Me.Button4)
        Me.GroupBox2.Controls.Add(Me.ListView1)
        Me.GroupBox2.Location = New System.Drawing.Point(13, 155)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(807, 247)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "История проектов"
        '
        'Label2
        '
        Label2.AutoSize = True
        Label2.Location = New System.Drawing.Point(150, 48)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(52, 13)
        Label2.TabIndex = 10
        Label2.Text = "Страниц:"
        Me.ToolTip1.SetToolTip(Label2, "Приблизительное количество стандартных страниц записаноого текста" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "1 стандартная" & _
                " страница = 1800 символов с пробелами")
        '
        'lPages
        '
        Me.lPages.AutoSize = True
        Me.lPages.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lPages.Location = New System.Drawing.Point(288, 48)
        Me.lPages.Margin = New System.Windows.Forms.Padding(3, 0, 18, 0)
        Me.lPages.Name = "lPages"
        Me.lPages.Size = New System.Drawing.Size(11, 13)
        Me.lPages.TabIndex = 11
        Me.lPages.Text = "-"
        Me.ToolTip1.SetToolTip(Me.lPages, "Приблизительное количество стандартных страниц записаноого текста" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "1 стандартная" & _
                " страница = 1800 символов с пробелами")
        '
        'frmStats
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(832, 414)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(480, 360)
        Me.Name = "frmStats"
        Me.Text = "BelviNia - статистика"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lFiles As System.Windows.Forms.Label
    Friend WithEvents lProj As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents lTime As System.Windows.Forms.Label
    Friend WithEvents lMiB As System.Windows.Forms.Label
    Friend WithEvents lChars As System.Windows.Forms.Label
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ilHeaders As System.Windows.Forms.ImageList
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tDel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lPages As System.Windows.Forms.Label
End Class
End Namespace
